/*
 * Hosts a COM ActiveX control, selected by its class id, on a Windows Forms surface through
 * AxHost. It forwards two properties and five methods to the control's interface and re-raises its
 * seven COM events as ordinary .NET events. AxHost calls AttachInterfaces to store the control's
 * interface in ocx, then CreateSink to register an AxWpRdsEventMulticaster as the event sink
 * through a connection point, and DetachSink to unregister it. When the control fires an event,
 * the multicaster copies the arguments into one of the small event classes and calls the matching
 * internal Raise method, which invokes the handlers subscribed through the public events. Each
 * forwarding member throws InvalidActiveXStateException while ocx is null.
 */
namespace AxWPRDSLib
{
    using System;
    using System.ComponentModel;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    
    
    /// <summary>
    /// DefaultEvent makes OnError the event the designer wires up on double-click. The Clsid
    /// attribute must name the same class id as the string passed to the base constructor.
    /// </summary>
    [DefaultEvent("OnError")]
    [AxHost.ClsidAttribute("{e79456a5-89e4-4e18-8346-403baeb5c6d4}")]
    [DesignTimeVisible(true)]
    public class AxWpRds : AxHost
    {
        /// <summary>
        /// Stays null until AttachInterfaces casts the hosted object successfully; every property
        /// and method checks it before calling through.
        /// </summary>
        private WPRDSLib._DWpRds ocx;
        
        /// <summary>
        /// The sink built in CreateSink. It holds a back-reference to this wrapper so incoming COM
        /// calls can reach the Raise methods.
        /// </summary>
        private AxWpRdsEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Set in CreateSink and used by DetachSink to unregister the sink. If CreateSink failed
        /// before assigning it, it stays null, and the resulting exception in DetachSink is
        /// swallowed there.
        /// </summary>
        private AxHost.ConnectionPointCookie cookie;
        
        /// <summary>
        /// Backing delegates for the seven events. Each one is null while the event has no
        /// subscribers, which is why every Raise method tests it first.
        /// </summary>
        private _DWpRdsEvents_OnErrorEventHandler _DWpRdsEvents_OnErrorEvent;
        
        private System.EventHandler _DWpRdsEvents_OnStopEvent;
        
        private _DWpRdsEvents_OnClientConnectEventHandler _DWpRdsEvents_OnClientConnectEvent;
        
        private _DWpRdsEvents_OnClientDisconnectEventHandler _DWpRdsEvents_OnClientDisconnectEvent;
        
        private System.EventHandler _DWpRdsEvents_OnStartEvent;
        
        private System.EventHandler _DWpRdsEvents_OnListenEvent;
        
        private _DWpRdsEvents_OnConnectRepeaterEventHandler _DWpRdsEvents_OnConnectRepeaterEvent;
        
        /// <summary>
        /// The class id is passed as a bare string without braces, and AxHost uses it to create the
        /// control.
        /// </summary>
        public AxWpRds() : 
                base("e79456a5-89e4-4e18-8346-403baeb5c6d4")
        {
            // Lets AxHost offer an About command that calls AboutBox below, which in turn needs
            // ocx to be attached.
            SetAboutBoxDelegate(new AboutBoxDelegate(AboutBox));
        }
        
        /// <summary>
        /// The DispId matches the control's dispatch member. Hidden serialization keeps the
        /// designer from writing this value into generated code, so it can only be set at run time
        /// after the interface is attached.
        /// </summary>
        [DispId(1)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string LocalIP
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("LocalIP", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.LocalIP;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("LocalIP", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.LocalIP = value;
            }
        }
        
        /// <summary>
        /// The value is handed to the control unchanged; no port range check happens on this side.
        /// </summary>
        [DispId(2)]
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ListenPort
        {
            get
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ListenPort", AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.ListenPort;
            }
            set
            {
                if ((this.ocx == null))
                {
                    throw new AxHost.InvalidActiveXStateException("ListenPort", AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.ListenPort = value;
            }
        }
        
        /// <summary>
        /// The Synchronized accessors lock on the instance, so concurrent subscribe and unsubscribe
        /// calls cannot overwrite each other's Combine or Remove. Removing a handler that was never
        /// added leaves the list unchanged. The other six events follow the same pattern.
        /// </summary>
        public event _DWpRdsEvents_OnErrorEventHandler OnError
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnErrorEvent = ((_DWpRdsEvents_OnErrorEventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnErrorEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnErrorEvent = ((_DWpRdsEvents_OnErrorEventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnErrorEvent, value)));
            }
        }
        
        public event System.EventHandler OnStop
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnStopEvent = ((System.EventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnStopEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnStopEvent = ((System.EventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnStopEvent, value)));
            }
        }
        
        public event _DWpRdsEvents_OnClientConnectEventHandler OnClientConnect
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnClientConnectEvent = ((_DWpRdsEvents_OnClientConnectEventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnClientConnectEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnClientConnectEvent = ((_DWpRdsEvents_OnClientConnectEventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnClientConnectEvent, value)));
            }
        }
        
