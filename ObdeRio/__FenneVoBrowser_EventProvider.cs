/*
 * Exposes a COM object's outgoing events as .NET events by advising sink helpers on one of its
 * connection points. The constructor keeps the container object. The first add of any event calls
 * Init, which finds the connection point and starts the shared helper list. Each add advises a new
 * helper that holds one delegate and its cookie. Each remove unadvises the first helper whose
 * field for that event equals the handler, and releases the connection point once the list becomes
 * empty. All events share the one list and the one connection point under a lock on the provider,
 * and Dispose calls Cleanup before suppressing finalization.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;

    internal sealed partial class __FenneVoBrowser_EventProvider : __FenneVoBrowser_Event, System.IDisposable
    {
        // Methods
        public event __FenneVoBrowser_OnExecuteEventHandler OnExecute
        {
            // Each add creates its own helper and its own connection. Subscribing the same
            // delegate twice yields two helpers and two deliveries per event, and each remove
            // undoes one of them.
            add
            {
                // Locking the provider serializes add and remove over the shared list and
                // connection point.
                lock (this)
                {
                    // The connection point and list are null before the first add and again after
                    // the last remove, so Init reattaches on demand.
                    if(m_ConnectionPoint == null)
                    {
                        // Init replaces the list as well as the connection point. It runs only
                        // while the connection point is null, and the two fields are set and
                        // cleared together, so no live helpers are dropped here.
                        Init();
                    }
                    // A fresh helper per subscription gives each handler its own cookie, so it can
                    // be unadvised alone without disturbing any other subscriber.
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    // The zero is only an initial value; Advise writes the real cookie through the
                    // out parameter.
                    Int32 dwCookie = 0;
                    // Advise runs before the delegate is stored, so an event arriving in between
                    // finds a null delegate and is dropped. If Advise throws, the helper is never
                    // added to the list.
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    // This cookie is what remove later passes to Unadvise to end exactly this one
                    // advise.
                    sinkHelper.m_dwCookie = dwCookie;
                    // Only this event's field is assigned on the helper, and a remove for another
                    // event compares that other event's field instead.
                    sinkHelper.m_OnExecuteDelegate = value;
                    // The list is the only record of live subscriptions: remove searches it, and
                    // its size decides when the connection point is released.
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            // Example with helpers from two events in the shared list, [OnHome, OnExecute]:
            // removing the OnExecute handler reads count 2, skips index 0 because its OnExecute
            // field does not match, removes index 1, and keeps the connection point since 2 > 1. A
            // later OnHome remove reads count 1 and releases it.
            remove
            {
                // Add takes the same lock, so a remove never sees a helper that is advised but not
                // yet in the list.
                lock (this)
                {
                    // count is read before RemoveAt, so count <= 1 below means the list has just
                    // become empty.
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    // When the list is null, count is 0 and the loop body never runs, so a remove
                    // while nothing is subscribed changes nothing.
                    for(Int32 i = 0; i < count; i++)
                    {
                        // The cast holds because the add accessors are the only code here that
                        // puts entries in the list, and each one adds a sink helper.
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        // Delegate equality compares target and method, so a new delegate built
                        // from the same instance and method still matches. Only the first matching
                        // helper is removed. A handler that was never added leaves everything as
                        // it was.
                        if((helper.m_OnExecuteDelegate != null) && helper.m_OnExecuteDelegate.Equals(value))
                        {
                            // The helper leaves the list before Unadvise is called with its
                            // cookie.
                            m_aEventSinkHelpers.RemoveAt(i);
                            // If Unadvise throws, the helper is already out of the list and the
                            // release step below does not run for this call.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Last subscription gone: release the connection point and drop the
                            // list, so the next add of any event runs Init again.
                            if(count <= 1)
                            {
                                // ReleaseComObject lets go of the wrapper's reference to the
                                // connection point. The container reference is kept, so a later
                                // Init can look the connection point up again.
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                // Both fields are cleared together, which keeps the rule that the
                                // list exists exactly when a connection point is held.
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Stop after one match, since count no longer reflects the list after
                            // RemoveAt and one remove undoes one add.
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same per-subscription scheme as OnExecute. The handler gets pIsBusy by reference and may
        /// change it.
        /// </summary>
        public event __FenneVoBrowser_OnIsBusyRequestEventHandler OnIsBusyRequest
        {
            // Repeats the OnExecute add: Init if detached, a fresh helper, Advise, then the cookie
            // and the delegate are stored in the helper's OnIsBusyRequest field before the helper
            // joins the shared list.
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnIsBusyRequestDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    // The count covers the helpers of every event, not just OnIsBusyRequest ones,
                    // because the list is shared.
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnIsBusyRequestDelegate != null) && helper.m_OnIsBusyRequestDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Example: one OnIsBusyRequest helper and one OnStop helper are
                            // listed. Removing the busy handler reads count 2, so the connection
                            // point stays for the OnStop subscriber.
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same add and remove scheme as OnExecute, keyed on the helper's OnWriteIn field.
        /// Subscribing here while any other event has subscribers reuses the held connection point
        /// without calling Init.
        /// </summary>
        public event __FenneVoBrowser_OnWriteInEventHandler OnWriteIn
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnWriteInDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        // Only the OnWriteIn field is compared, so this check matches a helper
                        // only through its OnWriteIn delegate, even when the same handler is also
                        // subscribed to another event.
                        if((helper.m_OnWriteInDelegate != null) && helper.m_OnWriteInDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Follows the OnExecute pattern with the helper's OnCloseDocument field. Adding the same
        /// handler twice gives two helpers, two cookies and two calls per event.
        /// </summary>
        public event __FenneVoBrowser_OnCloseDocumentEventHandler OnCloseDocument
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnCloseDocumentDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnCloseDocumentDelegate != null) && helper.m_OnCloseDocumentDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            // Each helper has its own cookie, so unadvising this one leaves other
                            // subscribers connected, including a second copy of the same handler.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the helper's OnHome field for both storing and matching
        /// the handler.
        /// </summary>
        public event __FenneVoBrowser_OnHomeEventHandler OnHome
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnHomeDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnHomeDelegate != null) && helper.m_OnHomeDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // count was read before RemoveAt. When OnHome held the only
                            // subscription of any event, it is 1 here and the connection point is
                            // released.
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnForward field. If Advise throws, the new helper is
        /// never listed and the list stays as it was.
        /// </summary>
        public event __FenneVoBrowser_OnForwardEventHandler OnForward
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnForwardDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnForwardDelegate != null) && helper.m_OnForwardDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnBack field. Removing a handler that was never
        /// added finds no match and leaves the connection point held for the other subscribers.
        /// </summary>
        public event __FenneVoBrowser_OnBackEventHandler OnBack
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnBackDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnBackDelegate != null) && helper.m_OnBackDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnRefresh field. The first match in list order is
        /// removed; because add appends, with duplicates this is the earliest remaining
        /// subscription.
        /// </summary>
        public event __FenneVoBrowser_OnRefreshEventHandler OnRefresh
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnRefreshDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnRefreshDelegate != null) && helper.m_OnRefreshDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnClose field. That field is separate from the one
        /// OnCloseDocument uses, so the two events keep independent subscriptions.
        /// </summary>
        public event __FenneVoBrowser_OnCloseEventHandler OnClose
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnCloseDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnCloseDelegate != null) && helper.m_OnCloseDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnStop field. The lock is the one every accessor
        /// takes, so adds and removes across all events run one at a time.
        /// </summary>
        public event __FenneVoBrowser_OnStopEventHandler OnStop
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnStopDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnStopDelegate != null) && helper.m_OnStopDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same scheme as OnExecute, using the OnNavigate field. After the last remove of any
        /// event, the next add here calls Init and looks the connection point up again from the
        /// container.
        /// </summary>
        public event __FenneVoBrowser_OnNavigateEventHandler OnNavigate
        {
            add
            {
                lock (this)
                {
                    if(m_ConnectionPoint == null)
                    {
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnNavigateDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i++)
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnNavigateDelegate != null) && helper.m_OnNavigateDelegate.Equals(value))
                        {
                            m_aEventSinkHelpers.RemoveAt(i);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Breaking also keeps the loop from indexing m_aEventSinkHelpers after
                            // the block above may have set it to null.
                            break;
                        }
                    }
                }
            }
        }


        /// <summary>
        /// Looks up the connection point for the event interface named by the GUID and starts an
        /// empty sink list. It is reached only from an add accessor, inside the lock, whenever no
        /// connection point is held.
        /// </summary>
        private void Init()
        {
            // ret is copied into the field only after FindConnectionPoint returns. If the lookup
            // throws, the provider stays detached with no list, and the next add calls Init again.
            UCOMIConnectionPoint ret = null;
            // These sixteen bytes form the GUID of the event interface whose connection point is
            // requested. The same value is built on every call.
            Guid g = new Guid(new byte[] {147,47,24,60,71,19,110,65,185,157,157,77,12,160,179,62});
            // FindConnectionPoint takes the GUID by reference, which is why it is held in a local
            // variable.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out ret);
            m_ConnectionPoint = ret;
            // Each attach starts a new empty list. Every helper in the previous list was removed
            // before its connection point was released.
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

        /// <summary>
        /// The cast throws InvalidCastException here if container does not implement
        /// UCOMIConnectionPointContainer, so a wrong object fails at construction rather than at
        /// the first subscription.
        /// </summary>
        public __FenneVoBrowser_EventProvider(Object container)
        {
            // No COM call is made here; the container is first used when an add accessor calls
            // Init.
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
        }
        /// <summary>
        /// GC.SuppressFinalize stops the runtime from finalizing this object once Cleanup has run
        /// explicitly.
        /// </summary>
        public void Dispose()
        {
            // Cleanup runs first, and SuppressFinalize is reached only if Cleanup returns without
            // throwing.
            Cleanup();
            GC.SuppressFinalize(this);
        }

        // Fields
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One list holds the helpers of every event in subscription order, and it is null whenever
        /// m_ConnectionPoint is null.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Held only while at least one subscription exists; add accessors test it for null to
        /// decide whether to call Init.
        /// </summary>
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
    }
}
