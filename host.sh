#!/usr/bin/env bash
# Serves the web parts on http://localhost/: ./host.sh starts (after ending what an earlier call
# started) and returns when every part answers; ./host.sh stop ends what it started.
# Mono's FastCGI server holds the applications; nginx on port 80 passes requests to it; the
# SQL Server stand-in (stubs/SqlServer) starts first.
cd "$(dirname "$0")" || exit 1
top=$PWD run=$PWD/.host
stop() {
  for file in "$run"/*.pid; do
    pid=$(cat "$file" 2>/dev/null) && kill "$pid" 2>/dev/null && while kill -0 "$pid" 2>/dev/null; do sleep 0.2; done
  done
  rm -rf "$run"
}
stop
[ "$1" = stop ] && exit 0
mkdir -p "$run"
# The SQL Server stand-in that 001 reaches as "server=(local)".
dotnet stubs/SqlServer/bin/Debug/net10.0/SqlServer.dll > "$run/sqlserver.log" 2>&1 &
echo $! > "$run/sqlserver.pid"
for i in $(seq 60); do (echo > /dev/tcp/127.0.0.1/1433) 2>/dev/null && break; sleep 0.5; done
apps=/adonetwebservicevb:$top/001_AdoNetWebServiceVB/src
apps+=,/secureenoughwebservicevb:$top/020_SecureEnoughWebServiceVB/src
apps+=,/validatorcontrolvb:$top/026_ValidatorControlVB/src
apps+=,/secureenoughwebservicecs:$top/028_SecureEnoughWebServiceCS/src
apps+=,/sessionandexceptiondemoservicecs:$top/029_SessionAndExceptionDemoServiceCS/src
apps+=,/sessionandexceptiondemoservicevb:$top/030_SessionAndExceptionDemoServiceVB/src
apps+=,/simplestwebservicevb:$top/stubs/TimeService
fastcgi-mono-server4 /applications="$apps" /socket=tcp:127.0.0.1:9000 > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
cat > "$run/nginx.conf" <<CONF
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
  access_log off;
  client_body_temp_path $run;
  fastcgi_temp_path $run;
  server {
    listen 127.0.0.1:80;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:9000;
    }
  }
}
CONF
nginx -c "$run/nginx.conf" -p "$run" || { stop; exit 1; }
for url in adonetwebservicevb/service1.asmx secureenoughwebservicevb/service1.asmx validatorcontrolvb/webform1.aspx \
    secureenoughwebservicecs/service1.asmx sessionandexceptiondemoservicecs/service1.asmx \
    sessionandexceptiondemoservicevb/service1.asmx simplestwebservicevb/timeservicevb.asmx; do
  for i in $(seq 120); do
    curl -sf -o /dev/null "http://localhost/$url" && continue 2
    sleep 1
  done
  echo "host: no answer from /$url (see $run/fastcgi.log)" >&2; exit 1
done
echo "host: serving on http://localhost/"
