// Stand-in for the native remote-assistance server control (WpRds), which the host finds by its
// [Guid]. It does the connection and password work for real on TCP; no screen is shared.
namespace ActiveX
{
    using System;
    using System.Collections.Generic;
    using System.Net;
    using System.Net.Sockets;
    using System.Runtime.InteropServices;
    using System.Threading;
    using System.Windows.Forms;
    using WPRDSLib;

    [Guid("E79456A5-89E4-4E18-8346-403BAEB5C6D4")]
    public class WpRdsControl : StandInControl<_DWpRdsEvents>, _DWpRds
    {
        private readonly List<TcpClient> viewers = new List<TcpClient>();
        private TcpListener listener;
        private int lastFd;

        public string LocalIP { get; set; }

        public int ListenPort { get; set; }

        public int Start()
        {
            this.Raise(s => s.OnStart());
            try
            {
                this.listener = new TcpListener(string.IsNullOrEmpty(this.LocalIP) ? IPAddress.Any : IPAddress.Parse(this.LocalIP), this.ListenPort);
                this.listener.Start();
            }
            catch (SocketException e)
            {
                this.Raise(s => s.OnError(e.ErrorCode, e.Message));
                return e.ErrorCode;
            }

            this.Raise(s => s.OnListen());
            TcpListener listening = this.listener;
            Run(() => this.Accept(listening));
            return 0;
        }

        public void Stop()
        {
            if (this.listener != null)
            {
                this.listener.Stop();
                this.listener = null;
            }

            lock (this.viewers)
            {
                this.viewers.ForEach(Drop);
            }

            this.Raise(s => s.OnStop());
        }

        public void ConnectRepeater(string ip, int port, int id)
        {
            Run(() =>
            {
                TcpClient repeater;
                try
                {
                    repeater = new TcpClient(ip, port);
                    Send(repeater, "ID:" + id);
                }
                catch (Exception e)
                {
                    this.Raise(s => s.OnError(ErrorCode(e), e.Message));
                    return;
                }

                this.Raise(s => s.OnConnectRepeater(id));
                this.Serve(repeater);
            });
        }

        public void AboutBox()
        {
            MessageBox.Show("WpRds remote-assistance server control (stand-in)", "About");
        }

        private void Accept(TcpListener listening)
        {
            try
            {
                while (true)
                {
                    TcpClient viewer = listening.AcceptTcpClient();
                    Run(() => this.Serve(viewer));
                }
            }
            catch (Exception)
            {
                // Stop closed the listener.
            }
        }

        /// <summary>A viewer sends its password line; a match is answered OK and served until it ends.</summary>
        private void Serve(TcpClient viewer)
        {
            int fd = 0;
            string address = null;
            lock (this.viewers)
            {
                this.viewers.Add(viewer);
            }

            try
            {
                var reader = Reader(viewer);
                if (reader.ReadLine() != this.Password)
                {
                    Send(viewer, "FAIL");
                    return;
                }

                Send(viewer, "OK");
                address = ((IPEndPoint)viewer.Client.RemoteEndPoint).Address.ToString();
                fd = Interlocked.Increment(ref this.lastFd);
                this.Raise(s => s.OnClientConnect(fd, address));
                while (reader.ReadLine() != null)
                {
                }
            }
            catch (Exception)
            {
                // The connection ended.
            }
            finally
            {
                lock (this.viewers)
                {
                    this.viewers.Remove(viewer);
                }

                Drop(viewer);
                if (fd != 0)
                {
                    this.Raise(s => s.OnClientDisconnect(fd, address));
                }
            }
        }
    }
}