        public event _DWpRdsEvents_OnClientDisconnectEventHandler OnClientDisconnect
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnClientDisconnectEvent = ((_DWpRdsEvents_OnClientDisconnectEventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnClientDisconnectEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnClientDisconnectEvent = ((_DWpRdsEvents_OnClientDisconnectEventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnClientDisconnectEvent, value)));
            }
        }
        
        public event System.EventHandler OnStart
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnStartEvent = ((System.EventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnStartEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnStartEvent = ((System.EventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnStartEvent, value)));
            }
        }
        
        public event System.EventHandler OnListen
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnListenEvent = ((System.EventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnListenEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnListenEvent = ((System.EventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnListenEvent, value)));
            }
        }
        
        public event _DWpRdsEvents_OnConnectRepeaterEventHandler OnConnectRepeater
        {
            [MethodImpl(MethodImplOptions.Synchronized)]
            add
            {
                this._DWpRdsEvents_OnConnectRepeaterEvent = ((_DWpRdsEvents_OnConnectRepeaterEventHandler)(System.Delegate.Combine(this._DWpRdsEvents_OnConnectRepeaterEvent, value)));
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            remove
            {
                this._DWpRdsEvents_OnConnectRepeaterEvent = ((_DWpRdsEvents_OnConnectRepeaterEventHandler)(System.Delegate.Remove(this._DWpRdsEvents_OnConnectRepeaterEvent, value)));
            }
        }
        
        /// <summary>
        /// Returns whatever integer the control's Start produces, without interpreting it.
        /// </summary>
        public virtual int Start()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Start", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Start();
        }
        
        public virtual void Stop()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("Stop", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Stop();
        }
        
        /// <summary>
        /// The password string goes to the control as-is, with no null or empty check on this side.
        /// </summary>
        public virtual void SetPassword(string pwd)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("SetPassword", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetPassword(pwd);
        }
        
        /// <summary>
        /// Returns nothing, so any outcome the control reports arrives through the events, such as
        /// OnConnectRepeater or OnError.
        /// </summary>
        public virtual void ConnectRepeater(string ip, int port, int id)
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("ConnectRepeater", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.ConnectRepeater(ip, port, id);
        }
        
        /// <summary>
        /// Reachable both directly and through the delegate registered in the constructor; it
        /// throws if ocx is not attached yet.
        /// </summary>
        public virtual void AboutBox()
        {
            if ((this.ocx == null))
            {
                throw new AxHost.InvalidActiveXStateException("AboutBox", AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }

        /// <summary>
        /// Connects the multicaster to the control's _DWpRdsEvents connection point, which depends
        /// on ocx already being set by AttachInterfaces. Any failure is swallowed, so the control
        /// still loads but none of the public events ever fire.
        /// </summary>
        protected override void CreateSink()
        {
            try
            {
                this.eventMulticaster = new AxWpRdsEventMulticaster(this);
                this.cookie = new AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(WPRDSLib._DWpRdsEvents));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Exceptions from Disconnect, including a null cookie, are swallowed, so teardown always
        /// continues.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                this.cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }
        
        /// <summary>
        /// If GetOcx returns an object that does not implement _DWpRds, the cast throws, ocx stays
        /// null, and every forwarding member throws InvalidActiveXStateException from then on.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                this.ocx = ((WPRDSLib._DWpRds)(this.GetOcx()));
            }
            catch (Exception)
            {
            }
        }
        
        /// <summary>
        /// The handlers run synchronously inside the COM callback, so the control's event call does
        /// not return until every subscriber has finished. An exception thrown by a handler
        /// propagates back out through the multicaster.
        /// </summary>
        internal void RaiseOnOnError(object sender, _DWpRdsEvents_OnErrorEvent e)
        {
            if ((this._DWpRdsEvents_OnErrorEvent != null))
            {
                this._DWpRdsEvents_OnErrorEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnStop(object sender, EventArgs e)
        {
            if ((this._DWpRdsEvents_OnStopEvent != null))
            {
                this._DWpRdsEvents_OnStopEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnClientConnect(object sender, _DWpRdsEvents_OnClientConnectEvent e)
        {
            if ((this._DWpRdsEvents_OnClientConnectEvent != null))
            {
                this._DWpRdsEvents_OnClientConnectEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnClientDisconnect(object sender, _DWpRdsEvents_OnClientDisconnectEvent e)
        {
            if ((this._DWpRdsEvents_OnClientDisconnectEvent != null))
            {
                this._DWpRdsEvents_OnClientDisconnectEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnStart(object sender, EventArgs e)
        {
            if ((this._DWpRdsEvents_OnStartEvent != null))
            {
                this._DWpRdsEvents_OnStartEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnListen(object sender, EventArgs e)
        {
            if ((this._DWpRdsEvents_OnListenEvent != null))
            {
                this._DWpRdsEvents_OnListenEvent(sender, e);
            }
        }
        
        internal void RaiseOnOnConnectRepeater(object sender, _DWpRdsEvents_OnConnectRepeaterEvent e)
        {
            if ((this._DWpRdsEvents_OnConnectRepeaterEvent != null))
            {
                this._DWpRdsEvents_OnConnectRepeaterEvent(sender, e);
            }
        }
    }

    /// <summary>
    /// The event argument classes are plain holders with public fields, filled from the COM
    /// callback parameters. They do not derive from EventArgs.
    /// </summary>
    public class _DWpRdsEvents_OnErrorEvent
    {
        public int errorCode;
        public string errorMessage;
        public _DWpRdsEvents_OnErrorEvent(int errorCode, string errorMessage)
        {
            this.errorCode = errorCode;
            this.errorMessage = errorMessage;
        }
    }
    
    public class _DWpRdsEvents_OnClientConnectEvent
    {
        /// <summary>
        /// The connect and disconnect classes carry the same pair of fields, copied exactly as the
        /// control passed them.
        /// </summary>
        public int fd;
        public string address;
        public _DWpRdsEvents_OnClientConnectEvent(int fd, string address)
        {
            this.fd = fd;
            this.address = address;
        }
    }
    
    public class _DWpRdsEvents_OnClientDisconnectEvent
    {
        public int fd;
        public string address;
        public _DWpRdsEvents_OnClientDisconnectEvent(int fd, string address)
        {
            this.fd = fd;
            this.address = address;
        }
    }
    
    public class _DWpRdsEvents_OnConnectRepeaterEvent
    {
        /// <summary>
        /// Copied unchanged from the control's OnConnectRepeater callback.
        /// </summary>
        public int id;
        public _DWpRdsEvents_OnConnectRepeaterEvent(int id)
        {
            this.id = id;
        }
    }
    
    /// <summary>
    /// The handler signatures for the four events that carry data. OnStop, OnStart and OnListen use
    /// System.EventHandler instead.
    /// </summary>
    public delegate void _DWpRdsEvents_OnErrorEventHandler(object sender, _DWpRdsEvents_OnErrorEvent e);

    public delegate void _DWpRdsEvents_OnClientConnectEventHandler(object sender, _DWpRdsEvents_OnClientConnectEvent e);

    public delegate void _DWpRdsEvents_OnClientDisconnectEventHandler(object sender, _DWpRdsEvents_OnClientDisconnectEvent e);

    public delegate void _DWpRdsEvents_OnConnectRepeaterEventHandler(object sender, _DWpRdsEvents_OnConnectRepeaterEvent e);
    
    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the implemented _DWpRdsEvents interface, which
    /// is the one CreateSink registers with the connection point.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public class AxWpRdsEventMulticaster : WPRDSLib._DWpRdsEvents
    {
        
        /// <summary>
        /// The wrapper that owns this sink. Every callback is forwarded to it, and it is passed as
        /// the sender.
        /// </summary>
        private AxWpRds parent;
        
        public AxWpRdsEventMulticaster(AxWpRds parent)
        {
            this.parent = parent;
        }
        
        /// <summary>
        /// The sender is the wrapper rather than the multicaster, so handlers receive the control
        /// they subscribed to.
        /// </summary>
        public virtual void OnError(int errorCode, string errorMessage)
        {
            _DWpRdsEvents_OnErrorEvent e = new _DWpRdsEvents_OnErrorEvent(errorCode, errorMessage);
            this.parent.RaiseOnOnError(parent, e);
        }
        
        /// <summary>
        /// Events without arguments from the control still pass a fresh EventArgs, so handlers
        /// never receive null for e.
        /// </summary>
        public virtual void OnStop()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnStop(this.parent, e);
        }
        
        public virtual void OnClientConnect(int fd, string address)
        {
            _DWpRdsEvents_OnClientConnectEvent e = new _DWpRdsEvents_OnClientConnectEvent(fd, address);
            this.parent.RaiseOnOnClientConnect(parent, e);
        }
        
        public virtual void OnClientDisconnect(int fd, string address)
        {
            _DWpRdsEvents_OnClientDisconnectEvent e = new _DWpRdsEvents_OnClientDisconnectEvent(fd, address);
            this.parent.RaiseOnOnClientDisconnect(parent, e);
        }
        
        public virtual void OnStart()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnStart(this.parent, e);
        }
        
        public virtual void OnListen()
        {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnListen(this.parent, e);
        }
        
        /// <summary>
        /// The id is copied from the COM call into the argument object before the parent raises
        /// OnConnectRepeater.
        /// </summary>
        public virtual void OnConnectRepeater(int id)
        {
            _DWpRdsEvents_OnConnectRepeaterEvent e = new _DWpRdsEvents_OnConnectRepeaterEvent(id);
            this.parent.RaiseOnOnConnectRepeater(parent, e);
        }
    }
}
