namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Sink handed to the browser's connection point. One instance is created per subscription and
    /// carries exactly one non-null delegate. ClassInterfaceType.None stops COM from generating a
    /// class interface, so callers see only the implemented __FenneVoBrowser interface.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __FenneVoBrowser_SinkHelper : __FenneVoBrowser
    {
        // Methods
        public void OnExecute(SHDocVw.OLECMDID commandGroup, SHDocVw.OLECMDEXECOPT command)
        {
            // Every advised helper receives every event from the connection point. Helpers
            // subscribed to other events hold null here and must ignore the call.
            if(m_OnExecuteDelegate != null)
            {
                m_OnExecuteDelegate(commandGroup, command);
            }
            return;
        }

        /// <summary>
        /// The handler may set pIsBusy, and the value travels back to the COM caller. With no
        /// handler, the caller's value is returned as it came in.
        /// </summary>
        public void OnIsBusyRequest(ref bool pIsBusy)
        {
            if(m_OnIsBusyRequestDelegate != null)
            {
                m_OnIsBusyRequestDelegate(ref pIsBusy);
            }
            return;
        }

        public void OnWriteIn(string str)
        {
            if(m_OnWriteInDelegate != null)
            {
                m_OnWriteInDelegate(str);
            }
            return;
        }

        public void OnCloseDocument()
        {
            if(m_OnCloseDocumentDelegate != null)
            {
                m_OnCloseDocumentDelegate();
            }
            return;
        }

        public void OnHome()
        {
            if(m_OnHomeDelegate != null)
            {
                m_OnHomeDelegate();
            }
            return;
        }

        public void OnForward()
        {
            if(m_OnForwardDelegate != null)
            {
                m_OnForwardDelegate();
            }
            return;
        }

        public void OnBack()
        {
            if(m_OnBackDelegate != null)
            {
                m_OnBackDelegate();
            }
            return;
        }

        public void OnRefresh()
        {
            if(m_OnRefreshDelegate != null)
            {
                m_OnRefreshDelegate();
            }
            return;
        }

        public void OnClose()
        {
            if(m_OnCloseDelegate != null)
            {
                m_OnCloseDelegate();
            }
            return;
        }

        public void OnStop()
        {
            if(m_OnStopDelegate != null)
            {
                m_OnStopDelegate();
            }
            return;
        }

        public void OnNavigate(string url)
        {
            if(m_OnNavigateDelegate != null)
            {
                m_OnNavigateDelegate(url);
            }
            return;
        }


        /// <summary>
        /// The cookie stays 0 until the provider stores the value returned by Advise.
        /// </summary>
        internal __FenneVoBrowser_SinkHelper()
        {
            m_dwCookie = 0;
            m_OnExecuteDelegate = null;
            m_OnIsBusyRequestDelegate = null;
            m_OnWriteInDelegate = null;
            m_OnCloseDocumentDelegate = null;
            m_OnHomeDelegate = null;
            m_OnForwardDelegate = null;
            m_OnBackDelegate = null;
            m_OnRefreshDelegate = null;
            m_OnCloseDelegate = null;
            m_OnStopDelegate = null;
            m_OnNavigateDelegate = null;
        }


        // Fields
        public __FenneVoBrowser_OnExecuteEventHandler m_OnExecuteDelegate;
        public __FenneVoBrowser_OnIsBusyRequestEventHandler m_OnIsBusyRequestDelegate;
        public __FenneVoBrowser_OnWriteInEventHandler m_OnWriteInDelegate;
        public __FenneVoBrowser_OnCloseDocumentEventHandler m_OnCloseDocumentDelegate;
        public __FenneVoBrowser_OnHomeEventHandler m_OnHomeDelegate;
        public __FenneVoBrowser_OnForwardEventHandler m_OnForwardDelegate;
        public __FenneVoBrowser_OnBackEventHandler m_OnBackDelegate;
        public __FenneVoBrowser_OnRefreshEventHandler m_OnRefreshDelegate;
        public __FenneVoBrowser_OnCloseEventHandler m_OnCloseDelegate;
        public __FenneVoBrowser_OnStopEventHandler m_OnStopDelegate;
        public __FenneVoBrowser_OnNavigateEventHandler m_OnNavigateDelegate;
        /// <summary>
        /// Cookie from Advise, kept per helper so remove can pass it to Unadvise and disconnect
        /// this helper alone. The fields are public so the provider can assign them after
        /// construction.
        /// </summary>
        public int m_dwCookie;
    }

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
                        Init();
                    }
                    __FenneVoBrowser_SinkHelper sinkHelper = new __FenneVoBrowser_SinkHelper();
                    Int32 dwCookie = 0;
                    // Advise runs before the delegate is stored, so an event arriving in between
                    // finds a null delegate and is dropped. If Advise throws, the helper is never
                    // added to the list.
                    m_ConnectionPoint.Advise(sinkHelper, out dwCookie);
                    sinkHelper.m_dwCookie = dwCookie;
                    sinkHelper.m_OnExecuteDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
                return;
            }
            remove
            {
                lock (this)
                {
                    // count is read before RemoveAt, so count <= 1 below means the list has just
                    // become empty.
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
                    {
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
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // Last subscription gone: release the connection point and drop the
                            // list, so the next add of any event runs Init again.
                            if(count <= 1)
                            {
                                Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            // Stop after one match, since count no longer reflects the list after
                            // RemoveAt and one remove undoes one add.
                            break;
                        }
                    }
                }
                return;
            }
        }

        /// <summary>
        /// Same per-subscription scheme as OnExecute. The handler gets pIsBusy by reference and may
        /// change it.
        /// </summary>
        public event __FenneVoBrowser_OnIsBusyRequestEventHandler OnIsBusyRequest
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
                    sinkHelper.m_OnIsBusyRequestDelegate = value;
                    m_aEventSinkHelpers.Add(sinkHelper);
                }
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnIsBusyRequestDelegate != null) && helper.m_OnIsBusyRequestDelegate.Equals(value))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnCloseDocumentDelegate != null) && helper.m_OnCloseDocumentDelegate.Equals(value))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
                    {
                        __FenneVoBrowser_SinkHelper helper = (__FenneVoBrowser_SinkHelper)m_aEventSinkHelpers[i];
                        if((helper.m_OnHomeDelegate != null) && helper.m_OnHomeDelegate.Equals(value))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                return;
            }
        }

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
                return;
            }
            remove
            {
                lock (this)
                {
                    Int32 count = m_aEventSinkHelpers == null ? 0 : m_aEventSinkHelpers.Count;
                    for(Int32 i = 0; i < count; i = (i + 1))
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
                            break;
                        }
                    }
                }
                return;
            }
        }


        /// <summary>
        /// Looks up the connection point for the event interface named by the GUID and starts an
        /// empty sink list. It is reached only from an add accessor, inside the lock, whenever no
        /// connection point is held.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint ret = null;
            Guid g = new Guid(new byte[] {147,47,24,60,71,19,110,65,185,157,157,77,12,160,179,62});
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out ret);
            m_ConnectionPoint = (System.Runtime.InteropServices.UCOMIConnectionPoint)(ret);
            m_aEventSinkHelpers = new System.Collections.ArrayList();
            return;
        }

        /// <summary>
        /// The cast throws InvalidCastException here if container does not implement
        /// UCOMIConnectionPointContainer, so a wrong object fails at construction rather than at
        /// the first subscription.
        /// </summary>
        public __FenneVoBrowser_EventProvider(Object container)
        {
            m_ConnectionPointContainer = (UCOMIConnectionPointContainer)container;
        }
        /// <summary>
        /// GC.SuppressFinalize stops the runtime from finalizing this object once Cleanup has run
        /// explicitly.
        /// </summary>
        public void Dispose()
        {
            Cleanup();
            GC.SuppressFinalize(this);
        }

        // Fields
        private System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        private System.Collections.ArrayList m_aEventSinkHelpers;
        private System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
     }
}
