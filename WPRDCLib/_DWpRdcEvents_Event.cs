/*
 * Lets code subscribe to the viewer control's events through explicit add_ and remove_ method
 * pairs rather than C# event declarations, so callers invoke add_OnError(handler) directly, as
 * EventProviderTests does.
 */
namespace WPRDCLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// Subscription methods of the coclass's six events. ComEventInterface hands each call on a
    /// WpRdcClass to a _DWpRdcEvents_EventProvider, which advises a sink on the connection point.
    /// </summary>
    [ComEventInterfaceAttribute(typeof(_DWpRdcEvents), typeof(_DWpRdcEvents_EventProvider))]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    [ComVisibleAttribute(false)]
    public interface _DWpRdcEvents_Event {
        
        /// <summary>
        /// A handler is removed by passing the same delegate instance to the matching remove_
        /// method; the tests keep the delegate in a variable for that, and removing it unadvises
        /// only that handler's sink.
        /// </summary>
        void add_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler);
        
        void remove_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler);
        
        void add_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler);
        
        void remove_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler);
        
        void add_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler);
        
        void remove_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler);
        
        void add_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler);
        
        void remove_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler);
        
        void add_OnError(_DWpRdcEvents_OnErrorEventHandler handler);
        
        void remove_OnError(_DWpRdcEvents_OnErrorEventHandler handler);
        
        void add_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler);
        
        void remove_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler);
    }
}
