/*
 * Hosts an ActiveX control in Windows Forms and turns its COM events into .NET events. AxHost
 * drives three overrides: AttachInterfaces stores the control's interface in ocx, CreateSink uses
 * that ocx to connect a multicaster to the control's event connection point, and DetachSink drops
 * that connection. Each internal RaiseOnOn method invokes its matching public event only when a
 * handler is attached. Events with data pass argument objects whose fields handlers can change;
 * the rest pass plain EventArgs.
 */
using System;
using System.Windows.Forms;
using ObdeRio;

namespace AxObdeRio
{
    /// <summary>
    ///  Wraps the FenneVoControl ActiveX control as a Windows Forms control. Its events reach the
    ///  RaiseOn methods through AxFenneVoControlEventMulticaster, the sink connected in CreateSink.
    /// </summary>
    [ClsidAttribute("{de8bcbff-f6a6-43e5-8b62-391572f9c1e5}"), System.ComponentModel.DesignTimeVisible(true)]
    public class AxFenneVoControl
        : AxHost
    {
        /// <summary>
        /// Null until AttachInterfaces succeeds. CreateSink passes it as the event source, and it
        /// stays null if the cast failed.
        /// </summary>
        private _FenneVoControl ocx = null;
        /// <summary>
        /// Sink object built in CreateSink with this control passed in, which gives it a way to
        /// reach the internal RaiseOnOn methods below.
        /// </summary>
        private AxFenneVoControlEventMulticaster eventMulticaster = null;
        /// <summary>
        /// Holds the connection made in CreateSink, and DetachSink calls Disconnect on it. It stays
        /// null if CreateSink threw before or while the cookie was being created.
        /// </summary>
        private ConnectionPointCookie cookie = null;

        /// <summary>
        /// The CLSID is that of FenneVoControlClass.
        /// </summary>
        public AxFenneVoControl() : base("de8bcbff-f6a6-43e5-8b62-391572f9c1e5")
        {
        }

        /// <summary>
        ///  Connects the multicaster to the control's __FenneVoControl connection point.
        /// </summary>
        protected override void CreateSink()
        {
            // Any exception from either step is discarded, so a failed connection makes no noise:
            // the events below are then never raised through this sink.
            try
            {
                // The multicaster is created before the cookie because the cookie ties this
                // specific object to the connection point. If the cookie then fails,
                // eventMulticaster is set but nothing is connected to it.
                eventMulticaster = new AxFenneVoControlEventMulticaster(this);
                // ocx is the event source here, so this line depends on AttachInterfaces having
                // already set it.
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(__FenneVoControl));
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Ends event delivery from the control to the multicaster.
        /// </summary>
        protected override void DetachSink()
        {
            try
            {
                // If CreateSink never set cookie, this call throws NullReferenceException, which
                // the empty catch swallows. Detaching without a prior connection therefore does
                // nothing.
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        ///  Takes the control's _FenneVoControl interface; ocx stays null if the cast fails.
        /// </summary>
        protected override void AttachInterfaces()
        {
            try
            {
                // GetOcx returns AxHost's underlying COM object. Within this class, CreateSink is
                // the only other place that reads the ocx set here.
                ocx = (_FenneVoControl)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Events whose handler type takes a __FenneVoControl_..._Event object carry data. Because
        /// those argument types are classes, a change a handler makes to e.cancel is seen, after
        /// this call returns, by whatever code built e.
        /// </summary>
        public event __FenneVoControl_OnDocumentStopEventHandler OnDocumentStop;
        internal void RaiseOnOnDocumentStop(Object sender, __FenneVoControl_OnDocumentStopEvent e)
        {
            // Handlers run synchronously on the calling thread in subscription order, and an
            // exception thrown by a handler propagates back to the caller of this method. The null
            // check avoids invoking a delegate when nothing is subscribed.
            if (OnDocumentStop != null) {OnDocumentStop(sender, e);}
        }

        public event __FenneVoControl_OnDocumentselectstartEventHandler OnDocumentselectstart;
        internal void RaiseOnOnDocumentselectstart(Object sender, __FenneVoControl_OnDocumentselectstartEvent e)
        {
            if (OnDocumentselectstart != null) {OnDocumentselectstart(sender, e);}
        }

        /// <summary>
        /// EventHandler events such as this one carry no control data. sender and e are forwarded
        /// exactly as the multicaster supplies them.
        /// </summary>
        public event EventHandler OnDocumentselectionchange;
        internal void RaiseOnOnDocumentselectionchange(Object sender, EventArgs e)
        {
            if (OnDocumentselectionchange != null) {OnDocumentselectionchange(sender, e);}
        }

        public event EventHandler OnDocumentrowsinserted;
        internal void RaiseOnOnDocumentrowsinserted(Object sender, EventArgs e)
        {
            if (OnDocumentrowsinserted != null) {OnDocumentrowsinserted(sender, e);}
        }

        public event EventHandler OnDocumentRowsDelete;
        internal void RaiseOnOnDocumentRowsDelete(Object sender, EventArgs e)
        {
            if (OnDocumentRowsDelete != null) {OnDocumentRowsDelete(sender, e);}
        }

        /// <summary>
        /// Every handler receives the same e object. With several subscribers, the last one to
        /// write e.cancel decides the value left in it; for example, if the first sets true and the
        /// second sets false, false remains.
        /// </summary>
        public event __FenneVoControl_OnDocumentRowExitEventHandler OnDocumentRowExit;
        internal void RaiseOnOnDocumentRowExit(Object sender, __FenneVoControl_OnDocumentRowExitEvent e)
        {
            if (OnDocumentRowExit != null) {OnDocumentRowExit(sender, e);}
        }

        public event EventHandler OnDocumentRowEnter;
        internal void RaiseOnOnDocumentRowEnter(Object sender, EventArgs e)
        {
            if (OnDocumentRowEnter != null) {OnDocumentRowEnter(sender, e);}
        }

        public event EventHandler OnDocumentReadyStateChange;
        internal void RaiseOnOnDocumentReadyStateChange(Object sender, EventArgs e)
        {
            if (OnDocumentReadyStateChange != null) {OnDocumentReadyStateChange(sender, e);}
        }

        public event EventHandler OnDocumentPropertyChange;
        internal void RaiseOnOnDocumentPropertyChange(Object sender, EventArgs e)
        {
            if (OnDocumentPropertyChange != null) {OnDocumentPropertyChange(sender, e);}
        }

        /// <summary>
        /// Of the mouse events, only the wheel uses an argument object. Button presses, movement,
        /// over and out carry plain EventArgs.
        /// </summary>
        public event __FenneVoControl_OnDocumentMouseWheelEventHandler OnDocumentMouseWheel;
        internal void RaiseOnOnDocumentMouseWheel(Object sender, __FenneVoControl_OnDocumentMouseWheelEvent e)
        {
            if (OnDocumentMouseWheel != null) {OnDocumentMouseWheel(sender, e);}
        }

        public event EventHandler OnDocumentMouseUp;
        internal void RaiseOnOnDocumentMouseUp(Object sender, EventArgs e)
        {
            if (OnDocumentMouseUp != null) {OnDocumentMouseUp(sender, e);}
        }

        public event EventHandler OnDocumentMouseOver;
        internal void RaiseOnOnDocumentMouseOver(Object sender, EventArgs e)
        {
            if (OnDocumentMouseOver != null) {OnDocumentMouseOver(sender, e);}
        }

        public event EventHandler OnDocumentMouseOut;
        internal void RaiseOnOnDocumentMouseOut(Object sender, EventArgs e)
        {
            if (OnDocumentMouseOut != null) {OnDocumentMouseOut(sender, e);}
        }

        public event EventHandler OnDocumentKeyUp;
        internal void RaiseOnOnDocumentKeyUp(Object sender, EventArgs e)
        {
            if (OnDocumentKeyUp != null) {OnDocumentKeyUp(sender, e);}
        }

        public event EventHandler OnDocumentKeyDown;
        internal void RaiseOnOnDocumentKeyDown(Object sender, EventArgs e)
        {
            if (OnDocumentKeyDown != null) {OnDocumentKeyDown(sender, e);}
        }

        public event __FenneVoControl_OnDocumentHelpEventHandler OnDocumentHelp;
        internal void RaiseOnOnDocumentHelp(Object sender, __FenneVoControl_OnDocumentHelpEvent e)
        {
            if (OnDocumentHelp != null) {OnDocumentHelp(sender, e);}
        }

        public event EventHandler OnDocumentFocusout;
        internal void RaiseOnOnDocumentFocusout(Object sender, EventArgs e)
        {
            if (OnDocumentFocusout != null) {OnDocumentFocusout(sender, e);}
        }

        public event EventHandler OnDocumentFocusIn;
        internal void RaiseOnOnDocumentFocusIn(Object sender, EventArgs e)
        {
            if (OnDocumentFocusIn != null) {OnDocumentFocusIn(sender, e);}
        }

        public event __FenneVoControl_OnDocumentErrorUpdateEventHandler OnDocumentErrorUpdate;
        internal void RaiseOnOnDocumentErrorUpdate(Object sender, __FenneVoControl_OnDocumentErrorUpdateEvent e)
        {
            if (OnDocumentErrorUpdate != null) {OnDocumentErrorUpdate(sender, e);}
        }

        public event __FenneVoControl_OnDocumentDragStartEventHandler OnDocumentDragStart;
        internal void RaiseOnOnDocumentDragStart(Object sender, __FenneVoControl_OnDocumentDragStartEvent e)
        {
            if (OnDocumentDragStart != null) {OnDocumentDragStart(sender, e);}
        }

        public event EventHandler OnDocumentDeactivate;
        internal void RaiseOnOnDocumentDeactivate(Object sender, EventArgs e)
        {
            if (OnDocumentDeactivate != null) {OnDocumentDeactivate(sender, e);}
        }

        public event __FenneVoControl_OnDocumentDoubleClickEventHandler OnDocumentDoubleClick;
        internal void RaiseOnOnDocumentDoubleClick(Object sender, __FenneVoControl_OnDocumentDoubleClickEvent e)
        {
            if (OnDocumentDoubleClick != null) {OnDocumentDoubleClick(sender, e);}
        }

        public event EventHandler OnDocumentDatasetComplete;
        internal void RaiseOnOnDocumentDatasetComplete(Object sender, EventArgs e)
        {
            if (OnDocumentDatasetComplete != null) {OnDocumentDatasetComplete(sender, e);}
        }

        public event EventHandler OnDocumentDatasetChanged;
        internal void RaiseOnOnDocumentDatasetChanged(Object sender, EventArgs e)
        {
            if (OnDocumentDatasetChanged != null) {OnDocumentDatasetChanged(sender, e);}
        }

        public event EventHandler OnDocumentDataAvailable;
        internal void RaiseOnOnDocumentDataAvailable(Object sender, EventArgs e)
        {
            if (OnDocumentDataAvailable != null) {OnDocumentDataAvailable(sender, e);}
        }

        public event EventHandler OnDocumentCellChange;
        internal void RaiseOnOnDocumentCellChange(Object sender, EventArgs e)
        {
            if (OnDocumentCellChange != null) {OnDocumentCellChange(sender, e);}
        }

        /// <summary>
        /// cancel is a public field, not a property, so handlers assign it directly, for example
        /// e.cancel = true.
        /// </summary>
        public event __FenneVoControl_OnDocumentBeforeUpdateEventHandler OnDocumentBeforeUpdate;
        internal void RaiseOnOnDocumentBeforeUpdate(Object sender, __FenneVoControl_OnDocumentBeforeUpdateEvent e)
        {
            if (OnDocumentBeforeUpdate != null) {OnDocumentBeforeUpdate(sender, e);}
        }

        public event EventHandler OnDocumentBeforeEditfocus;
        internal void RaiseOnOnDocumentBeforeEditfocus(Object sender, EventArgs e)
        {
            if (OnDocumentBeforeEditfocus != null) {OnDocumentBeforeEditfocus(sender, e);}
        }

        public event __FenneVoControl_OnDocumentBeforeDeactivateEventHandler OnDocumentBeforeDeactivate;
        internal void RaiseOnOnDocumentBeforeDeactivate(Object sender, __FenneVoControl_OnDocumentBeforeDeactivateEvent e)
        {
            if (OnDocumentBeforeDeactivate != null) {OnDocumentBeforeDeactivate(sender, e);}
        }

        public event __FenneVoControl_OnDocumentBeforeActivateEventHandler OnDocumentBeforeActivate;
        internal void RaiseOnOnDocumentBeforeActivate(Object sender, __FenneVoControl_OnDocumentBeforeActivateEvent e)
        {
            if (OnDocumentBeforeActivate != null) {OnDocumentBeforeActivate(sender, e);}
        }

        public event EventHandler OnDocumentAfterUpdate;
        internal void RaiseOnOnDocumentAfterUpdate(Object sender, EventArgs e)
        {
            if (OnDocumentAfterUpdate != null) {OnDocumentAfterUpdate(sender, e);}
        }

        public event EventHandler OnDocumentMousemove;
        internal void RaiseOnOnDocumentMousemove(Object sender, EventArgs e)
        {
            if (OnDocumentMousemove != null) {OnDocumentMousemove(sender, e);}
        }

        public event EventHandler OnDocumentActivate;
        internal void RaiseOnOnDocumentActivate(Object sender, EventArgs e)
        {
            if (OnDocumentActivate != null) {OnDocumentActivate(sender, e);}
        }

        public event __FenneVoControl_OnDocumentControlSelectEventHandler OnDocumentControlSelect;
        internal void RaiseOnOnDocumentControlSelect(Object sender, __FenneVoControl_OnDocumentControlSelectEvent e)
        {
            if (OnDocumentControlSelect != null) {OnDocumentControlSelect(sender, e);}
        }

        public event EventHandler OnDocumentMouseDown;
        internal void RaiseOnOnDocumentMouseDown(Object sender, EventArgs e)
        {
            if (OnDocumentMouseDown != null) {OnDocumentMouseDown(sender, e);}
        }

        public event __FenneVoControl_OnDocumentKeyPressEventHandler OnDocumentKeyPress;
        internal void RaiseOnOnDocumentKeyPress(Object sender, __FenneVoControl_OnDocumentKeyPressEvent e)
        {
            if (OnDocumentKeyPress != null) {OnDocumentKeyPress(sender, e);}
        }

        public event __FenneVoControl_OnDocumentContextMenuEventHandler OnDocumentContextMenu;
        internal void RaiseOnOnDocumentContextMenu(Object sender, __FenneVoControl_OnDocumentContextMenuEvent e)
        {
            if (OnDocumentContextMenu != null) {OnDocumentContextMenu(sender, e);}
        }

        public event __FenneVoControl_OnDocumentClickEventHandler OnDocumentClick;
        internal void RaiseOnOnDocumentClick(Object sender, __FenneVoControl_OnDocumentClickEvent e)
        {
            if (OnDocumentClick != null) {OnDocumentClick(sender, e);}
        }

        /// <summary>
        /// This argument type carries uRL alongside cancel. Handlers read e.uRL and may set
        /// e.cancel, and both values stay in the shared e object after the call.
        /// </summary>
        public event __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler OnWebBrowserBeforeNavigate;
        internal void RaiseOnOnWebBrowserBeforeNavigate(Object sender, __FenneVoControl_OnWebBrowserBeforeNavigateEvent e)
        {
            if (OnWebBrowserBeforeNavigate != null) {OnWebBrowserBeforeNavigate(sender, e);}
        }

        public event EventHandler OnWebBrowserDownloadComplete;
        internal void RaiseOnOnWebBrowserDownloadComplete(Object sender, EventArgs e)
        {
            if (OnWebBrowserDownloadComplete != null) {OnWebBrowserDownloadComplete(sender, e);}
        }

        /// <summary>
        /// e.uRL is the only field of this argument type, so there is no cancel flag to set.
        /// </summary>
        public event __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler OnWebBrowserDocumentComplete;
        internal void RaiseOnOnWebBrowserDocumentComplete(Object sender, __FenneVoControl_OnWebBrowserDocumentCompleteEvent e)
        {
            if (OnWebBrowserDocumentComplete != null) {OnWebBrowserDocumentComplete(sender, e);}
        }

        public event __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler OnWebBrowserNavigateComplete;
        internal void RaiseOnOnWebBrowserNavigateComplete(Object sender, __FenneVoControl_OnWebBrowserNavigateCompleteEvent e)
        {
            if (OnWebBrowserNavigateComplete != null) {OnWebBrowserNavigateComplete(sender, e);}
        }

        public event EventHandler OnNewWindow;
        internal void RaiseOnOnNewWindow(Object sender, EventArgs e)
        {
            if (OnNewWindow != null) {OnNewWindow(sender, e);}
        }

        public event EventHandler OnWebBrowserGotFocus;
        internal void RaiseOnOnWebBrowserGotFocus(Object sender, EventArgs e)
        {
            if (OnWebBrowserGotFocus != null) {OnWebBrowserGotFocus(sender, e);}
        }

        /// <summary>
        /// e.text carries the new status text. Like the other string-only argument types, it has no
        /// cancel flag.
        /// </summary>
        public event __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler OnWebBrowserStatusTextChange;
        internal void RaiseOnOnWebBrowserStatusTextChange(Object sender, __FenneVoControl_OnWebBrowserStatusTextChangeEvent e)
        {
            if (OnWebBrowserStatusTextChange != null) {OnWebBrowserStatusTextChange(sender, e);}
        }

        /// <summary>
        /// This is the last event in the class. A new event needs a public event declaration and a
        /// RaiseOnOn method with the same null check. The multicaster must also call that method,
        /// because nothing in this class raises events on its own.
        /// </summary>
        public event EventHandler OnDocumentRegisterComplete;
        internal void RaiseOnOnDocumentRegisterComplete(Object sender, EventArgs e)
        {
            if (OnDocumentRegisterComplete != null) {OnDocumentRegisterComplete(sender, e);}
        }
    }
}
