/*
 * Wraps a COM control in a Windows Forms AxHost so .NET code can set its connection settings, call
 * it and receive its events. AttachInterfaces casts the hosted object to _DWpRdc and stores it in
 * ocx, and every property and method forwards to that reference. CreateSink then connects an
 * AxWpRdcEventMulticaster to the control's _DWpRdcEvents source. Each callback is turned into a
 * .NET event on AxWpRdc through its internal RaiseOnOn methods. Warning 1591, about missing XML
 * documentation on public members, is off for the whole file.
 */
#pragma warning disable 1591

namespace AxWPRDCLib {
    
    
    /// <summary>
    /// The designer creates a handler for OnConnected when the control is double-clicked. The CLSID
    /// below matches the one passed to the base constructor, so AxHost creates the right COM class.
    /// </summary>
    [System.ComponentModel.DefaultEvent("OnConnected")]
    [System.Windows.Forms.AxHost.ClsidAttribute("{6974e566-d78d-4b77-92b5-7dd2320d6860}")]
    [System.ComponentModel.DesignTimeVisibleAttribute(true)]
    public class AxWpRdc : System.Windows.Forms.AxHost {
        
        /// <summary>
        /// Stays null until AttachInterfaces succeeds, and every forwarding member checks it first.
        /// </summary>
        private WPRDCLib._DWpRdc ocx;
        
        /// <summary>
        /// Receives the COM event callbacks and hands them back to this control. It must live as
        /// long as the connection is open.
        /// </summary>
        private AxWpRdcEventMulticaster eventMulticaster;
        
        /// <summary>
        /// Holds the event connection opened in CreateSink, so that DetachSink can close the same
        /// one.
        /// </summary>
        private System.Windows.Forms.AxHost.ConnectionPointCookie cookie;
        
        public AxWpRdc() : 
                base("6974e566-d78d-4b77-92b5-7dd2320d6860") {
            // Routes AxHost's about-box request to the control's own AboutBox method.
            this.SetAboutBoxDelegate(new AboutBoxDelegate(this.AboutBox));
        }

        public event System.EventHandler OnConnected;

        public event System.EventHandler OnDisconnected;

        public event System.EventHandler OnAuthCancelled;

        public event System.EventHandler OnAuthFailured;

        /// <summary>
        /// Unlike the other events, this one carries data: an error code and message built by the
        /// multicaster.
        /// </summary>
        public event _DWpRdcEvents_OnErrorEventHandler OnError;

        public event System.EventHandler OnConnecting;

        /// <summary>
        /// Hidden keeps the designer from writing this value into form code. Set it at run time
        /// once the control exists. The DispId ties the property to the control's dispatch member
        /// 1.
        /// </summary>
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual string Host {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Host", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Host;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Host", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Host = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual int Port {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Port", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.Port;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Port", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.Port = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual bool IsRepeater {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsRepeater", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.IsRepeater;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("IsRepeater", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.IsRepeater = value;
            }
        }
        
        [System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)]
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        public virtual int RepeaterId {
            get {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RepeaterId", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertyGet);
                }
                return this.ocx.RepeaterId;
            }
            set {
                if ((this.ocx == null)) {
                    throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("RepeaterId", System.Windows.Forms.AxHost.ActiveXInvokeKind.PropertySet);
                }
                this.ocx.RepeaterId = value;
            }
        }
        
