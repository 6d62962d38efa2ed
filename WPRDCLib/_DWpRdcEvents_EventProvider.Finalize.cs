namespace WPRDCLib {
    using System;
    using System.Runtime.InteropServices;
    
    
    internal sealed partial class _DWpRdcEvents_EventProvider {
        
        ~_DWpRdcEvents_EventProvider() {
            Cleanup();
        }
        
        /// <summary>
        /// The cleanup that the finalizer and Dispose run: unadvises every sink still listed and
        /// releases the connection point. Any exception is swallowed, as cleanup at finalization must.
        /// </summary>
        private void Cleanup() {
            System.Threading.Monitor.Enter(this);
            try {
                if ((m_ConnectionPoint != null)) {
                    foreach (_DWpRdcEvents_SinkHelper _SinkHelper in m_aEventSinkHelpers) {
                        m_ConnectionPoint.Unadvise(_SinkHelper.m_dwCookie);
                    }
                    Marshal.ReleaseComObject(m_ConnectionPoint);
                }
            }
            catch (System.Exception ) {
            }
            finally {
                System.Threading.Monitor.Exit(this);
            }
        }
    }
}
