/*
 * Connects managed handlers for the three __SODocuments events to the COM object's connection
 * point. The constructor keeps the object as a connection-point container, and the first add finds
 * the connection point lazily. Each add then creates its own __SODocuments_SinkHelper, advises it
 * and keeps it in a list. Each remove finds the first helper holding an equal delegate and
 * unadvises it by cookie; when the last helper goes, it releases the connection point so that a
 * later add starts over. All adds and removes lock on the provider instance.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Threading;

    internal sealed partial class __SODocuments_EventProvider : __SODocuments_Event, IDisposable
    {
        /// <summary>
        /// Set once by the constructor; Init asks it for the connection point.
        /// </summary>
        private UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds one helper for each successful add; it is null before the first add and again
        /// after the last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// Null until the first add and again after the last remove; the add methods test that null
        /// to decide whether to call Init.
        /// </summary>
        private UCOMIConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Finds the connection point for the fixed GUID and starts an empty helper list; it runs
        /// only inside an add, under the lock, while the point is null.
        /// </summary>
        private void Init()
        {
            UCOMIConnectionPoint point;
            Guid gUID = new Guid(new byte[] { 0x87, 0xd0, 0x21, 0xd1, 240, 0x9f, 0x9e, 0x41, 0x89, 0xb0, 0x19, 0xe5, 0xd0, 240, 0xe4, 0x9f });
            // If the container has no such point, the call throws, which leaves m_ConnectionPoint
            // null so that the next add tries again.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref gUID, out point);
            this.m_ConnectionPoint = (UCOMIConnectionPoint) point;
            this.m_aEventSinkHelpers = new ArrayList();
        }

        public void add_BeforeClear(__SODocuments_BeforeClearEventHandler value)
        {
            // Locking on this instance serialises every add and remove against one another.
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                // Every add gets its own helper and connection, so adding the same handler twice
                // makes two connections that each raise it.
                __SODocuments_SinkHelper helper = new __SODocuments_SinkHelper();
                int cookie = 0;
                // If Advise throws, the helper is never listed, and finally still releases the
                // lock.
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // The delegate is set after Advise, so an event that arrives in between finds it
                // null and the helper's null check drops it; combining with the null field simply
                // yields value.
                helper.m_BeforeClearDelegate = (__SODocuments_BeforeClearEventHandler) Delegate.Combine(helper.m_BeforeClearDelegate, value);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps as add_BeforeClear, with the handler stored in the helper's
        /// OnDocumentActivated field.
        /// </summary>
        public void add_OnDocumentActivated(__SODocuments_OnDocumentActivatedEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __SODocuments_SinkHelper helper = new __SODocuments_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnDocumentActivatedDelegate = (__SODocuments_OnDocumentActivatedEventHandler) Delegate.Combine(helper.m_OnDocumentActivatedDelegate, value);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same steps again, with the handler stored in the OnRegisterDocumentComplete field.
        /// </summary>
        public void add_OnRegisterDocumentComplete(__SODocuments_OnRegisterDocumentCompleteEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                if (this.m_ConnectionPoint == null)
                {
                    this.Init();
                }
                __SODocuments_SinkHelper helper = new __SODocuments_SinkHelper();
                int cookie = 0;
                this.m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_OnRegisterDocumentCompleteDelegate = (__SODocuments_OnRegisterDocumentCompleteEventHandler) Delegate.Combine(helper.m_OnRegisterDocumentCompleteDelegate, value);
                this.m_aEventSinkHelpers.Add(helper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes only the first helper whose BeforeClear delegate equals value; for example, with
        /// two helpers both holding handler A, removing A unadvises just the first. Helpers for
        /// other events have null here and are skipped.
        /// </summary>
        public void remove_BeforeClear(__SODocuments_BeforeClearEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                // A null list means no add has happened or every helper was removed, so count is 0
                // and the method does nothing.
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __SODocuments_SinkHelper helper = (__SODocuments_SinkHelper) this.m_aEventSinkHelpers[i];
                    if ((helper.m_BeforeClearDelegate != null) && helper.m_BeforeClearDelegate.Equals(value))
                    {
                        // count was read before this RemoveAt, so count == 1 means the list is now
                        // empty.
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        if (count == 1)
                        {
                            // Releasing and nulling the point and the list makes the next add call
                            // Init again.
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        // Returning inside the loop avoids reading indexes shifted by RemoveAt,
                        // and finally still exits the lock.
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same search as remove_BeforeClear, over OnDocumentActivated delegates.
        /// </summary>
        public void remove_OnDocumentActivated(__SODocuments_OnDocumentActivatedEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __SODocuments_SinkHelper helper = (__SODocuments_SinkHelper) this.m_aEventSinkHelpers[i];
                    if ((helper.m_OnDocumentActivatedDelegate != null) && helper.m_OnDocumentActivatedDelegate.Equals(value))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Same search again, over OnRegisterDocumentComplete delegates.
        /// </summary>
        public void remove_OnRegisterDocumentComplete(__SODocuments_OnRegisterDocumentCompleteEventHandler value)
        {
            Monitor.Enter(this);
            try
            {
                int count = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
                for (int i = 0; i < count; i++)
                {
                    __SODocuments_SinkHelper helper = (__SODocuments_SinkHelper) this.m_aEventSinkHelpers[i];
                    if ((helper.m_OnRegisterDocumentCompleteDelegate != null) && helper.m_OnRegisterDocumentCompleteDelegate.Equals(value))
                    {
                        this.m_aEventSinkHelpers.RemoveAt(i);
                        this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                        if (count == 1)
                        {
                            Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                        }
                        return;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// The cast throws InvalidCastException if container is not a connection-point container;
        /// nothing is connected until the first add.
        /// </summary>
        public __SODocuments_EventProvider(object container)
        {
            this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer) container;
        }

        /// <summary>
        /// Calls Cleanup, then tells the garbage collector not to run a finalizer for this
        /// instance.
        /// </summary>
        public void Dispose()
        {
            this.Cleanup();
            GC.SuppressFinalize(this);
        }
    }
}
