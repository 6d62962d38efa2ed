// Stand-in for System.Windows.Forms.AxHost, the ActiveX host: Mono's class on Linux throws on use and
// there is no COM here. It creates the stand-in control whose [Guid] is its clsid (the registry's job),
// then lets the wrapper attach to it and advise its event sink, as a real container does.
namespace System.Windows.Forms
{
    using System.ComponentModel;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

    public abstract class AxHost : Control, ISupportInitialize
    {
        private readonly Guid clsid;
        private object ocx;

        protected AxHost(string clsid)
        {
            this.clsid = new Guid(clsid);
        }

        public delegate void AboutBoxDelegate();

        public enum ActiveXInvokeKind
        {
            MethodInvoke,
            PropertyGet,
            PropertySet,
        }

        /// <summary>The control's saved state; nothing is saved here, so null is the usual value.</summary>
        public State OcxState { get; set; }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
            this.CreateOcx();
        }

        public object GetOcx()
        {
            return this.ocx;
        }

        /// <summary>A designer would offer this as the About command; there is no designer here.</summary>
        protected void SetAboutBoxDelegate(AboutBoxDelegate aboutBox)
        {
        }

        protected virtual void AttachInterfaces()
        {
        }

        protected virtual void CreateSink()
        {
        }

        protected virtual void DetachSink()
        {
        }

        protected override void OnHandleCreated(EventArgs e)
        {
            this.CreateOcx();
            base.OnHandleCreated(e);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && this.ocx != null)
            {
                this.DetachSink();
            }

            base.Dispose(disposing);
        }

        private void CreateOcx()
        {
            if (this.ocx != null)
            {
                return;
            }

            Type control = Array.Find(typeof(AxHost).Assembly.GetTypes(), t => t.IsDefined(typeof(GuidAttribute), false) && t.GUID == this.clsid);
            if (control == null)
            {
                throw new COMException("Class not registered: {" + this.clsid + "}", unchecked((int)0x80040154));
            }

            this.ocx = Activator.CreateInstance(control);
            this.AttachInterfaces();
            this.CreateSink();
        }

        [AttributeUsage(AttributeTargets.Class)]
        public sealed class ClsidAttribute : Attribute
        {
            public ClsidAttribute(string clsid)
            {
                this.Value = clsid;
            }

            public string Value { get; }
        }

        [Serializable]
        public class State
        {
        }

        public class InvalidActiveXStateException : Exception
        {
            public InvalidActiveXStateException(string name, ActiveXInvokeKind kind)
                : base(name + " (" + kind + "): the ActiveX control has not been created.")
            {
            }
        }

        /// <summary>Advises a sink on the source's connection point for an event interface.</summary>
        public class ConnectionPointCookie
        {
            private readonly IConnectionPoint connectionPoint;
            private readonly int cookie;

            public ConnectionPointCookie(object source, object sink, Type eventInterface)
            {
                Guid iid = eventInterface.GUID;
                ((IConnectionPointContainer)source).FindConnectionPoint(ref iid, out this.connectionPoint);
                this.connectionPoint.Advise(sink, out this.cookie);
            }

            public void Disconnect()
            {
                this.connectionPoint.Unadvise(this.cookie);
            }
        }
    }
}
