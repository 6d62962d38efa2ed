/*
 * Checks each library's internal event provider against FakeConnectionPoint, with no control
 * involved. Each subscription should advise one sink, and a call on a sink should reach its
 * handler. Removing one handler should unadvise only its sink, and Dispose or finalization should
 * unadvise the rest.
 */
using System;
using System.Linq;
using System.Threading;
using Xunit;

namespace WpRdTests
{
    public class EventProviderTests
    {
        [Fact]
        public void ServerProviderAdvisesASinkPerHandlerAndUnadvisesTheRemovedOne()
        {
            var cp = new FakeConnectionPoint();
            // The provider type is internal, so it is built by name through CreateProvider, with
            // the fake as its container.
            var events = cp.CreateProvider<WPRDSLib._DWpRdsEvents_Event>(typeof(WPRDSLib.WpRds), "WPRDSLib._DWpRdsEvents_EventProvider");
            int fd = 0, errors = 0;
            string address = null;
            WPRDSLib._DWpRdsEvents_OnClientConnectEventHandler connect = (f, a) => { fd = f; address = a; };
            events.OnClientConnect += connect;
            events.OnError += (code, message) => errors++;
            // Subscribing made the provider look up the connection point by the event interface's
            // GUID.
            Assert.Equal(typeof(WPRDSLib._DWpRdsEvents).GUID, cp.FoundIid);

            // Every advised sink gets the call; the assertions need only that the sink for connect
            // forwards it to its handler.
            foreach (WPRDSLib._DWpRdsEvents sink in cp.Sinks.Values.ToList())
            {
                sink.OnClientConnect(7, "127.0.0.1");
            }
            Assert.Equal(7, fd);
            Assert.Equal("127.0.0.1", address);

            events.OnClientConnect -= connect;
            // Two handlers were added, so a single sink left shows that the remove unadvised only
            // connect's sink. Calling OnError on that sink shows it still reaches its handler.
            var left = (WPRDSLib._DWpRdsEvents)Assert.Single(cp.Sinks.Values);
            left.OnError(1, "x");
            Assert.Equal(1, errors);
        }

        [Fact]
        public void ViewerProviderAdvisesASinkPerHandlerAndUnadvisesTheRemovedOne()
        {
            var cp = new FakeConnectionPoint();
            var events = cp.CreateProvider<WPRDCLib._DWpRdcEvents_Event>(typeof(WPRDCLib.WpRdc), "WPRDCLib._DWpRdcEvents_EventProvider");
            int code = 0, connected = 0;
            string message = null;
            WPRDCLib._DWpRdcEvents_OnErrorEventHandler error = (c, m) => { code = c; message = m; };
            events.add_OnError(error);
            events.add_OnConnected(() => connected++);
            Assert.Equal(typeof(WPRDCLib._DWpRdcEvents).GUID, cp.FoundIid);

            foreach (WPRDCLib._DWpRdcEvents sink in cp.Sinks.Values.ToList())
            {
                sink.OnError(10061, "refused");
            }
            Assert.Equal(10061, code);
            Assert.Equal("refused", message);

            events.remove_OnError(error);
            var left = (WPRDCLib._DWpRdcEvents)Assert.Single(cp.Sinks.Values);
            left.OnConnected();
            Assert.Equal(1, connected);
        }

        [Fact]
        public void DisposeOrCollectionUnadvisesEveryHandlerLeft()
        {
            var server = new FakeConnectionPoint();
            var serverEvents = server.CreateProvider<WPRDSLib._DWpRdsEvents_Event>(typeof(WPRDSLib.WpRds), "WPRDSLib._DWpRdsEvents_EventProvider");
            serverEvents.OnStart += () => { };
            serverEvents.OnStop += () => { };
            var viewer = new FakeConnectionPoint();
            var viewerEvents = viewer.CreateProvider<WPRDCLib._DWpRdcEvents_Event>(typeof(WPRDCLib.WpRdc), "WPRDCLib._DWpRdcEvents_EventProvider");
            viewerEvents.add_OnConnecting(() => { });
            viewerEvents.add_OnDisconnected(() => { });

            ((IDisposable)serverEvents).Dispose();
            ((IDisposable)viewerEvents).Dispose();

            // Dispose unadvised every sink the four handlers had advised.
            Assert.Empty(server.Sinks);
            Assert.Empty(viewer.Sinks);

            // Providers that nobody disposes, made on a thread whose stack is then gone.
            var thread = new Thread(() =>
            {
                server.CreateProvider<WPRDSLib._DWpRdsEvents_Event>(typeof(WPRDSLib.WpRds), "WPRDSLib._DWpRdsEvents_EventProvider").OnStart += () => { };
                viewer.CreateProvider<WPRDCLib._DWpRdcEvents_Event>(typeof(WPRDCLib.WpRdc), "WPRDCLib._DWpRdcEvents_EventProvider").add_OnConnecting(() => { });
            });
            thread.Start();
            thread.Join();
            // The providers made on the finished thread are now unreachable.
            // WaitForPendingFinalizers blocks until their finalizers have run Cleanup, which
            // unadvises each sink they still list.
            GC.Collect();
            GC.WaitForPendingFinalizers();

            Assert.Empty(server.Sinks);
            Assert.Empty(viewer.Sinks);
        }
    }
}
