/*
 * Links managed event handlers to the native object's connection point for the _DWpRdsEvents
 * interface. Each add runs under a lock on the provider. It finds the connection point on first
 * use, creates a fresh sink helper holding just that one delegate, advises it, and keeps it in a
 * list shared by all seven events. Each remove, under the same lock, detaches the first helper
 * whose delegate equals the one given. When the last helper of any event goes, it releases the
 * connection point, so the next add looks it up again. Dispose runs Cleanup and then suppresses
 * finalization.
 */
namespace WPRDSLib
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Threading;
    using WPRDSLib;

    internal sealed partial class _DWpRdsEvents_EventProvider : _DWpRdsEvents_Event, IDisposable
    {
        /// <summary>
        /// Held from construction onward. Only the connection point found on it is released and
        /// looked up again.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one helper per add across all seven events, in subscription order. It is null
        /// before the first add and again after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Add treats null here as its cue to run Init, and remove sets it back to null when the
        /// last helper goes.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only under the lock from an add accessor, when no connection point is held. It
        /// also replaces the helper list with an empty one.
        /// </summary>
        private void Init()
        {
            // The Guid comes from the events interface's Guid attribute, so the lookup asks for
            // that exact interface.
            Guid eventsIid = typeof(_DWpRdsEvents).GUID;

            // If the container does not expose this interface, the connection point stays null and
            // the Advise that follows fails.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref eventsIid, out this.m_ConnectionPoint);
            // Creating the list here pairs it with the new connection point, matching remove,
            // which clears both together.
            this.m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// The seven events below share one pattern and differ only in which helper slot they fill
        /// and compare.
        /// </summary>
        public event _DWpRdsEvents_OnErrorEventHandler OnError
        {
            add
            {
                // The lock is the provider itself and is held across the COM calls, so
                // subscriptions and removals for all events run one at a time.
                Monitor.Enter(this);

                try
                {
                    // True on the first add, and again after the last handler of any event was
                    // removed.
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    // A separate helper per subscription, rather than a shared one, is what lets
                    // remove detach one handler without touching the others.
                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    // Advise comes before the delegate is set. An event raised in between reaches
                    // a helper whose slot is still null and is ignored. Without the cookie saved
                    // here, remove could not detach this sink from the server.
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnErrorDelegate = value;
                    // Each add gets its own helper and its own Advise. Adding the same handler
                    // twice gives two helpers, so it runs twice per event until it is removed
                    // twice.
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    // Released in finally so a throwing lookup or Advise does not leave the
                    // provider locked. If Advise throws, no helper is stored.
                    Monitor.Exit(this);
                }
            }

            // Remove mirrors add: it walks every helper in the shared list but compares only the
            // OnError slot.
            remove
            {
                Monitor.Enter(this);

                try
                {
                    // Null when nothing was ever added or everything was removed, and removal is
                    // then a no-op.
                    if (this.m_aEventSinkHelpers != null)
                    {
                        // count is read before RemoveAt. The loop breaks right after removing, so
                        // the stale count is never used to index the shorter list.
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            // Delegate equality compares target and method, so a newly built
                            // delegate for the same instance method still matches. A null value,
                            // or a handler never added, matches no helper and nothing changes.
                            // Helpers made for other events have this slot null and are skipped.
                            if ((helper.m_OnErrorDelegate != null) && helper.m_OnErrorDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                // The cookie stored at Advise tells the native object which sink
                                // to stop calling.
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                // count is the size before removal and covers helpers of all seven
                                // events. With one OnError and one OnStop handler, removing
                                // OnError sees 2 and keeps the connection point; removing OnStop
                                // then sees 1 and releases it.
                                if (count <= 1)
                                {
                                    // Releasing drops the runtime wrapper's reference to the
                                    // connection point. Nulling both fields makes the next add run
                                    // Init and call FindConnectionPoint again on the still-held
                                    // container.
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                // Only the first match is detached, so a handler added twice needs
                                // two removes.
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same as OnError, but stores and compares the helper's stop slot.
        /// </summary>
        public event _DWpRdsEvents_OnStopEventHandler OnStop
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnStopDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnStopDelegate != null) && helper.m_OnStopDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same pattern. The client connect slot receives the integer fd and BSTR address the
        /// native side sends.
        /// </summary>
        public event _DWpRdsEvents_OnClientConnectEventHandler OnClientConnect
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnClientConnectDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnClientConnectDelegate != null) && helper.m_OnClientConnectDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same pattern for the client disconnect slot.
        /// </summary>
        public event _DWpRdsEvents_OnClientDisconnectEventHandler OnClientDisconnect
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnClientDisconnectDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnClientDisconnectDelegate != null) && helper.m_OnClientDisconnectDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same pattern for the start slot.
        /// </summary>
        public event _DWpRdsEvents_OnStartEventHandler OnStart
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnStartDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnStartDelegate != null) && helper.m_OnStartDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same pattern for the listen slot.
        /// </summary>
        public event _DWpRdsEvents_OnListenEventHandler OnListen
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnListenDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnListenDelegate != null) && helper.m_OnListenDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Same pattern for the repeater slot, the last of the seven events that share the helper
        /// list.
        /// </summary>
        public event _DWpRdsEvents_OnConnectRepeaterEventHandler OnConnectRepeater
        {
            add
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_ConnectionPoint == null)
                    {
                        this.Init();
                    }

                    _DWpRdsEvents_SinkHelper helper = new _DWpRdsEvents_SinkHelper();
                    this.m_ConnectionPoint.Advise(helper, out helper.m_dwCookie);
                    helper.m_OnConnectRepeaterDelegate = value;
                    this.m_aEventSinkHelpers.Add(helper);
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }

            remove
            {
                Monitor.Enter(this);

                try
                {
                    if (this.m_aEventSinkHelpers != null)
                    {
                        int count = this.m_aEventSinkHelpers.Count;
                        for (int i = 0; i < count; i++)
                        {
                            _DWpRdsEvents_SinkHelper helper = (_DWpRdsEvents_SinkHelper) this.m_aEventSinkHelpers[i];
                            if ((helper.m_OnConnectRepeaterDelegate != null) && helper.m_OnConnectRepeaterDelegate.Equals(value))
                            {
                                this.m_aEventSinkHelpers.RemoveAt(i);
                                this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);

                                if (count <= 1)
                                {
                                    Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                    this.m_ConnectionPoint = null;
                                    this.m_aEventSinkHelpers = null;
                                }
                                break;
                            }
                        }
                    }
                }
                finally
                {
                    Monitor.Exit(this);
                }
            }
        }

        /// <summary>
        /// Throws InvalidCastException here if the object does not implement
        /// IConnectionPointContainer. A null argument passes the cast but makes the first add fail
        /// when Init calls through it. Nothing is looked up until that first add.
        /// </summary>
        public _DWpRdsEvents_EventProvider(object connectionPointContainer)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer) connectionPointContainer;
        }

        /// <summary>
        /// GC.SuppressFinalize after Cleanup stops any finalizer from running for this instance
        /// once it has been disposed.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
