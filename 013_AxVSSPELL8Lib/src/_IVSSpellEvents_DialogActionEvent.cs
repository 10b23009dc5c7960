using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_DialogActionEvent {
        
        /// <summary>
        /// Handlers may replace this before it is returned to the control.
        /// </summary>
        public short action;
        
        public _IVSSpellEvents_DialogActionEvent(short action) {
            this.action = action;
        }
    }
}
