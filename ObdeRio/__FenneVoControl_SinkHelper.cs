/*
 * Receives event callbacks through the __FenneVoControl interface and passes each one on to a
 * delegate that outside code has stored in a public field. There is one delegate field per
 * callback method, and each method reads only its own field. Handlers for different callbacks are
 * therefore independent, and a callback whose field is unset is dropped without effect. Callbacks
 * with a ref bool cancel pass the caller's variable straight through to the handler, so the
 * handler's choice reaches the caller. Apart from these fields, the only state is an integer that
 * the constructor sets to zero. The caller alone decides the order in which callbacks arrive.
 */
using System.Runtime.InteropServices;

namespace ObdeRio
{
    /// <summary>
    /// COM event sink: each method is called by the event source and forwards to the matching
    /// public delegate field. ClassInterfaceType.None exposes no generated class interface, so
    /// callers reach it only through the __FenneVoControl interface it implements.
    /// </summary>
    [ClassInterface(ClassInterfaceType.None)]
    public sealed class __FenneVoControl_SinkHelper : __FenneVoControl
    {
        /// <summary>
        /// Handler slots, one per callback method below. They are plain public fields, not events.
        /// Assigning with = replaces any handler already stored, while += combines handlers into a
        /// multicast delegate, and the callback invokes them in the order they were added.
        /// </summary>
        public __FenneVoControl_OnDocumentStopEventHandler m_OnDocumentStopDelegate;
        public __FenneVoControl_OnDocumentselectstartEventHandler m_OnDocumentselectstartDelegate;
        public __FenneVoControl_OnDocumentselectionchangeEventHandler m_OnDocumentselectionchangeDelegate;
        public __FenneVoControl_OnDocumentrowsinsertedEventHandler m_OnDocumentrowsinsertedDelegate;
        public __FenneVoControl_OnDocumentRowsDeleteEventHandler m_OnDocumentRowsDeleteDelegate;
        public __FenneVoControl_OnDocumentRowExitEventHandler m_OnDocumentRowExitDelegate;
        public __FenneVoControl_OnDocumentRowEnterEventHandler m_OnDocumentRowEnterDelegate;
        public __FenneVoControl_OnDocumentReadyStateChangeEventHandler m_OnDocumentReadyStateChangeDelegate;
        public __FenneVoControl_OnDocumentPropertyChangeEventHandler m_OnDocumentPropertyChangeDelegate;
        public __FenneVoControl_OnDocumentMouseWheelEventHandler m_OnDocumentMouseWheelDelegate;
        public __FenneVoControl_OnDocumentMouseUpEventHandler m_OnDocumentMouseUpDelegate;
        public __FenneVoControl_OnDocumentMouseOverEventHandler m_OnDocumentMouseOverDelegate;
        public __FenneVoControl_OnDocumentMouseOutEventHandler m_OnDocumentMouseOutDelegate;
        public __FenneVoControl_OnDocumentKeyUpEventHandler m_OnDocumentKeyUpDelegate;
        public __FenneVoControl_OnDocumentKeyDownEventHandler m_OnDocumentKeyDownDelegate;
        public __FenneVoControl_OnDocumentHelpEventHandler m_OnDocumentHelpDelegate;
        public __FenneVoControl_OnDocumentFocusoutEventHandler m_OnDocumentFocusoutDelegate;
        public __FenneVoControl_OnDocumentFocusInEventHandler m_OnDocumentFocusInDelegate;
        public __FenneVoControl_OnDocumentErrorUpdateEventHandler m_OnDocumentErrorUpdateDelegate;
        public __FenneVoControl_OnDocumentDragStartEventHandler m_OnDocumentDragStartDelegate;
        public __FenneVoControl_OnDocumentDeactivateEventHandler m_OnDocumentDeactivateDelegate;
        public __FenneVoControl_OnDocumentDoubleClickEventHandler m_OnDocumentDoubleClickDelegate;
        public __FenneVoControl_OnDocumentDatasetCompleteEventHandler m_OnDocumentDatasetCompleteDelegate;
        public __FenneVoControl_OnDocumentDatasetChangedEventHandler m_OnDocumentDatasetChangedDelegate;
        public __FenneVoControl_OnDocumentDataAvailableEventHandler m_OnDocumentDataAvailableDelegate;
        public __FenneVoControl_OnDocumentCellChangeEventHandler m_OnDocumentCellChangeDelegate;
        public __FenneVoControl_OnDocumentBeforeUpdateEventHandler m_OnDocumentBeforeUpdateDelegate;
        public __FenneVoControl_OnDocumentBeforeEditfocusEventHandler m_OnDocumentBeforeEditfocusDelegate;
        public __FenneVoControl_OnDocumentBeforeDeactivateEventHandler m_OnDocumentBeforeDeactivateDelegate;
        public __FenneVoControl_OnDocumentBeforeActivateEventHandler m_OnDocumentBeforeActivateDelegate;
        public __FenneVoControl_OnDocumentAfterUpdateEventHandler m_OnDocumentAfterUpdateDelegate;
        public __FenneVoControl_OnDocumentMousemoveEventHandler m_OnDocumentMousemoveDelegate;
        public __FenneVoControl_OnDocumentActivateEventHandler m_OnDocumentActivateDelegate;
        public __FenneVoControl_OnDocumentControlSelectEventHandler m_OnDocumentControlSelectDelegate;
        public __FenneVoControl_OnDocumentMouseDownEventHandler m_OnDocumentMouseDownDelegate;
        public __FenneVoControl_OnDocumentKeyPressEventHandler m_OnDocumentKeyPressDelegate;
        public __FenneVoControl_OnDocumentContextMenuEventHandler m_OnDocumentContextMenuDelegate;
        public __FenneVoControl_OnDocumentClickEventHandler m_OnDocumentClickDelegate;
        /// <summary>
        /// The web-browser slots differ only in signature: some also take a url or status-text
        /// string, which the callback hands to the handler unchanged, null included.
        /// </summary>
        public __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler m_OnWebBrowserBeforeNavigateDelegate;
        public __FenneVoControl_OnWebBrowserDownloadCompleteEventHandler m_OnWebBrowserDownloadCompleteDelegate;
        public __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler m_OnWebBrowserDocumentCompleteDelegate;
        public __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler m_OnWebBrowserNavigateCompleteDelegate;
        public __FenneVoControl_OnNewWindowEventHandler m_OnNewWindowDelegate;
        public __FenneVoControl_OnWebBrowserGotFocusEventHandler m_OnWebBrowserGotFocusDelegate;
        public __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler m_OnWebBrowserStatusTextChangeDelegate;
        public __FenneVoControl_OnDocumentRegisterCompleteEventHandler m_OnDocumentRegisterCompleteDelegate;
        /// <summary>
        /// The constructor sets this to 0, and no method in this class reads or writes it
        /// afterwards. Its value is therefore whatever other code assigns through the public field.
        /// </summary>
        public int m_dwCookie;

