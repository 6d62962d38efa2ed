/*
 * Receives the native object's outgoing calls as an implementation of _DWpRdsEvents and forwards
 * each one to the matching delegate field when that field is set. The event provider creates one
 * helper per subscription, fills a single slot, advises the helper and keeps its cookie for later
 * removal. Every other method on that helper therefore does nothing.
 */
namespace WPRDSLib
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// ClassInterface None exposes the helper to COM only through the interface it implements,
    /// which is what the native side calls after Advise.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None), TypeLibType(TypeLibTypeFlags.FHidden)]
    public sealed class _DWpRdsEvents_SinkHelper : _DWpRdsEvents
    {
        /// <summary>
        /// Public so the provider can set a slot on add and compare it on remove. In a helper built
        /// by the provider, exactly one slot is non-null.
        /// </summary>
        public _DWpRdsEvents_OnErrorEventHandler m_OnErrorDelegate;
        public _DWpRdsEvents_OnStopEventHandler m_OnStopDelegate;
        public _DWpRdsEvents_OnClientConnectEventHandler m_OnClientConnectDelegate;
        public _DWpRdsEvents_OnClientDisconnectEventHandler m_OnClientDisconnectDelegate;
        public _DWpRdsEvents_OnStartEventHandler m_OnStartDelegate;
        public _DWpRdsEvents_OnListenEventHandler m_OnListenDelegate;
        public _DWpRdsEvents_OnConnectRepeaterEventHandler m_OnConnectRepeaterDelegate;
        /// <summary>
        /// Written by Advise and read back by the provider's remove to Unadvise this helper.
        /// </summary>
        public int m_dwCookie;

        public void OnError(int errorCode, string errorMessage)
        {
            // A null slot means the provider filled a different slot on this helper, so the call
            // is ignored rather than invoking null.
            if (this.m_OnErrorDelegate != null)
            {
                this.m_OnErrorDelegate(errorCode, errorMessage);
            }
        }

        public void OnStop()
        {
            if (this.m_OnStopDelegate != null)
            {
                this.m_OnStopDelegate();
            }
        }

        public void OnClientConnect(int fd, string address)
        {
            if (this.m_OnClientConnectDelegate != null)
            {
                this.m_OnClientConnectDelegate(fd, address);
            }
        }

        public void OnClientDisconnect(int fd, string address)
        {
            if (this.m_OnClientDisconnectDelegate != null)
            {
                this.m_OnClientDisconnectDelegate(fd, address);
            }
        }

        public void OnStart()
        {
            if (this.m_OnStartDelegate != null)
            {
                this.m_OnStartDelegate();
            }
        }

        public void OnListen()
        {
            if (this.m_OnListenDelegate != null)
            {
                this.m_OnListenDelegate();
            }
        }

        public void OnConnectRepeater(int id)
        {
            if (this.m_OnConnectRepeaterDelegate != null)
            {
                this.m_OnConnectRepeaterDelegate(id);
            }
        }

        /// <summary>
        /// Explicitly starts every slot as null and the cookie as 0, the same as the field
        /// defaults. The constructor is internal, so only this assembly creates helpers.
        /// </summary>
        internal _DWpRdsEvents_SinkHelper()
        {
            this.m_dwCookie = 0;
            this.m_OnErrorDelegate = null;
            this.m_OnStopDelegate = null;
            this.m_OnClientConnectDelegate = null;
            this.m_OnClientDisconnectDelegate = null;
            this.m_OnStartDelegate = null;
            this.m_OnListenDelegate = null;
            this.m_OnConnectRepeaterDelegate = null;
        }
    }
}
