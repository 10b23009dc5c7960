/*
 * Implements the _IVSSpellEvents interface by passing each incoming event call to a matching
 * public delegate field. When a field is null, the call does nothing. Code that creates the helper
 * sets these fields, and that choice decides which events reach managed handlers. The methods
 * share no state and can be called in any order.
 */
namespace VSSPELL8Lib {
    /// <summary>
    /// ClassInterface(None) means that an IDispatch based class interface will not be
    /// created for the class type that that attribute is attached to
    ///
    /// Sink VSSPELL8Lib._IVSSpellEvents
    /// </summary>
    [System.Runtime.InteropServices.ClassInterfaceAttribute(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _IVSSpellEvents_SinkHelper : VSSPELL8Lib._IVSSpellEvents {
        
        /// <summary>
        /// One delegate field per event; a field may stay null, so any handler can be attached or
        /// left out independently.
        /// </summary>
        public _IVSSpellEvents_TypingOKEventHandler m_TypingOKDelegate;
        
        public _IVSSpellEvents_TypingErrorEventHandler m_TypingErrorDelegate;
        
        public _IVSSpellEvents_CheckingEventHandler m_CheckingDelegate;
        
        public _IVSSpellEvents_DialogActionEventHandler m_DialogActionDelegate;
        
        public _IVSSpellEvents_HelpBtnClickEventHandler m_HelpBtnClickDelegate;
        
        public _IVSSpellEvents_SuggestionEventHandler m_SuggestionDelegate;
        
        public _IVSSpellEvents_OptionBtnClickEventHandler m_OptionBtnClickDelegate;
        
        public _IVSSpellEvents_CompleteEventHandler m_CompleteDelegate;
        
        public _IVSSpellEvents_ChangedEventHandler m_ChangedDelegate;
        
        public _IVSSpellEvents_BadWordEventHandler m_BadWordDelegate;
        
        /// <summary>
        /// No method in this class reads or writes this value.
        /// </summary>
        public int m_dwCookie;
        
        public void TypingOK(int a, int b) {
            // The null check means an event that has no handler attached is dropped silently and
            // does not throw.
            if (this.m_TypingOKDelegate != null) {
                this.m_TypingOKDelegate(a, b);
            }
        }
        
        /// <summary>
        /// Because c is passed by ref, a value the handler assigns to it goes back to the caller of
        /// TypingError.
        /// </summary>
        public void TypingError(int a, int b, ref short c) {
            if (this.m_TypingErrorDelegate != null) {
                this.m_TypingErrorDelegate(a, b, ref c);
            }
        }
        
        public void Checking(ref short a) {
            if (this.m_CheckingDelegate != null) {
                this.m_CheckingDelegate(ref a);
            }
        }
        
        public void DialogAction(ref short a) {
            if (this.m_DialogActionDelegate != null) {
                this.m_DialogActionDelegate(ref a);
            }
        }
        
        public void HelpBtnClick() {
            if (this.m_HelpBtnClickDelegate != null) {
                this.m_HelpBtnClickDelegate();
            }
        }
        
        /// <summary>
        /// Both arguments are passed by ref, so the handler can change either one and the caller
        /// sees the new values.
        /// </summary>
        public void Suggestion(ref short a, ref short b) {
            if (this.m_SuggestionDelegate != null) {
                this.m_SuggestionDelegate(ref a, ref b);
            }
        }
        
        public void OptionBtnClick() {
            if (this.m_OptionBtnClickDelegate != null) {
                this.m_OptionBtnClickDelegate();
            }
        }
        
        public void Complete(ref short a) {
            if (this.m_CompleteDelegate != null) {
                this.m_CompleteDelegate(ref a);
            }
        }
        
        public void Changed() {
            if (this.m_ChangedDelegate != null) {
                this.m_ChangedDelegate();
            }
        }
        
        public void BadWord(ref short a) {
            if (this.m_BadWordDelegate != null) {
                this.m_BadWordDelegate(ref a);
            }
        }
        
        /// <summary>
        /// Being internal, the constructor can only be called from this assembly; the delegate
        /// fields are public so they can be set after the object is created.
        /// </summary>
        internal _IVSSpellEvents_SinkHelper() {
        }
    }
}