        /// <summary>
        /// The constructor is internal, so only code in the same assembly can create a sink. A new
        /// sink has every handler field null, so each callback does nothing until a delegate is
        /// assigned to its slot.
        /// </summary>
        internal __FenneVoControl_SinkHelper()
        {
            // This is the value the int field would hold by default anyway, so the sink starts
            // with it at 0 in either case.
            m_dwCookie = 0;
        }

        /// <summary>
        /// Cancelable pattern shared by every method that takes ref bool cancel. The handler gets a
        /// reference to the caller's variable, so whatever the handler writes is what the caller
        /// reads after return. For example, the caller passes false, the handler sets true, and the
        /// caller sees true. With no handler, the value comes back exactly as passed.
        /// </summary>
        public void OnDocumentStop(ref bool cancel)
        {
            // The null test keeps an unset slot from throwing NullReferenceException. Without it,
            // every callback that nobody subscribed to would fail on invocation.
            if (m_OnDocumentStopDelegate != null)
                m_OnDocumentStopDelegate(ref cancel);
        }

        public void OnDocumentselectstart(ref bool cancel)
        {
            if (m_OnDocumentselectstartDelegate != null)
                m_OnDocumentselectstartDelegate(ref cancel);
        }

        /// <summary>
        /// Notification pattern for the parameterless methods: nothing flows back to the caller, so
        /// the handler's only effect is whatever it does itself.
        /// </summary>
        public void OnDocumentselectionchange()
        {
            if (m_OnDocumentselectionchangeDelegate != null)
                m_OnDocumentselectionchangeDelegate();
        }

        public void OnDocumentrowsinserted()
        {
            if (m_OnDocumentrowsinsertedDelegate != null)
                m_OnDocumentrowsinsertedDelegate();
        }

        /// <summary>
        /// Same notification pattern; the method adds no behaviour of its own beyond the null test.
        /// </summary>
        public void OnDocumentRowsDelete()
        {
            if (m_OnDocumentRowsDeleteDelegate != null)
                m_OnDocumentRowsDeleteDelegate();
        }

        /// <summary>
        /// When several handlers are combined in this slot, each receives the same reference in
        /// turn. A handler sees what the previous one wrote, and the last write decides. For
        /// example, if the first handler sets true and the second sets false, the caller reads
        /// false.
        /// </summary>
        public void OnDocumentRowExit(ref bool cancel)
        {
            if (m_OnDocumentRowExitDelegate != null)
                m_OnDocumentRowExitDelegate(ref cancel);
        }

