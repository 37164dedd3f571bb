/*
 * Checks a set of sample components by what they return, fire, color or show. Most of them return
 * a time string, which TimeWithAndWithoutSeconds asks for twice, with and without seconds, and
 * matches against a regex made of an optional prefix and a fixed time shape. Message boxes are
 * collected through Ui.Answer and console output through Ui.Output, so the assertions compare
 * plain strings.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Globalization;
using System.Threading.Tasks;
using System.Windows.Forms;
using Xunit;

namespace Tests
{
    public class ComponentTests
    {
        /// <summary>
        /// Both end in $, so nothing may follow the time except one trailing newline; for example
        /// "12:34:56" matches Long and "12:34" matches Short, but neither matches the other.
        /// </summary>
        private const string Long = @"\d\d:\d\d:\d\d$", Short = @"\d\d:\d\d$";

        /// <summary>
        /// xUnit builds a new instance for each test, so every test runs under the invariant
        /// culture and gets the two-digit, colon-separated times the patterns expect.
        /// </summary>
        public ComponentTests() => CultureInfo.CurrentCulture = CultureInfo.InvariantCulture;

        /// <summary>
        /// The prefix is itself a regex and is anchored at the start, so the whole returned string
        /// must be the prefix followed by the time.
        /// </summary>
        private static void TimeWithAndWithoutSeconds(Func<bool, string> getTime, string prefix)
        {
            Assert.Matches("^" + prefix + Long, getTime(true));
            Assert.Matches("^" + prefix + Short, getTime(false));
        }

        [Fact]
        public void TimeComponentGivesTheTime() => TimeWithAndWithoutSeconds(new TimeComponentNS.TimeComponent().GetTime, "");

        [Fact]
        public void InheritanceComponentsGiveTheTimeAndOverrideToString()
        {
            TimeWithAndWithoutSeconds(new InheritanceComponentCS.TimeReporter().GetTime, "");
            TimeWithAndWithoutSeconds(new InheritanceComponentVB.TimeReporter().GetTime, "");
            Assert.Equal("You have reached the overriding class. The base class says: InheritanceComponentCS.TimeReporter",
                new InheritanceComponentCS.TimeReporter().ToString());
            Assert.Equal("You have reached the overriding class. The base class says: InheritanceComponentVB.TimeReporter",
                new InheritanceComponentVB.TimeReporter().ToString());
        }

        [Fact]
        public void DelayedReadersAnswerAfterFiveSeconds()
        {
            var watch = Stopwatch.StartNew();
            var calls = new[]
            {
                Task.Run(() => TimeWithAndWithoutSeconds(new AsyncFuncCallComponentCS.DelayedTimeReader().GetTime, "")),
                Task.Run(() => TimeWithAndWithoutSeconds(new AsyncFuncCallComponentVB.TimeReporter().GetTime, "")),
            };
            Task.WaitAll(calls);
            // Each task makes two calls, so one task takes about ten seconds if each call waits
            // five; run side by side the pair still ends near ten seconds, while calls run one
            // after another would take about twenty and fall outside the range.
            Assert.InRange(watch.ElapsedMilliseconds, 9900, 15000);
        }

        [Fact]
        public void ComServersReportTheirAssemblyName()
        {
            TimeWithAndWithoutSeconds(new ComTimeServer().GetTime,
                @"\.NET server, assembly name =ComTimeServer, Version=1\.0\.0\.0, Culture=neutral, PublicKeyToken=null Time is:");
            TimeWithAndWithoutSeconds(new DotNetServerForComClientCS.TimeServer().GetTime,
                @"\.NET server, assembly name =DotNetServerForComClientCS, Version=1\.0\.0\.0, Culture=neutral, PublicKeyToken=null Time is:");
        }

        [Fact]
        public void SharedComponentsReportTheirVersion()
        {
            TimeWithAndWithoutSeconds(new SharedAssemblyComponentCS.ComponentTimeReporter().GetTime, @"Shared example component version 1\.0\.0\.0 Time is:");
            TimeWithAndWithoutSeconds(new SharedAssemblyComponentVB.ComponentTimeReporter().GetTime, @"Shared example component version 1\.0\.0\.0 Time is:");
        }

        [Fact]
        public void EventComponentsFireUntilTheHandlerIsRemoved()
        {
            int heard = 0;
            var vb = new SimplestEventComponentVB.Class1EventVB();
            var cs = new ClassLibrary1.Class1EventCS();
            // A handler adds 1 when the event's time is within five seconds of now and 100
            // otherwise, so a wrong timestamp pushes the count far from 2.
            SimplestEventComponentVB.Class1EventVB.SomethingHappenedEventHandler onVb = when => heard += Math.Abs((DateTime.Now - when).TotalSeconds) < 5 ? 1 : 100;
            ClassLibrary1.Class1EventCS.SomethingHappenedEventHandler onCs = when => heard += Math.Abs((DateTime.Now - when).TotalSeconds) < 5 ? 1 : 100;
            // These fire before any handler is attached, so they must neither throw nor count.
            vb.CauseComponentToFireEvent();
            cs.CauseComponentToFireEvent();
            vb.SomethingHappened += onVb;
            cs.SomethingHappened += onCs;
            vb.CauseComponentToFireEvent();
            cs.CauseComponentToFireEvent();
            // Two fires with handlers attached give exactly 2.
            Assert.Equal(2, heard);
            vb.SomethingHappened -= onVb;
            cs.SomethingHappened -= onCs;
            vb.CauseComponentToFireEvent();
            cs.CauseComponentToFireEvent();
            Assert.Equal(2, heard);
        }

        [Theory]
        [InlineData(typeof(InheritTextBoxControlCS.InheritTextBoxControlCS))]
        [InlineData(typeof(InheritTextBoxControlVB.InheritTextBoxControlVB))]
        public void TextBoxesAreGreenOnlyForAnAddress(Type control)
        {
            var box = (TextBox)Activator.CreateInstance(control);
            box.Text = "x.y@z";
            Assert.Equal(Color.LightGreen, box.BackColor);
            box.Text = "@";
            Assert.Equal(Color.LightPink, box.BackColor);
            box.Text = "me@example.org";
            // Going from a valid address to empty text checks that the box turns pink again
            // instead of keeping the earlier green.
            box.Text = "";
            Assert.Equal(Color.LightPink, box.BackColor);
        }

        [Fact]
        public void TrackedObjectsAreNumberedAndSayWhenDisposed()
        {
            var shown = Ui.Answer(() =>
            {
                var first = new GarbageCollectionComponentVB.TrackedObject();
                new GarbageCollectionComponentVB.TrackedObject().Dispose();
                first.Dispose();
                var next = new GarbageCollectionComponentCS.LifecycleTracker();
                new GarbageCollectionComponentCS.LifecycleTracker().Dispose();
                next.Dispose();
            });
            Assert.Equal(8, shown.Count);
            // The starting numbers are read from the first box of each language, since objects
            // made earlier may have moved each counter; with vb = 3 the expected VB boxes are new
            // 3, new 4, dispose 4, dispose 3.
            int vb = int.Parse(shown[0].Substring(shown[0].LastIndexOf(' ') + 1));
            int cs = int.Parse(shown[4].Substring(shown[4].LastIndexOf(' ') + 1));
            Assert.Equal(new[]
            {
                "|New object, my number = " + vb, "|New object, my number = " + (vb + 1),
                "|In Dispose(), my number = " + (vb + 1), "|In Dispose(), my number = " + vb,
                "|New object, my number = " + cs, "|New object, my number = " + (cs + 1),
                "|In Dispose(), my number = " + (cs + 1), "|In Dispose(), my number = " + cs,
            }, shown);
        }

        [Fact]
        public void MainAppPrintsTheTime()
        {
            var main = System.Reflection.Assembly.Load("MainApp").GetType("MainApp").GetMethod("Main");
            // Invoke with null arguments needs a Main that takes no parameters; its output must be
            // just a time with seconds.
            Assert.Matches("^" + Long, Ui.Output(() => main.Invoke(null, null)));
        }

        [Fact]
        public void HelloWorldWindowHasItsTitle()
        {
            using (var form = new EVNEVEX.SimplestHelloWorld.SimplestHelloWorld())
                Assert.Equal("Introducing Microsoft.Net: Hello World", form.Text);
        }
    }
}
