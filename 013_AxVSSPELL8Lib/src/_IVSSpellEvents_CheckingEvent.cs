using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_CheckingEvent {
        
        /// <summary>
        /// Set by a handler to cancel the check; the value is copied back to the control.
        /// </summary>
        public short cancel;
        
        public _IVSSpellEvents_CheckingEvent(short cancel) {
            this.cancel = cancel;
        }
    }
}
