/*
 * Declares the managed class through which code creates and drives the COM control, with its
 * connection settings, its connect, disconnect and password calls, and its six event subscription
 * pairs. The class is marked ComImport, so constructing it activates the COM class with this GUID,
 * and the runtime forwards every extern member to that object; no member has a managed body.
 */
namespace WPRDCLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ComSourceInterfaces names _DWpRdcEvents as the outgoing event interface, and the double null
    /// ends the list of names. FCanCreate and FControl record that the type library marks the class
    /// as creatable and as a control.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("6974E566-D78D-4B77-92B5-7DD2320D6860")]
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [ComSourceInterfacesAttribute("WPRDCLib._DWpRdcEvents\0\0")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FCanCreate | TypeLibTypeFlags.FControl)]
    public class WpRdcClass : _DWpRdc, WpRdc, _DWpRdcEvents_Event {
        
        /// <summary>
        /// Dispatch ids 1 to 4 are kept equal to those on _DWpRdc, because the control resolves
        /// property gets and sets by id, not by name.
        /// </summary>
        [DispIdAttribute(1)]
        public virtual extern string Host { get; set; }
        
        [DispIdAttribute(2)]
        public virtual extern int Port { get; set; }
        
        [DispIdAttribute(3)]
        public virtual extern bool IsRepeater { get; set; }
        
        [DispIdAttribute(4)]
        public virtual extern int RepeaterId { get; set; }
        
        /// <summary>
        /// Connect's int comes back unchanged from the control, and nothing in this code gives its
        /// values a meaning.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        public virtual extern int Connect();

        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        public virtual extern void Disconnect();

        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(7)]
        public virtual extern void SetPassword([MarshalAsAttribute(UnmanagedType.BStr)] string pwd);

        /// <summary>
        /// -552 is the standard OLE dispatch id for showing a control's about box.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(-552)]
        public virtual extern void AboutBox();

        /// <summary>
        /// Routed by the runtime to _DWpRdcEvents_EventProvider, named by _DWpRdcEvents_Event.
        /// </summary>
        public virtual extern void add_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler);
        
        /// <summary>
        /// Each remove_ method takes the same delegate instance, or an equal one, that was passed
        /// to the matching add_ method.
        /// </summary>
        public virtual extern void remove_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler);
        
        public virtual extern void add_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler);
        
        public virtual extern void remove_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler);
        
        public virtual extern void add_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler);
        
        public virtual extern void remove_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler);
        
        public virtual extern void add_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler);
        
        public virtual extern void remove_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler);
        
        public virtual extern void add_OnError(_DWpRdcEvents_OnErrorEventHandler handler);
        
        public virtual extern void remove_OnError(_DWpRdcEvents_OnErrorEventHandler handler);
        
        public virtual extern void add_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler);
        
        public virtual extern void remove_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler);
    }
}
