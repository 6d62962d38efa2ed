/*
 * Connects managed event handlers to the control's connection point for _DWpRdcEvents. Every add_
 * method creates its own _DWpRdcEvents_SinkHelper, advises it on the connection point and stores
 * the handler in that helper's field for one event, so each handler is a separate COM connection
 * with its own cookie. Every remove_ method finds the first helper that holds an equal handler for
 * the same event and unadvises it. If that helper was the only one, the method also releases the
 * connection point, so the next add_ runs Init again. All add_ and remove_ methods hold the
 * monitor on this provider while they read or change the list and the connection point.
 */
namespace WPRDCLib {
    using System;
    using System.Threading;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    
    
    internal sealed partial class _DWpRdcEvents_EventProvider : _DWpRdcEvents_Event, System.IDisposable {
        
        /// <summary>
        /// The constructor supplies this field, and the remove methods never clear it, so Init can
        /// look up the connection point again after a full release.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one helper per successful add_ call across all six events. It is null before the
        /// first add_ and again after the last helper is removed.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Init sets this field, and the remove methods clear it together with the list. The add_
        /// methods call Init only while it is null.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Connects lazily to the outgoing interface, _DWpRdcEvents, by its GUID; runs on the
        /// first subscription and again after the last one is removed, because removal clears both
        /// fields.
        /// </summary>
        private void Init() {
            // typeof(...).GUID reads the GuidAttribute on the interface declaration.
            Guid eventsIid = typeof(_DWpRdcEvents).GUID;
            // This is the ComTypes declaration, so a failing HRESULT arrives as an exception, and
            // the callers' finally blocks still release the lock.
            m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out m_ConnectionPoint);
            // The list is created only after the lookup succeeds, so a failed lookup leaves both
            // fields as they were.
            m_aEventSinkHelpers = new ArrayList();
        }
        
        public void add_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler) {
            // The monitor on this instance serializes all add_ and remove_ calls, so two
            // concurrent first subscriptions cannot both run Init.
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                // A new helper is created for every subscription, even when the same handler is
                // added again. Adding a handler twice gives two connections, so the handler runs
                // twice for each event.
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                // Advise writes the connection cookie straight into the helper's field, and
                // remove_ later passes that cookie to Unadvise. If Advise throws, the helper is
                // never added to the list. The handler is stored only after Advise, so an event
                // delivered during Advise meets a null delegate and the helper drops it.
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnConnectedDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        public void remove_OnConnected(_DWpRdcEvents_OnConnectedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                // A null list means no helper is advised, so the call does nothing. The call also
                // does nothing when no helper matches.
                if ((m_aEventSinkHelpers != null)) {
                    // cnt is read before any removal. The loop breaks right after RemoveAt, so the
                    // old bound is never used to index the shortened list.
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        // Only helpers created by add_OnConnected have this field set, so the loop
                        // skips helpers for the other events. Equals compares the delegates'
                        // target and method, and only the first match is removed. Example: adding
                        // handler h twice puts helpers at indexes 0 and 1; one removal drops index
                        // 0, leaves one connection, and h still runs once per event.
                        if (((_SinkHelper.m_OnConnectedDelegate != null) 
                                    && _SinkHelper.m_OnConnectedDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            // cnt equal to 1 means the list held only this helper and is now
                            // empty. Example: with one OnConnected and one OnError handler, cnt is
                            // 2 and the connection point stays; removing the remaining handler
                            // later sees cnt 1 and releases it.
                            if ((cnt == 1)) {
                                // ReleaseComObject drops the runtime wrapper's reference to the
                                // connection point. Setting both fields to null makes the next
                                // add_ call Init for a fresh connection point.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows the same steps as add_OnConnected but stores the handler in the OnDisconnected
        /// field, so only that event reaches it.
        /// </summary>
        public void add_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnDisconnectedDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Searches and releases like remove_OnConnected, keyed on the OnDisconnected field.
        /// Helpers made for other events hold null there and are skipped.
        /// </summary>
        public void remove_OnDisconnected(_DWpRdcEvents_OnDisconnectedEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((_SinkHelper.m_OnDisconnectedDelegate != null) 
                                    && _SinkHelper.m_OnDisconnectedDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if ((cnt == 1)) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows add_OnConnected; the new helper carries only the OnAuthCancelled handler.
        /// </summary>
        public void add_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnAuthCancelledDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same first-match search and last-helper release as remove_OnConnected, keyed on
        /// the OnAuthCancelled field.
        /// </summary>
        public void remove_OnAuthCancelled(_DWpRdcEvents_OnAuthCancelledEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((_SinkHelper.m_OnAuthCancelledDelegate != null) 
                                    && _SinkHelper.m_OnAuthCancelledDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if ((cnt == 1)) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows add_OnConnected; the new helper carries only the OnAuthFailured handler.
        /// </summary>
        public void add_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnAuthFailuredDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same search and release rule as remove_OnConnected, keyed on the OnAuthFailured
        /// field.
        /// </summary>
        public void remove_OnAuthFailured(_DWpRdcEvents_OnAuthFailuredEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((_SinkHelper.m_OnAuthFailuredDelegate != null) 
                                    && _SinkHelper.m_OnAuthFailuredDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if ((cnt == 1)) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows add_OnConnected. The stored handler later receives the error code and message
        /// exactly as the control passes them to the helper's OnError.
        /// </summary>
        public void add_OnError(_DWpRdcEvents_OnErrorEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnErrorDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same search and release rule as remove_OnConnected, keyed on the OnError field.
        /// </summary>
        public void remove_OnError(_DWpRdcEvents_OnErrorEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((_SinkHelper.m_OnErrorDelegate != null) 
                                    && _SinkHelper.m_OnErrorDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if ((cnt == 1)) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Follows add_OnConnected; the new helper carries only the OnConnecting handler.
        /// </summary>
        public void add_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint == null)) {
                    Init();
                }
                _DWpRdcEvents_SinkHelper _SinkHelper = new _DWpRdcEvents_SinkHelper();
                m_ConnectionPoint.Advise(_SinkHelper, out _SinkHelper.m_dwCookie);
                _SinkHelper.m_OnConnectingDelegate = handler;
                m_aEventSinkHelpers.Add(_SinkHelper);
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// Uses the same search and release rule as remove_OnConnected, keyed on the OnConnecting
        /// field. Once it releases the last helper, the provider holds only the container.
        /// </summary>
        public void remove_OnConnecting(_DWpRdcEvents_OnConnectingEventHandler handler) {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_aEventSinkHelpers != null)) {
                    int cnt = m_aEventSinkHelpers.Count;
                    for (int index = 0; (index < cnt); index = (index + 1)) {
                        _DWpRdcEvents_SinkHelper _SinkHelper = ((_DWpRdcEvents_SinkHelper)(m_aEventSinkHelpers[index]));
                        if (((_SinkHelper.m_OnConnectingDelegate != null) 
                                    && _SinkHelper.m_OnConnectingDelegate.Equals(handler))) {
                            m_aEventSinkHelpers.RemoveAt(index);
                            m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                            if ((cnt == 1)) {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
        
        /// <summary>
        /// The cast asks the object for IConnectionPointContainer and throws InvalidCastException
        /// if the object lacks that interface. No connection is made until the first add_ call.
        /// </summary>
        public _DWpRdcEvents_EventProvider(object container) {
            m_ConnectionPointContainer = ((IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Runs the finalizer's cleanup, then stops the finalizer from running it a second time.
        /// </summary>
        public void Dispose() {
            Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
