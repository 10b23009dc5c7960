/*
 * Forwards each browser callback to whatever delegate has been stored in the matching public
 * field. Every On* method reads its field and skips the call when it is null. Otherwise it invokes
 * the delegate synchronously, so an exception thrown by a handler reaches whoever called that
 * method. Code in the same assembly creates an instance through the internal constructor, assigns
 * the delegate fields directly and may store a value in m_dwCookie.
 */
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
            if(m_OnExecuteDelegate != null)
            {
                m_OnExecuteDelegate(commandGroup, command);
            }
        }

        /// <summary>
        /// pIsBusy is passed by ref, so a value the handler writes flows back to the caller. With
        /// no handler attached, it returns unchanged.
        /// </summary>
        public void OnIsBusyRequest(ref bool pIsBusy)
        {
            if(m_OnIsBusyRequestDelegate != null)
            {
                m_OnIsBusyRequestDelegate(ref pIsBusy);
            }
        }

        /// <summary>
        /// str goes to the handler unchanged, null included.
        /// </summary>
        public void OnWriteIn(string str)
        {
            if(m_OnWriteInDelegate != null)
            {
                m_OnWriteInDelegate(str);
            }
        }

        public void OnCloseDocument()
        {
            if(m_OnCloseDocumentDelegate != null)
            {
                m_OnCloseDocumentDelegate();
            }
        }

        public void OnHome()
        {
            if(m_OnHomeDelegate != null)
            {
                m_OnHomeDelegate();
            }
        }

        public void OnForward()
        {
            if(m_OnForwardDelegate != null)
            {
                m_OnForwardDelegate();
            }
        }

        public void OnBack()
        {
            if(m_OnBackDelegate != null)
            {
                m_OnBackDelegate();
            }
        }

        public void OnRefresh()
        {
            if(m_OnRefreshDelegate != null)
            {
                m_OnRefreshDelegate();
            }
        }

        public void OnClose()
        {
            if(m_OnCloseDelegate != null)
            {
                m_OnCloseDelegate();
            }
        }

        public void OnStop()
        {
            if(m_OnStopDelegate != null)
            {
                m_OnStopDelegate();
            }
        }

        public void OnNavigate(string url)
        {
            if(m_OnNavigateDelegate != null)
            {
                m_OnNavigateDelegate(url);
            }
        }


        /// <summary>
        /// The constructor is internal, so only code in this assembly can create a sink. The
        /// explicit null and zero assignments match the defaults the fields would get anyway.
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
        /// Starts at 0 and is never changed by this class. Because it is public, the creating code
        /// is the one that fills it.
        /// </summary>
        public int m_dwCookie;
    }
}
