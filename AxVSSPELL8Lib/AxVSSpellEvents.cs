/*
 * Declares argument classes and matching (sender, argument) delegates for the spell checker's
 * events: typing results, checking, dialog actions, suggestions, completion and bad words. Each
 * class is a plain holder whose constructor copies its parameters into public fields, and handlers
 * read or overwrite those fields on the shared instance. Unlike the FenneVo arguments, flags such
 * as cancel are typed short rather than bool, and this code assigns no meaning to particular
 * values.
 */
namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_TypingOKEvent {
        
        /// <summary>
        /// selStart and selLength are stored as given. The constructor does not check that either
        /// is non-negative or that they fit the text.
        /// </summary>
        public int selStart;
        
        public int selLength;

        public _IVSSpellEvents_TypingOKEvent(int selStart, int selLength) {
            this.selStart = selStart;
            this.selLength = selLength;
        }
    }

    public class _IVSSpellEvents_TypingErrorEvent {
        
        public int selStart;
        
        public int selLength;
        
        public short cancel;
        
        public _IVSSpellEvents_TypingErrorEvent(int selStart, int selLength, short cancel) {
            this.selStart = selStart;
            this.selLength = selLength;
            this.cancel = cancel;
        }
    }

    public class _IVSSpellEvents_CheckingEvent {
        
        public short cancel;
        
        public _IVSSpellEvents_CheckingEvent(short cancel) {
            this.cancel = cancel;
        }
    }

    public class _IVSSpellEvents_DialogActionEvent {
        
        /// <summary>
        /// action is a short whose values are not interpreted anywhere in this code.
        /// </summary>
        public short action;
        
        public _IVSSpellEvents_DialogActionEvent(short action) {
            this.action = action;
        }
    }

    public class _IVSSpellEvents_SuggestionEvent {
        
        public short problem;
        
        public short cancel;
        
        public _IVSSpellEvents_SuggestionEvent(short problem, short cancel) {
            this.problem = problem;
            this.cancel = cancel;
        }
    }

    public class _IVSSpellEvents_CompleteEvent {
        
        /// <summary>
        /// This field is named cancelled rather than cancel, and the class has no other field.
        /// </summary>
        public short cancelled;
        
        public _IVSSpellEvents_CompleteEvent(short cancelled) {
            this.cancelled = cancelled;
        }
    }

    public class _IVSSpellEvents_BadWordEvent {
        
        public short problem;
        
        public _IVSSpellEvents_BadWordEvent(short problem) {
            this.problem = problem;
        }
    }

    /// <summary>
    /// The seven delegates share the (object sender, argument) shape, one for each argument class
    /// above.
    /// </summary>
    public delegate void _IVSSpellEvents_TypingOKEventHandler(object sender, _IVSSpellEvents_TypingOKEvent e);
    public delegate void _IVSSpellEvents_TypingErrorEventHandler(object sender, _IVSSpellEvents_TypingErrorEvent e);
    public delegate void _IVSSpellEvents_CheckingEventHandler(object sender, _IVSSpellEvents_CheckingEvent e);
    public delegate void _IVSSpellEvents_DialogActionEventHandler(object sender, _IVSSpellEvents_DialogActionEvent e);
    public delegate void _IVSSpellEvents_SuggestionEventHandler(object sender, _IVSSpellEvents_SuggestionEvent e);
    public delegate void _IVSSpellEvents_CompleteEventHandler(object sender, _IVSSpellEvents_CompleteEvent e);
    public delegate void _IVSSpellEvents_BadWordEventHandler(object sender, _IVSSpellEvents_BadWordEvent e);
}
