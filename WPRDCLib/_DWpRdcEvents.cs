/*
 * Declares the control's outgoing event interface and one delegate type for each event. The
 * control raises an event by calling an advised sink through IDispatch with that event's DispId,
 * from 1 to 6. _DWpRdcEvents_SinkHelper implements this interface and turns those calls into
 * delegate invocations. Each delegate has the same parameters as its event, so an OnError handler
 * receives the integer code and the message string.
 */
namespace WPRDCLib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// This GUID is the interface id that _DWpRdcEvents_EventProvider passes to
    /// FindConnectionPoint. Changing it would make that lookup ask the control for a different
    /// interface.
    /// </summary>
    [ComImportAttribute()]
    [GuidAttribute("0E0C51AF-9BB6-4818-A6C7-EA2521A6E09F")]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FDispatchable)]
    [InterfaceTypeAttribute(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _DWpRdcEvents {
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(1)]
        void OnConnected();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(2)]
        void OnDisconnected();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(3)]
        void OnAuthCancelled();
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(4)]
        void OnAuthFailured();
        
        /// <summary>
        /// The message arrives as a BSTR and reaches managed handlers as a string, together with
        /// the code.
        /// </summary>
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(5)]
        void OnError(int errorCode, [MarshalAsAttribute(UnmanagedType.BStr)] string errorMessage);
        
        [MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
        [DispIdAttribute(6)]
        void OnConnecting();
    }
    
    /// <summary>
    /// ComVisible(false) keeps these delegate types out of COM; only managed subscribers use them.
    /// </summary>
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnConnectedEventHandler();
    
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnDisconnectedEventHandler();
    
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnAuthCancelledEventHandler();
    
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnAuthFailuredEventHandler();
    
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnErrorEventHandler(int errorCode, [MarshalAsAttribute(UnmanagedType.BStr)] string errorMessage);
    
    [ComVisibleAttribute(false)]
    public delegate void _DWpRdcEvents_OnConnectingEventHandler();
}
