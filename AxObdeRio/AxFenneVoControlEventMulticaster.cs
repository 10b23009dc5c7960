#pragma warning disable 1591

namespace AxObdeRio {
    using System;
    using System.Windows.Forms;


    /// <summary>
    /// Event sink that receives the control's callbacks and re-raises each one through the parent
    /// wrapper, with the parent as sender.
    /// </summary>
    public class AxFenneVoControlEventMulticaster : ObdeRio.__FenneVoControl {
        
        /// <summary>
        /// Assigned only in the constructor and never changed afterwards, so every callback over
        /// this sink's lifetime raises on the same wrapper.
        /// </summary>
        private AxFenneVoControl parent;
        
        /// <summary>
        /// The parent must not be null, since every callback dereferences it.
        /// </summary>
        public AxFenneVoControlEventMulticaster(AxFenneVoControl parent) {
            // The reference is stored without any check, so a wrong argument only shows up when
            // the first callback runs.
            this.parent = parent;
        }
        
        /// <summary>
        /// Pattern for every cancellable callback: copy the incoming flag into the event object,
        /// raise, then write the result back through ref. If a handler throws, the write-back is
        /// skipped and the flag keeps its incoming value.
        /// </summary>
        public virtual void OnDocumentStop(ref bool cancel) {
            // The event object starts from the incoming flag, so handlers can read the control's
            // value before deciding. For example, the control passes false, a handler sets
            // e.cancel to true, and true is written back to the caller.
            __FenneVoControl_OnDocumentStopEvent e = new __FenneVoControl_OnDocumentStopEvent(cancel);
            // The parent is passed as sender rather than this sink, so code attached to the
            // wrapper's events never sees the multicaster object.
            this.parent.RaiseOnOnDocumentStop(this.parent, e);
            // Without this write-back, a cancel set by a handler would never reach the control.
            cancel = e.cancel;
        }
        
        /// <summary>
        /// Follows the cancellable pattern above: the incoming cancel goes into the event object
        /// and the handler's final value comes back through ref.
        /// </summary>
        public virtual void OnDocumentselectstart(ref bool cancel) {
            __FenneVoControl_OnDocumentselectstartEvent e = new __FenneVoControl_OnDocumentselectstartEvent(cancel);
            this.parent.RaiseOnOnDocumentselectstart(this.parent, e);
            // Only the value left in e.cancel after all raising is done reaches the control. If no
            // handler touches it, the incoming value is returned unchanged.
            cancel = e.cancel;
        }
        
        /// <summary>
        /// Callbacks without arguments pass a fresh EventArgs each time, so handlers get no data
        /// about the event.
        /// </summary>
        public virtual void OnDocumentselectionchange() {
            // A new EventArgs is allocated on each call instead of sharing one instance. It
            // carries no state, so nothing a handler does to it flows back.
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentselectionchange(this.parent, e);
        }
        
        public virtual void OnDocumentrowsinserted() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentrowsinserted(this.parent, e);
        }
        
