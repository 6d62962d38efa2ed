/*
 * Receives the control's event calls for one subscription and passes each call to the delegate it
 * holds. _DWpRdcEvents_EventProvider creates one helper per add_ call, sets one of the six
 * delegate fields and advises the helper. Every advised helper therefore receives every event, but
 * only a helper whose matching field is set forwards it. The cookie ties the helper to its
 * connection so the provider can unadvise it later.
 */
namespace WPRDCLib {
    using System.Runtime.InteropServices;
    
    
    /// <summary>
    /// ClassInterfaceType.None gives COM no class interface, so the control reaches the helper
    /// through _DWpRdcEvents, which it calls by DispId.
    /// </summary>
    [ClassInterfaceAttribute(ClassInterfaceType.None)]
    [TypeLibTypeAttribute(TypeLibTypeFlags.FHidden)]
    public sealed class _DWpRdcEvents_SinkHelper : _DWpRdcEvents {
        
        public _DWpRdcEvents_OnConnectedEventHandler m_OnConnectedDelegate;
        
        public _DWpRdcEvents_OnDisconnectedEventHandler m_OnDisconnectedDelegate;
        
        public _DWpRdcEvents_OnAuthCancelledEventHandler m_OnAuthCancelledDelegate;
        
        public _DWpRdcEvents_OnAuthFailuredEventHandler m_OnAuthFailuredDelegate;
        
        public _DWpRdcEvents_OnErrorEventHandler m_OnErrorDelegate;
        
        public _DWpRdcEvents_OnConnectingEventHandler m_OnConnectingDelegate;
        
        /// <summary>
        /// IConnectionPoint.Advise fills this field through the provider, which hands it back to
        /// Unadvise on removal. It stays zero until Advise succeeds.
        /// </summary>
        public int m_dwCookie;
        
        public void OnConnected() {
            // A null field means this helper was made for a different event, so the call is
            // ignored.
            if ((m_OnConnectedDelegate != null)) {
                m_OnConnectedDelegate();
            }
        }
        
        public void OnDisconnected() {
            if ((m_OnDisconnectedDelegate != null)) {
                m_OnDisconnectedDelegate();
            }
        }
        
        public void OnAuthCancelled() {
            if ((m_OnAuthCancelledDelegate != null)) {
                m_OnAuthCancelledDelegate();
            }
        }
        
        public void OnAuthFailured() {
            if ((m_OnAuthFailuredDelegate != null)) {
                m_OnAuthFailuredDelegate();
            }
        }
        
        /// <summary>
        /// errorCode and errorMessage are passed on unchanged to the single stored handler.
        /// </summary>
        public void OnError(int errorCode, string errorMessage) {
            if ((m_OnErrorDelegate != null)) {
                m_OnErrorDelegate(errorCode, errorMessage);
            }
        }
        
        public void OnConnecting() {
            if ((m_OnConnectingDelegate != null)) {
                m_OnConnectingDelegate();
            }
        }
        
        /// <summary>
        /// The constructor is internal, so only code in this assembly, such as the provider,
        /// creates helpers. Every helper starts with no handler and a zero cookie until the
        /// provider fills them.
        /// </summary>
        internal _DWpRdcEvents_SinkHelper() {
            m_dwCookie = 0;
            m_OnConnectedDelegate = null;
            m_OnDisconnectedDelegate = null;
            m_OnAuthCancelledDelegate = null;
            m_OnAuthFailuredDelegate = null;
            m_OnErrorDelegate = null;
            m_OnConnectingDelegate = null;
        }
    }
}
