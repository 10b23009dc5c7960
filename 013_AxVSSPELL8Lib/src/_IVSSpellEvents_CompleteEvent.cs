using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_CompleteEvent {
        
        /// <summary>
        /// Whatever the handlers leave here is passed back to the control.
        /// </summary>
        public short cancelled;
        
        public _IVSSpellEvents_CompleteEvent(short cancelled) {
            this.cancelled = cancelled;
        }
    }
}
