#pragma warning disable 1591

namespace AxObdeRio {
    using System;
    using System.Windows.Forms;

    
    /// <summary>
    /// Every handler on a multicast delegate receives this same instance, so a cancel value set by
    /// one handler is what the next handler sees.
    /// </summary>
    public class __FenneVoControl_OnDocumentStopEvent {
        
        public bool cancel;
        
        /// <summary>
        /// The starting value of cancel comes entirely from the caller, because the class sets no
        /// default of its own.
        /// </summary>
        public __FenneVoControl_OnDocumentStopEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    /// <summary>
    /// Handlers must cast sender to reach the raising object, since the parameter is typed as
    /// object.
    /// </summary>
    public delegate void __FenneVoControl_OnDocumentStopEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentStopEvent e);
    
    public class __FenneVoControl_OnDocumentselectstartEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentselectstartEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentselectstartEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentselectstartEvent e);
    
    /// <summary>
    /// As with the other cancel-only classes, a handler changes the outcome only by writing cancel
    /// on the object it was given. Assigning a new object to its own e parameter has no effect
    /// outside the handler.
    /// </summary>
    public class __FenneVoControl_OnDocumentRowExitEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentRowExitEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentRowExitEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentRowExitEvent e);
    
    /// <summary>
    /// Carries no wheel delta or position, so the only data reaching a handler is the cancel flag.
    /// </summary>
    public class __FenneVoControl_OnDocumentMouseWheelEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentMouseWheelEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentMouseWheelEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentMouseWheelEvent e);
    
    public class __FenneVoControl_OnDocumentHelpEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentHelpEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentHelpEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentHelpEvent e);
    
    /// <summary>
    /// Carries no error details, only cancel.
    /// </summary>
    public class __FenneVoControl_OnDocumentErrorUpdateEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentErrorUpdateEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentErrorUpdateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentErrorUpdateEvent e);
    
    public class __FenneVoControl_OnDocumentDragStartEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentDragStartEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentDragStartEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentDragStartEvent e);
    
    /// <summary>
    /// Double-click and click have the same shape but are distinct types. A handler whose second
    /// parameter is exactly one of them cannot be attached to the other delegate without a wrapper.
    /// </summary>
    public class __FenneVoControl_OnDocumentDoubleClickEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentDoubleClickEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentDoubleClickEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentDoubleClickEvent e);
    
    public class __FenneVoControl_OnDocumentBeforeUpdateEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentBeforeUpdateEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentBeforeUpdateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeUpdateEvent e);
    
    public class __FenneVoControl_OnDocumentBeforeDeactivateEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentBeforeDeactivateEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentBeforeDeactivateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeDeactivateEvent e);
    
    public class __FenneVoControl_OnDocumentBeforeActivateEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentBeforeActivateEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentBeforeActivateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentBeforeActivateEvent e);
    
    public class __FenneVoControl_OnDocumentControlSelectEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentControlSelectEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentControlSelectEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentControlSelectEvent e);
    
    /// <summary>
    /// No key code is passed, so a handler cannot see which key was pressed and can only decide
    /// through cancel.
    /// </summary>
    public class __FenneVoControl_OnDocumentKeyPressEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentKeyPressEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentKeyPressEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentKeyPressEvent e);
    
    public class __FenneVoControl_OnDocumentContextMenuEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentContextMenuEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentContextMenuEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentContextMenuEvent e);
    
    public class __FenneVoControl_OnDocumentClickEvent {
        
        public bool cancel;
        
        public __FenneVoControl_OnDocumentClickEvent(bool cancel) {
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnDocumentClickEventHandler(object sender, AxObdeRio.__FenneVoControl_OnDocumentClickEvent e);
    
    /// <summary>
    /// Pairs the target address with cancel, so a handler can inspect uRL before deciding. uRL is a
    /// public field too and can be overwritten just like cancel.
    /// </summary>
    public class __FenneVoControl_OnWebBrowserBeforeNavigateEvent {
        
        public string uRL;
        
        public bool cancel;
        
        /// <summary>
        /// Both values are stored as given, so a null uRL stays null and handlers should check it
        /// before using string members.
        /// </summary>
        public __FenneVoControl_OnWebBrowserBeforeNavigateEvent(string uRL, bool cancel) {
            this.uRL = uRL;
            this.cancel = cancel;
        }
    }
    
    public delegate void __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserBeforeNavigateEvent e);
    
    /// <summary>
    /// Unlike before-navigate, this argument has no cancel field, so handlers cannot veto anything
    /// through it.
    /// </summary>
    public class __FenneVoControl_OnWebBrowserDocumentCompleteEvent {
        
        public string uRL;
        
        public __FenneVoControl_OnWebBrowserDocumentCompleteEvent(string uRL) {
            this.uRL = uRL;
        }
    }
    
    public delegate void __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserDocumentCompleteEvent e);
    
    public class __FenneVoControl_OnWebBrowserNavigateCompleteEvent {
        
        public string uRL;
        
        public __FenneVoControl_OnWebBrowserNavigateCompleteEvent(string uRL) {
            this.uRL = uRL;
        }
    }
    
    public delegate void __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserNavigateCompleteEvent e);
    
    /// <summary>
    /// Holds only the new status text; no previous text is kept for comparison.
    /// </summary>
    public class __FenneVoControl_OnWebBrowserStatusTextChangeEvent {
        
        public string text;
        
        public __FenneVoControl_OnWebBrowserStatusTextChangeEvent(string text) {
            this.text = text;
        }
    }
    
    public delegate void __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler(object sender, AxObdeRio.__FenneVoControl_OnWebBrowserStatusTextChangeEvent e);
}
#pragma warning restore 1591
