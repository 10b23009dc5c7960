using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    /// <summary>
    /// Selection start and length for text that passed the typing check; nothing here goes back to
    /// the control.
    /// </summary>
    public class _IVSSpellEvents_TypingOKEvent {
        
        public int selStart;
        
        public int selLength;

        public _IVSSpellEvents_TypingOKEvent(int selStart, int selLength) {
            this.selStart = selStart;
            this.selLength = selLength;
        }
    }
}