        public void OnDocumentRowEnter()
        {
            if (m_OnDocumentRowEnterDelegate != null)
                m_OnDocumentRowEnterDelegate();
        }

        public void OnDocumentReadyStateChange()
        {
            if (m_OnDocumentReadyStateChangeDelegate != null)
                m_OnDocumentReadyStateChangeDelegate();
        }

        public void OnDocumentPropertyChange()
        {
            if (m_OnDocumentPropertyChangeDelegate != null)
                m_OnDocumentPropertyChangeDelegate();
        }

        /// <summary>
        /// Same cancel flow as the other cancelable callbacks. This method never writes cancel
        /// itself, so any change comes only from a handler.
        /// </summary>
        public void OnDocumentMouseWheel(ref bool cancel)
        {
            if (m_OnDocumentMouseWheelDelegate != null)
                m_OnDocumentMouseWheelDelegate(ref cancel);
        }

        public void OnDocumentMouseUp()
        {
            if (m_OnDocumentMouseUpDelegate != null)
                m_OnDocumentMouseUpDelegate();
        }

        public void OnDocumentMouseOver()
        {
            if (m_OnDocumentMouseOverDelegate != null)
                m_OnDocumentMouseOverDelegate();
        }

        public void OnDocumentMouseOut()
        {
            if (m_OnDocumentMouseOutDelegate != null)
                m_OnDocumentMouseOutDelegate();
        }

        public void OnDocumentKeyUp()
        {
            if (m_OnDocumentKeyUpDelegate != null)
                m_OnDocumentKeyUpDelegate();
        }

        public void OnDocumentKeyDown()
        {
            if (m_OnDocumentKeyDownDelegate != null)
                m_OnDocumentKeyDownDelegate();
        }

        /// <summary>
        /// The handler may leave cancel untouched, in which case the caller keeps the value it
        /// passed in.
        /// </summary>
        public void OnDocumentHelp(ref bool cancel)
        {
            if (m_OnDocumentHelpDelegate != null)
                m_OnDocumentHelpDelegate(ref cancel);
        }

        public void OnDocumentFocusout()
        {
            if (m_OnDocumentFocusoutDelegate != null)
                m_OnDocumentFocusoutDelegate();
        }

        public void OnDocumentFocusIn()
        {
            if (m_OnDocumentFocusInDelegate != null)
                m_OnDocumentFocusInDelegate();
        }

        public void OnDocumentErrorUpdate(ref bool cancel)
        {
            if (m_OnDocumentErrorUpdateDelegate != null)
                m_OnDocumentErrorUpdateDelegate(ref cancel);
        }

        public void OnDocumentDragStart(ref bool cancel)
        {
            if (m_OnDocumentDragStartDelegate != null)
                m_OnDocumentDragStartDelegate(ref cancel);
        }

        /// <summary>
        /// Plain notification, paired in naming with the cancelable OnDocumentBeforeDeactivate.
        /// Each uses its own slot, so setting one does not affect the other.
        /// </summary>
        public void OnDocumentDeactivate()
        {
            if (m_OnDocumentDeactivateDelegate != null)
                m_OnDocumentDeactivateDelegate();
        }

        public void OnDocumentDoubleClick(ref bool cancel)
        {
            if (m_OnDocumentDoubleClickDelegate != null)
                m_OnDocumentDoubleClickDelegate(ref cancel);
        }

        public void OnDocumentDatasetComplete()
        {
            if (m_OnDocumentDatasetCompleteDelegate != null)
                m_OnDocumentDatasetCompleteDelegate();
        }

        public void OnDocumentDatasetChanged()
        {
            if (m_OnDocumentDatasetChangedDelegate != null)
                m_OnDocumentDatasetChangedDelegate();
        }

        public void OnDocumentDataAvailable()
        {
            if (m_OnDocumentDataAvailableDelegate != null)
                m_OnDocumentDataAvailableDelegate();
        }

        public void OnDocumentCellChange()
        {
            if (m_OnDocumentCellChangeDelegate != null)
                m_OnDocumentCellChangeDelegate();
        }

        /// <summary>
        /// Cancel flows back from the handler here too. OnDocumentAfterUpdate below has no flag, so
        /// it can only report and cannot refuse.
        /// </summary>
        public void OnDocumentBeforeUpdate(ref bool cancel)
        {
            if (m_OnDocumentBeforeUpdateDelegate != null)
                m_OnDocumentBeforeUpdateDelegate(ref cancel);
        }

        public void OnDocumentBeforeEditfocus()
        {
            if (m_OnDocumentBeforeEditfocusDelegate != null)
                m_OnDocumentBeforeEditfocusDelegate();
        }

