using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_BadWordEvent {
        
        /// <summary>
        /// Handlers may change this; the final value goes back to the control.
        /// </summary>
        public short problem;
        
        public _IVSSpellEvents_BadWordEvent(short problem) {
            this.problem = problem;
        }
    }
}