        /// <summary>
        /// The int is the control's own result and is passed back unchanged. Like every member
        /// here, it throws InvalidActiveXStateException when called before ocx is set.
        /// </summary>
        public virtual int Connect() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Connect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            return this.ocx.Connect();
        }
        
        public virtual void Disconnect() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("Disconnect", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.Disconnect();
        }
        
        /// <summary>
        /// The password goes straight to the control through a method call, not a readable
        /// property.
        /// </summary>
        public virtual void SetPassword(string pwd) {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("SetPassword", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.SetPassword(pwd);
        }
        
        public virtual void AboutBox() {
            if ((this.ocx == null)) {
                throw new System.Windows.Forms.AxHost.InvalidActiveXStateException("AboutBox", System.Windows.Forms.AxHost.ActiveXInvokeKind.MethodInvoke);
            }
            this.ocx.AboutBox();
        }
        
        /// <summary>
        /// Both the multicaster and the cookie depend on ocx from AttachInterfaces. Any exception
        /// is swallowed, so if the connection fails the control still works but none of the six
        /// events is raised.
        /// </summary>
        protected override void CreateSink() {
            try {
                this.eventMulticaster = new AxWpRdcEventMulticaster(this);
                this.cookie = new System.Windows.Forms.AxHost.ConnectionPointCookie(this.ocx, this.eventMulticaster, typeof(WPRDCLib._DWpRdcEvents));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// If CreateSink failed, cookie may be null. The resulting exception is caught here like
        /// any other.
        /// </summary>
        protected override void DetachSink() {
            try {
                this.cookie.Disconnect();
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// A failed cast is swallowed and leaves ocx null. Every property and method then throws
        /// InvalidActiveXStateException instead of failing here.
        /// </summary>
        protected override void AttachInterfaces() {
            try {
                this.ocx = ((WPRDCLib._DWpRdc)(this.GetOcx()));
            }
            catch (System.Exception ) {
            }
        }
        
        /// <summary>
        /// The null check skips the call when no handler is attached. The sender is whatever the
        /// multicaster passes, which is always this control.
        /// </summary>
        internal void RaiseOnOnConnected(object sender, System.EventArgs e) {
            if ((this.OnConnected != null)) {
                this.OnConnected(sender, e);
            }
        }
        
        internal void RaiseOnOnDisconnected(object sender, System.EventArgs e) {
            if ((this.OnDisconnected != null)) {
                this.OnDisconnected(sender, e);
            }
        }
        
        internal void RaiseOnOnAuthCancelled(object sender, System.EventArgs e) {
            if ((this.OnAuthCancelled != null)) {
                this.OnAuthCancelled(sender, e);
            }
        }
        
        internal void RaiseOnOnAuthFailured(object sender, System.EventArgs e) {
            if ((this.OnAuthFailured != null)) {
                this.OnAuthFailured(sender, e);
            }
        }
        
        internal void RaiseOnOnError(object sender, _DWpRdcEvents_OnErrorEvent e) {
            if ((this.OnError != null)) {
                this.OnError(sender, e);
            }
        }
        
        internal void RaiseOnOnConnecting(object sender, System.EventArgs e) {
            if ((this.OnConnecting != null)) {
                this.OnConnecting(sender, e);
            }
        }
    }
    
    /// <summary>
    /// Carries the two arguments of the control's OnError callback as public fields, so handlers
    /// read e.errorCode and e.errorMessage directly.
    /// </summary>
    public class _DWpRdcEvents_OnErrorEvent {
        public int errorCode;
        
        public string errorMessage;
        
        public _DWpRdcEvents_OnErrorEvent(int errorCode, string errorMessage) {
            this.errorCode = errorCode;
            this.errorMessage = errorMessage;
        }
    }
    
    /// <summary>
    /// With ClassInterfaceType.None, COM sees only the implemented _DWpRdcEvents interface, which
    /// the connection point advises on.
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class AxWpRdcEventMulticaster : WPRDCLib._DWpRdcEvents {
        
        /// <summary>
        /// Events are forwarded to this control. It is set once in the constructor and never
        /// changed.
        /// </summary>
        private AxWpRdc parent;
        
        public AxWpRdcEventMulticaster(AxWpRdc parent) {
            this.parent = parent;
        }
        
        public virtual void OnConnected() {
            // The COM callback has no arguments, so an empty EventArgs is sent. Handlers receive
            // the AxWpRdc parent as sender, not this multicaster.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnConnected(this.parent, e);
        }
        
        public virtual void OnDisconnected() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDisconnected(this.parent, e);
        }
        
        public virtual void OnAuthCancelled() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnAuthCancelled(this.parent, e);
        }
        
        public virtual void OnAuthFailured() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnAuthFailured(this.parent, e);
        }
        
        public virtual void OnError(int errorCode, string errorMessage) {
            // The code and message arrive as separate COM arguments and are packed into one
            // object. For example, OnError(5, "x") raises OnError with e.errorCode 5 and
            // e.errorMessage "x".
            _DWpRdcEvents_OnErrorEvent e = new _DWpRdcEvents_OnErrorEvent(errorCode, errorMessage);
            this.parent.RaiseOnOnError(this.parent, e);
        }
        
        public virtual void OnConnecting() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnConnecting(this.parent, e);
        }
    }
    
    /// <summary>
    /// The handler signature for OnError, which passes the packed error object instead of
    /// EventArgs.
    /// </summary>
    public delegate void _DWpRdcEvents_OnErrorEventHandler(object sender, _DWpRdcEvents_OnErrorEvent e);
}
#pragma warning restore 1591
