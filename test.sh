#!/usr/bin/env bash
# Builds every part, starts the web host, runs both test assemblies under Xvfb with xunit's console runner, and
# prints "N passed, N failed" as its last line.
cd "$(dirname "$0")" || exit 1
dotnet build All.slnx -nologo -v q -clp:ErrorsOnly || exit 1
./host.sh || { ./host.sh stop; exit 1; }
trap './host.sh stop' EXIT
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
rm -f tests/results.xml
timeout 1200 xvfb-run -a -s "-screen 0 1024x768x24" mono "$packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe" \
  tests/CSharp/bin/Debug/net48/Tests.dll tests/VisualBasic/bin/Debug/net48/TestsVB.dll -xml tests/results.xml
read -r passed failed < <(grep -so '<assembly [^>]*' tests/results.xml | tr ' ' '\n' |
  awk -F'"' '/^passed=/ { p += $2 } /^(failed|errors)=/ { f += $2 } END { print p + 0, (NR ? f : 1) + 0 }')
echo "$passed passed, $failed failed"
[ "$failed" = 0 ] && [ "$passed" -gt 0 ]
