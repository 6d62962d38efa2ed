namespace WPRDSLib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;

    internal sealed partial class _DWpRdsEvents_EventProvider
    {
        ~_DWpRdsEvents_EventProvider()
        {
            this.Cleanup();
        }

        /// <summary>
        /// The cleanup that the finalizer and Dispose run: unadvises every sink helper still listed
        /// and releases the connection point. Any exception is swallowed, as cleanup at finalization must.
        /// </summary>
        private void Cleanup()
        {
            Monitor.Enter(this);

            try
            {
                if (this.m_ConnectionPoint != null)
                {
                    foreach (_DWpRdsEvents_SinkHelper helper in this.m_aEventSinkHelpers)
                    {
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                    }

                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
    }
}