        /// <summary>
        /// The cancel value is passed straight through to the handler and back with no default
        /// applied by the sink.
        /// </summary>
        public void OnDocumentBeforeDeactivate(ref bool cancel)
        {
            if (m_OnDocumentBeforeDeactivateDelegate != null)
                m_OnDocumentBeforeDeactivateDelegate(ref cancel);
        }

        /// <summary>
        /// Same pattern as OnDocumentBeforeDeactivate, but it reads a separate field.
        /// </summary>
        public void OnDocumentBeforeActivate(ref bool cancel)
        {
            if (m_OnDocumentBeforeActivateDelegate != null)
                m_OnDocumentBeforeActivateDelegate(ref cancel);
        }

        public void OnDocumentAfterUpdate()
        {
            if (m_OnDocumentAfterUpdateDelegate != null)
                m_OnDocumentAfterUpdateDelegate();
        }

        /// <summary>
        /// Like every parameterless callback here, it returns immediately when its slot is null.
        /// </summary>
        public void OnDocumentMousemove()
        {
            if (m_OnDocumentMousemoveDelegate != null)
                m_OnDocumentMousemoveDelegate();
        }

        public void OnDocumentActivate()
        {
            if (m_OnDocumentActivateDelegate != null)
                m_OnDocumentActivateDelegate();
        }

        public void OnDocumentControlSelect(ref bool cancel)
        {
            if (m_OnDocumentControlSelectDelegate != null)
                m_OnDocumentControlSelectDelegate(ref cancel);
        }

        public void OnDocumentMouseDown()
        {
            if (m_OnDocumentMouseDownDelegate != null)
                m_OnDocumentMouseDownDelegate();
        }

        /// <summary>
        /// Cancel behaves as in the other cancelable callbacks: the value the last invoked handler
        /// writes is the value the caller reads.
        /// </summary>
        public void OnDocumentKeyPress(ref bool cancel)
        {
            if (m_OnDocumentKeyPressDelegate != null)
                m_OnDocumentKeyPressDelegate(ref cancel);
        }

        public void OnDocumentContextMenu(ref bool cancel)
        {
            if (m_OnDocumentContextMenuDelegate != null)
                m_OnDocumentContextMenuDelegate(ref cancel);
        }

        public void OnDocumentClick(ref bool cancel)
        {
            if (m_OnDocumentClickDelegate != null)
                m_OnDocumentClickDelegate(ref cancel);
        }

        /// <summary>
        /// The only method that passes both a string and a cancel flag. The url goes first,
        /// unchanged, and cancel is passed by reference, so a handler can inspect the url before
        /// deciding whether to set cancel.
        /// </summary>
        public void OnWebBrowserBeforeNavigate(string url, ref bool cancel)
        {
            if (m_OnWebBrowserBeforeNavigateDelegate != null)
                m_OnWebBrowserBeforeNavigateDelegate(url, ref cancel);
        }

        public void OnWebBrowserDownloadComplete()
        {
            if (m_OnWebBrowserDownloadCompleteDelegate != null)
                m_OnWebBrowserDownloadCompleteDelegate();
        }

        /// <summary>
        /// The url is passed by value, so the handler cannot change what the caller holds. Only the
        /// cancelable methods let a result flow back.
        /// </summary>
        public void OnWebBrowserDocumentComplete(string url)
        {
            if (m_OnWebBrowserDocumentCompleteDelegate != null)
                m_OnWebBrowserDocumentCompleteDelegate(url);
        }

        public void OnWebBrowserNavigateComplete(string url)
        {
            if (m_OnWebBrowserNavigateCompleteDelegate != null)
                m_OnWebBrowserNavigateCompleteDelegate(url);
        }

        /// <summary>
        /// Takes no arguments, so a handler receives nothing about the new window from this
        /// callback.
        /// </summary>
        public void OnNewWindow()
        {
            if (m_OnNewWindowDelegate != null)
                m_OnNewWindowDelegate();
        }

        public void OnWebBrowserGotFocus()
        {
            if (m_OnWebBrowserGotFocusDelegate != null)
                m_OnWebBrowserGotFocusDelegate();
        }

        /// <summary>
        /// The text is forwarded as received. No method in this class catches exceptions, so an
        /// exception thrown by a handler propagates out to whoever invoked the callback.
        /// </summary>
        public void OnWebBrowserStatusTextChange(string text)
        {
            if (m_OnWebBrowserStatusTextChangeDelegate != null)
                m_OnWebBrowserStatusTextChangeDelegate(text);
        }

        /// <summary>
        /// Like the others, it forwards to its own slot and does nothing when that slot is null.
        /// </summary>
        public void OnDocumentRegisterComplete()
        {
            if (m_OnDocumentRegisterCompleteDelegate != null)
                m_OnDocumentRegisterCompleteDelegate();
        }
    }
}