        public virtual void OnDocumentRowsDelete() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentRowsDelete(this.parent, e);
        }
        
        /// <summary>
        /// The only row callback with a cancel flag. Entering a row, inserting rows and deleting
        /// rows take no ref and cannot be vetoed through this sink.
        /// </summary>
        public virtual void OnDocumentRowExit(ref bool cancel) {
            __FenneVoControl_OnDocumentRowExitEvent e = new __FenneVoControl_OnDocumentRowExitEvent(cancel);
            this.parent.RaiseOnOnDocumentRowExit(this.parent, e);
            // Copies the handler's decision back so the control receives it when this method
            // returns.
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentRowEnter() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentRowEnter(this.parent, e);
        }
        
        public virtual void OnDocumentReadyStateChange() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentReadyStateChange(this.parent, e);
        }
        
        public virtual void OnDocumentPropertyChange() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentPropertyChange(this.parent, e);
        }
        
        /// <summary>
        /// Only the cancel flag crosses this path, so handlers cannot read any wheel movement from
        /// the event object.
        /// </summary>
        public virtual void OnDocumentMouseWheel(ref bool cancel) {
            __FenneVoControl_OnDocumentMouseWheelEvent e = new __FenneVoControl_OnDocumentMouseWheelEvent(cancel);
            this.parent.RaiseOnOnDocumentMouseWheel(this.parent, e);
            cancel = e.cancel;
        }
        
        /// <summary>
        /// None of the mouse-button, move, over or out callbacks carry position or button data.
        /// Handlers get an empty EventArgs.
        /// </summary>
        public virtual void OnDocumentMouseUp() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentMouseUp(this.parent, e);
        }
        
        public virtual void OnDocumentMouseOver() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentMouseOver(this.parent, e);
        }
        
        public virtual void OnDocumentMouseOut() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentMouseOut(this.parent, e);
        }
        
        /// <summary>
        /// Key up and key down pass no key information. Among the key callbacks, only key press is
        /// cancellable.
        /// </summary>
        public virtual void OnDocumentKeyUp() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentKeyUp(this.parent, e);
        }
        
        public virtual void OnDocumentKeyDown() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentKeyDown(this.parent, e);
        }
        
        /// <summary>
        /// Cancellable like the others: a handler that sets e.cancel changes the value the control
        /// gets back.
        /// </summary>
        public virtual void OnDocumentHelp(ref bool cancel) {
            __FenneVoControl_OnDocumentHelpEvent e = new __FenneVoControl_OnDocumentHelpEvent(cancel);
            this.parent.RaiseOnOnDocumentHelp(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentFocusout() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentFocusout(this.parent, e);
        }
        
        public virtual void OnDocumentFocusIn() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentFocusIn(this.parent, e);
        }
        
        /// <summary>
        /// Uses the same ref write-back, so a handler's cancel on an update error is returned to
        /// the control.
        /// </summary>
        public virtual void OnDocumentErrorUpdate(ref bool cancel) {
            __FenneVoControl_OnDocumentErrorUpdateEvent e = new __FenneVoControl_OnDocumentErrorUpdateEvent(cancel);
            this.parent.RaiseOnOnDocumentErrorUpdate(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentDragStart(ref bool cancel) {
            __FenneVoControl_OnDocumentDragStartEvent e = new __FenneVoControl_OnDocumentDragStartEvent(cancel);
            this.parent.RaiseOnOnDocumentDragStart(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentDeactivate() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentDeactivate(this.parent, e);
        }
        
        /// <summary>
        /// Double click and single click are both cancellable, each using its own event type.
        /// </summary>
        public virtual void OnDocumentDoubleClick(ref bool cancel) {
            __FenneVoControl_OnDocumentDoubleClickEvent e = new __FenneVoControl_OnDocumentDoubleClickEvent(cancel);
            this.parent.RaiseOnOnDocumentDoubleClick(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentDatasetComplete() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentDatasetComplete(this.parent, e);
        }
        
        public virtual void OnDocumentDatasetChanged() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentDatasetChanged(this.parent, e);
        }
        
        public virtual void OnDocumentDataAvailable() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentDataAvailable(this.parent, e);
        }
        
        public virtual void OnDocumentCellChange() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentCellChange(this.parent, e);
        }
        
        /// <summary>
        /// The before-update callback can be vetoed through cancel, while the after-update callback
        /// at the next group takes no ref and only notifies.
        /// </summary>
        public virtual void OnDocumentBeforeUpdate(ref bool cancel) {
            __FenneVoControl_OnDocumentBeforeUpdateEvent e = new __FenneVoControl_OnDocumentBeforeUpdateEvent(cancel);
            this.parent.RaiseOnOnDocumentBeforeUpdate(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentBeforeEditfocus() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentBeforeEditfocus(this.parent, e);
        }
        
        /// <summary>
        /// Before-deactivate and before-activate carry a cancel flag, but the plain activate and
        /// deactivate callbacks pass an empty EventArgs.
        /// </summary>
        public virtual void OnDocumentBeforeDeactivate(ref bool cancel) {
            __FenneVoControl_OnDocumentBeforeDeactivateEvent e = new __FenneVoControl_OnDocumentBeforeDeactivateEvent(cancel);
            this.parent.RaiseOnOnDocumentBeforeDeactivate(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentBeforeActivate(ref bool cancel) {
            __FenneVoControl_OnDocumentBeforeActivateEvent e = new __FenneVoControl_OnDocumentBeforeActivateEvent(cancel);
            this.parent.RaiseOnOnDocumentBeforeActivate(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentAfterUpdate() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentAfterUpdate(this.parent, e);
        }
        
        public virtual void OnDocumentMousemove() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentMousemove(this.parent, e);
        }
        
        public virtual void OnDocumentActivate() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentActivate(this.parent, e);
        }
        
        public virtual void OnDocumentControlSelect(ref bool cancel) {
            __FenneVoControl_OnDocumentControlSelectEvent e = new __FenneVoControl_OnDocumentControlSelectEvent(cancel);
            this.parent.RaiseOnOnDocumentControlSelect(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentMouseDown() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentMouseDown(this.parent, e);
        }
        
        /// <summary>
        /// The only key callback with ref. The flag a handler leaves in e.cancel is what the
        /// control receives.
        /// </summary>
        public virtual void OnDocumentKeyPress(ref bool cancel) {
            __FenneVoControl_OnDocumentKeyPressEvent e = new __FenneVoControl_OnDocumentKeyPressEvent(cancel);
            this.parent.RaiseOnOnDocumentKeyPress(this.parent, e);
            cancel = e.cancel;
        }
        
        /// <summary>
        /// Context menu follows the cancel pattern, so a handler setting e.cancel to true sends
        /// true back.
        /// </summary>
        public virtual void OnDocumentContextMenu(ref bool cancel) {
            __FenneVoControl_OnDocumentContextMenuEvent e = new __FenneVoControl_OnDocumentContextMenuEvent(cancel);
            this.parent.RaiseOnOnDocumentContextMenu(this.parent, e);
            cancel = e.cancel;
        }
        
        public virtual void OnDocumentClick(ref bool cancel) {
            __FenneVoControl_OnDocumentClickEvent e = new __FenneVoControl_OnDocumentClickEvent(cancel);
            this.parent.RaiseOnOnDocumentClick(this.parent, e);
            cancel = e.cancel;
        }
        
        /// <summary>
        /// The cancel flag is written back but uRL is not, so handlers can block a navigation but
        /// cannot redirect it.
        /// </summary>
        public virtual void OnWebBrowserBeforeNavigate(string uRL, ref bool cancel) {
            // The URL and the incoming cancel flag go into one event object, so a handler can
            // inspect the address when choosing whether to cancel.
            __FenneVoControl_OnWebBrowserBeforeNavigateEvent e = new __FenneVoControl_OnWebBrowserBeforeNavigateEvent(uRL, cancel);
            this.parent.RaiseOnOnWebBrowserBeforeNavigate(this.parent, e);
            // Only cancel is returned. Any change a handler makes to the URL in the event object
            // stays there.
            cancel = e.cancel;
        }
        
        /// <summary>
        /// Download completion carries no data, unlike document completion below, which passes the
        /// URL.
        /// </summary>
        public virtual void OnWebBrowserDownloadComplete() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnWebBrowserDownloadComplete(this.parent, e);
        }
        
        /// <summary>
        /// No ref parameter, so nothing flows back to the control from this event.
        /// </summary>
        public virtual void OnWebBrowserDocumentComplete(string uRL) {
            // The URL is placed into the event object as received, including null or empty, and
            // nothing is returned.
            __FenneVoControl_OnWebBrowserDocumentCompleteEvent e = new __FenneVoControl_OnWebBrowserDocumentCompleteEvent(uRL);
            this.parent.RaiseOnOnWebBrowserDocumentComplete(this.parent, e);
        }
        
        public virtual void OnWebBrowserNavigateComplete(string uRL) {
            // Same one-way shape as document completion: the URL reaches handlers, and no result
            // flows back.
            __FenneVoControl_OnWebBrowserNavigateCompleteEvent e = new __FenneVoControl_OnWebBrowserNavigateCompleteEvent(uRL);
            this.parent.RaiseOnOnWebBrowserNavigateComplete(this.parent, e);
        }
        
        /// <summary>
        /// No URL and no cancel flag cross this path, so handlers cannot read or veto the new
        /// window through this sink.
        /// </summary>
        public virtual void OnNewWindow() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnNewWindow(this.parent, e);
        }
        
        public virtual void OnWebBrowserGotFocus() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnWebBrowserGotFocus(this.parent, e);
        }
        
        /// <summary>
        /// Text may be whatever the control sends, including empty; it is passed on unchanged.
        /// </summary>
        public virtual void OnWebBrowserStatusTextChange(string text) {
            // The text goes to handlers one way. Nothing set on the event object reaches the
            // control.
            __FenneVoControl_OnWebBrowserStatusTextChangeEvent e = new __FenneVoControl_OnWebBrowserStatusTextChangeEvent(text);
            this.parent.RaiseOnOnWebBrowserStatusTextChange(this.parent, e);
        }
        
        /// <summary>
        /// The last callback, with no data, raised like the other empty-argument callbacks.
        /// </summary>
        public virtual void OnDocumentRegisterComplete() {
            System.EventArgs e = new System.EventArgs();
            this.parent.RaiseOnOnDocumentRegisterComplete(this.parent, e);
        }
    }
}
#pragma warning restore 1591
