/*
 * Receives the spell checker's COM event callbacks through the _IVSSpellEvents interface and
 * re-raises each as a .NET event on the owning AxVSSpell control. Each callback wraps its
 * arguments in an event-args object and hands it, with the parent as sender, to the parent's
 * matching Raise method. For ref parameters it then copies the handler's value back, so handlers
 * can change values such as cancel.
 */
using System;
using System.Windows.Forms;
using VSSPELL8Lib;


namespace AxVSSPELL8Lib {
    public class AxVSSpellEventMulticaster : _IVSSpellEvents {
        
        /// <summary>
        /// The owning control. Every callback raises its event through it, so it must be set at
        /// construction.
        /// </summary>
        private AxVSSpell parent;
        
        public AxVSSpellEventMulticaster(AxVSSpell parent) {
            this.parent = parent;
        }

        public virtual void TypingOK(int selStart, int selLength) {
            _IVSSpellEvents_TypingOKEvent e = new _IVSSpellEvents_TypingOKEvent(selStart, selLength);
            parent.RaiseOnTypingOK(parent, e);
        }

        /// <summary>
        /// After handlers run, e.cancel is copied back into the ref parameter. Without that step, a
        /// handler setting cancel would not reach the COM caller.
        /// </summary>
        public virtual void TypingError(int selStart, int selLength, ref short cancel) {
            _IVSSpellEvents_TypingErrorEvent e = new _IVSSpellEvents_TypingErrorEvent(selStart, selLength, cancel);
            parent.RaiseOnTypingError(parent, e);
            cancel = e.cancel;
        }

        public virtual void Checking(ref short cancel) {
            _IVSSpellEvents_CheckingEvent e = new _IVSSpellEvents_CheckingEvent(cancel);
            parent.RaiseOnChecking(parent, e);
            cancel = e.cancel;
        }

        public virtual void DialogAction(ref short action) {
            _IVSSpellEvents_DialogActionEvent e = new _IVSSpellEvents_DialogActionEvent(action);
            parent.RaiseOnDialogAction(parent, e);
            action = e.action;
        }

        /// <summary>
        /// This notification carries no data, so an empty EventArgs is raised.
        /// </summary>
        public virtual void HelpBtnClick() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnHelpBtnClick(parent, e);
        }

        /// <summary>
        /// Both problem and cancel are written back, so a handler may change either one.
        /// </summary>
        public virtual void Suggestion(ref short problem, ref short cancel) {
            _IVSSpellEvents_SuggestionEvent e = new _IVSSpellEvents_SuggestionEvent(problem, cancel);
            parent.RaiseOnSuggestionEvent(parent, e);
            problem = e.problem;
            cancel = e.cancel;
        }

        public virtual void OptionBtnClick() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnOptionBtnClick(parent, e);
        }

        public virtual void Complete(ref short cancelled) {
            _IVSSpellEvents_CompleteEvent e = new _IVSSpellEvents_CompleteEvent(cancelled);
            parent.RaiseOnComplete(parent, e);
            cancelled = e.cancelled;
        }

        public virtual void Changed() {
            System.EventArgs e = new System.EventArgs();
            parent.RaiseOnChanged(parent, e);
        }

        public virtual void BadWord(ref short problem) {
            _IVSSpellEvents_BadWordEvent e = new _IVSSpellEvents_BadWordEvent(problem);
            parent.RaiseOnBadWord(parent, e);
            problem = e.problem;
        }
    }
}
