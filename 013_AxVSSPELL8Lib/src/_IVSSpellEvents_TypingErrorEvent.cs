using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_TypingErrorEvent {
        
        public int selStart;
        
        public int selLength;
        
        /// <summary>
        /// Returned to the control after the handlers run, so setting it here can stop the typing
        /// error being handled.
        /// </summary>
        public short cancel;
        
        public _IVSSpellEvents_TypingErrorEvent(int selStart, int selLength, short cancel) {
            this.selStart = selStart;
            this.selLength = selLength;
            this.cancel = cancel;
        }
    }
}
