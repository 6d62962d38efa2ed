// Stand-in for the native remote-assistance viewer control (WpRdc), which the host finds by its
// [Guid]. It does the connection and password work for real on TCP; the remote screen is not drawn.
namespace ActiveX
{
    using System;
    using System.Net.Sockets;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using WPRDCLib;

    [Guid("6974E566-D78D-4B77-92B5-7DD2320D6860")]
    public class WpRdcControl : StandInControl<_DWpRdcEvents>, _DWpRdc
    {
        private TcpClient session;

        public string Host { get; set; }

        public int Port { get; set; }

        public bool IsRepeater { get; set; }

        public int RepeaterId { get; set; }

        public int Connect()
        {
            this.Raise(s => s.OnConnecting());
            string host = this.Host, password = this.Password, repeaterLine = this.IsRepeater ? "ID:" + this.RepeaterId : null;
            int port = this.Port;
            Run(() => this.Session(host, port, repeaterLine, password));
            return 0;
        }

        public void Disconnect()
        {
            TcpClient current = this.session;
            if (current != null)
            {
                Drop(current);
            }
        }

        public void AboutBox()
        {
            MessageBox.Show("WpRdc remote-assistance viewer control (stand-in)", "About");
        }

        private void Session(string host, int port, string repeaterLine, string password)
        {
            TcpClient server;
            try
            {
                server = new TcpClient(host, port);
            }
            catch (Exception e)
            {
                this.Raise(s => s.OnError(ErrorCode(e), e.Message));
                return;
            }

            this.session = server;
            bool connected = false;
            try
            {
                if (repeaterLine != null)
                {
                    Send(server, repeaterLine);
                }

                if (string.IsNullOrEmpty(password))
                {
                    // There is nobody to ask for a password.
                    this.Raise(s => s.OnAuthCancelled());
                    return;
                }

                Send(server, password);
                var reader = Reader(server);
                if (reader.ReadLine() != "OK")
                {
                    this.Raise(s => s.OnAuthFailured());
                    return;
                }

                connected = true;
                this.Raise(s => s.OnConnected());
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
                Drop(server);
                if (connected)
                {
                    this.Raise(s => s.OnDisconnected());
                }
            }
        }
    }
}
