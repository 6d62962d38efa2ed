// Stand-in for what the two native remote-assistance controls share: one connection point for their
// event interface, events raised on the thread that created the control (as an ActiveX control fires
// them on its UI thread), the password, and the line-based TCP exchange both sides speak.
namespace ActiveX
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Net.Sockets;
    using System.Runtime.InteropServices.ComTypes;
    using System.Text;
    using System.Threading;

    public abstract class StandInControl<TEvents> : IConnectionPointContainer, IConnectionPoint
    {
        private readonly SynchronizationContext context = SynchronizationContext.Current;
        private readonly Dictionary<int, object> sinks = new Dictionary<int, object>();
        private int lastCookie;

        protected string Password { get; private set; }

        public void SetPassword(string pwd)
        {
            this.Password = pwd;
        }

        /// <summary>
        /// Unlike a COM container, which fails with CONNECT_E_NOCONNECTION for an interface it does
        /// not source, this stub returns null.
        /// </summary>
        public void FindConnectionPoint(ref Guid riid, out IConnectionPoint ppCP)
        {
            ppCP = riid == typeof(TEvents).GUID ? this : null;
        }

        public void Advise(object pUnkSink, out int pdwCookie)
        {
            // Any sink is accepted here; COM's Advise fails with CONNECT_E_CANNOTCONNECT when the
            // sink lacks the event interface.
            lock (this.sinks)
            {
                pdwCookie = ++this.lastCookie;
                this.sinks.Add(pdwCookie, pUnkSink);
            }
        }

        public void Unadvise(int dwCookie)
        {
            lock (this.sinks)
            {
                // An unknown cookie is ignored here, where COM's Unadvise returns
                // CONNECT_E_NOCONNECTION.
                this.sinks.Remove(dwCookie);
            }
        }

        public void GetConnectionInterface(out Guid pIID)
        {
            pIID = typeof(TEvents).GUID;
        }

        public void GetConnectionPointContainer(out IConnectionPointContainer ppCPC)
        {
            ppCPC = this;
        }

        public void EnumConnectionPoints(out IEnumConnectionPoints ppEnum)
        {
            throw new NotSupportedException();
        }

        public void EnumConnections(out IEnumConnections ppEnum)
        {
            throw new NotSupportedException();
        }

        protected static void Run(ThreadStart work)
        {
            new Thread(work) { IsBackground = true }.Start();
        }

        protected static int ErrorCode(Exception e)
        {
            SocketException socketError = e as SocketException;
            return socketError != null ? socketError.ErrorCode : e.HResult;
        }

        protected static void Send(TcpClient client, string line)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(line + "\n");
            client.GetStream().Write(bytes, 0, bytes.Length);
        }

        protected static StreamReader Reader(TcpClient client)
        {
            return new StreamReader(client.GetStream(), new UTF8Encoding(false));
        }

        /// <summary>Ends a connection, waking any thread that is reading it.</summary>
        protected static void Drop(TcpClient client)
        {
            try
            {
                client.Client.Shutdown(SocketShutdown.Both);
            }
            catch (Exception)
            {
            }

            client.Close();
        }

        /// <summary>Calls every advised sink on the control's own thread.</summary>
        protected void Raise(Action<TEvents> call)
        {
            this.context.Post(
                state =>
                {
                    object[] advised;
                    lock (this.sinks)
                    {
                        advised = this.sinks.Values.ToArray();
                    }

                    foreach (TEvents sink in advised)
                    {
                        call(sink);
                    }
                },
                null);
        }
    }
}
