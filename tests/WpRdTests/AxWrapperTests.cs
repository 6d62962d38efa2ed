using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Net;
using System.Net.Sockets;
using System.Threading;
using System.Windows.Forms;
using AxWPRDCLib;
using AxWPRDSLib;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace WpRdTests
{
    /// <summary>The wrappers as a form uses them: created between BeginInit and EndInit, events pumped.</summary>
    public class AxWrapperTests
    {
        /// <summary>
        /// xUnit makes a new instance for each test, so each fact starts with an empty log.
        /// </summary>
        private readonly List<string> log = new List<string>();

        /// <summary>
        /// EndInit is where the wrapper's host creates the control. A wrapper that skips it has no
        /// control, and the last assertions of ErrorPaths rely on that.
        /// </summary>
        private static T Create<T>() where T : ISupportInitialize, new()
        {
            var control = new T();
            control.BeginInit();
            control.EndInit();
            return control;
        }

        /// <summary>
        /// Port 0 lets the system pick an unused port. The listener is stopped at once, so the port
        /// is free but not reserved for the caller.
        /// </summary>
        private static int FreePort()
        {
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        private void WaitFor(string line)
        {
            // Polls for up to five seconds in 10 ms steps. If the line never appears,
            // Assert.Contains fails and shows the log.
            var end = DateTime.Now.AddSeconds(5);
            while (!log.Contains(line) && DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
            Assert.Contains(line, log);
        }

        private AxWpRds StartServer(string password)
        {
            var server = Create<AxWpRds>();
            server.OnStart += (s, e) => log.Add("OnStart");
            server.OnListen += (s, e) => log.Add("OnListen");
            server.OnStop += (s, e) => log.Add("OnStop");
            server.OnError += (s, e) => log.Add("server OnError " + e.errorCode);
            server.OnClientConnect += (s, e) => log.Add("OnClientConnect " + e.fd);
            server.OnClientDisconnect += (s, e) => log.Add("OnClientDisconnect " + e.fd);
            server.LocalIP = "127.0.0.1";
            server.ListenPort = FreePort();
            server.SetPassword(password);
            Assert.Equal(0, server.Start());
            return server;
        }

        private AxWpRdc Viewer(int port, string password)
        {
            var viewer = Create<AxWpRdc>();
            int thread = Thread.CurrentThread.ManagedThreadId;
            viewer.OnConnecting += (s, e) => log.Add("OnConnecting");
            // Compares with the id captured when the viewer was made, to show that OnConnected
            // arrives on the creating thread and not on the background session thread.
            viewer.OnConnected += (s, e) => log.Add("OnConnected on " + (Thread.CurrentThread.ManagedThreadId == thread ? "form thread" : "other thread"));
            viewer.OnDisconnected += (s, e) => log.Add("OnDisconnected");
            viewer.OnAuthFailured += (s, e) => log.Add("OnAuthFailured");
            viewer.OnError += (s, e) => log.Add("viewer OnError");
            viewer.Host = "127.0.0.1";
            viewer.Port = port;
            viewer.SetPassword(password);
            return viewer;
        }

        [Fact]
        public void ServerStartRaisesOnStartAndOnListenAndStopRaisesOnStop()
        {
            var server = StartServer("111111");
            WaitFor("OnStart");
            WaitFor("OnListen");

            server.Stop();
            WaitFor("OnStop");
        }

        [Fact]
        public void ViewerConnectsWithThePasswordAndDisconnects()
        {
            var server = StartServer("111111");
            var viewer = Viewer(server.ListenPort, "111111");

            Assert.Equal(0, viewer.Connect());
            WaitFor("OnConnecting");
            // Each server's fd count starts at zero, and each accepted viewer gets the next value,
            // so the first viewer is 1.
            WaitFor("OnConnected on form thread");
            WaitFor("OnClientConnect 1");

            viewer.Disconnect();
            WaitFor("OnDisconnected");
            WaitFor("OnClientDisconnect 1");
            server.Stop();
        }

        [Fact]
        public void ErrorPaths()
        {
            var server = StartServer("111111");
            // A wrong password gets no OnClientConnect, and the viewer reports OnAuthFailured.
            Viewer(server.ListenPort, "wrong").Connect();
            WaitFor("OnAuthFailured");

            var second = Create<AxWpRds>();
            second.OnError += (s, e) => log.Add("second OnError");
            second.LocalIP = "127.0.0.1";
            second.ListenPort = server.ListenPort;
            // Binding the port the first server already holds fails, so Start returns a nonzero
            // socket error and raises OnError.
            Assert.NotEqual(0, second.Start());
            WaitFor("second OnError");
            server.Stop();

            // Nothing listens on a fresh free port, so the connection is refused and the viewer
            // raises OnError.
            Viewer(FreePort(), "111111").Connect();
            WaitFor("viewer OnError");

            Assert.Throws<AxWpRdc.InvalidActiveXStateException>(() => new AxWpRdc().Connect());
            Assert.Throws<AxWpRds.InvalidActiveXStateException>(() => new AxWpRds().ListenPort = 1);
        }
    }
}
