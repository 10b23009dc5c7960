using System.Windows.Forms;


namespace AxVSSPELL8Lib {
    public class _IVSSpellEvents_SuggestionEvent {
        
        public short problem;
        
        /// <summary>
        /// Copied back to the control along with problem after the handlers run.
        /// </summary>
        public short cancel;
        
        public _IVSSpellEvents_SuggestionEvent(short problem, short cancel) {
            this.problem = problem;
            this.cancel = cancel;
        }
    }
}
