/*
 * Codes for how a typing error is signalled; beep-and-underline is 3, the sum of beep and
 * underline.
 */
namespace VSSPELL8Lib {
    public enum TypingErrorActionConstants {
        
        vsspellNoAction = 0,
        
        vsspellBeep = 1,
        
        vsspellUnderline = 2,
        
        vsspellBeepAndUnderline = 3,
    }
}
