/*
 * Unadvises and releases each event provider's connection point. A shared static helper does the
 * work, and each of the three providers calls it from its finalizer through a private Cleanup that
 * supplies how to read its own sink helper's cookie.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.InteropServices;
    using System.Threading;

    // The finalizer and cleanup of the three event providers: every advised sink is unadvised and
    // the connection point is released, under the same lock as the add and remove methods.
    internal static class EventProviderCleanup
    {
        /// <summary>
        /// The point and list are passed by ref, so nulling them here clears the provider's own
        /// fields. The cookie function maps each list entry to the cookie it was advised with.
        /// </summary>
        internal static void Unadvise(object provider, ref UCOMIConnectionPoint point, ref ArrayList helpers, Func<object, int> cookie)
        {
            Monitor.Enter(provider);
            try
            {
                // A null point means cleanup already ran, so repeat calls do nothing.
                if (point == null) return;
                foreach (object helper in helpers)
                    point.Unadvise(cookie(helper));
                // Reached only after every cookie is unadvised; if an Unadvise throws, the catch
                // swallows it and both fields keep their values.
                Marshal.ReleaseComObject(point);
                point = null;
                helpers = null;
            }
            catch (Exception)
            {
            }
            finally
            {
                // Exit sits in finally so the lock is released after the early return or an
                // exception.
                Monitor.Exit(provider);
            }
        }
    }

    internal sealed partial class __FenneVoControl_EventProvider
    {
        ~__FenneVoControl_EventProvider()
        {
            Cleanup();
        }

        private void Cleanup()
        {
            // Casts each entry to this provider's sink helper type to read its cookie.
            EventProviderCleanup.Unadvise(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, helper => ((__FenneVoControl_SinkHelper)helper).m_dwCookie);
        }
    }

    internal sealed partial class __FenneVoBrowser_EventProvider
    {
        ~__FenneVoBrowser_EventProvider()
        {
            Cleanup();
        }

        private void Cleanup()
        {
            EventProviderCleanup.Unadvise(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, helper => ((__FenneVoBrowser_SinkHelper)helper).m_dwCookie);
        }
    }

    internal sealed partial class __SODocuments_EventProvider
    {
        ~__SODocuments_EventProvider()
        {
            Cleanup();
        }

        private void Cleanup()
        {
            EventProviderCleanup.Unadvise(this, ref m_ConnectionPoint, ref m_aEventSinkHelpers, helper => ((__SODocuments_SinkHelper)helper).m_dwCookie);
        }
    }
}
