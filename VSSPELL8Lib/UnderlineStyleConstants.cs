/*
 * Underline styles numbered 0 to 4: none, invert, single, double and wiggly.
 */
namespace VSSPELL8Lib {
    public enum UnderlineStyleConstants {
        
        vsspellULNone = 0,
        
        vsspellULInvert = 1,
        
        vsspellULSingle = 2,
        
        vsspellULDouble = 3,
        
        vsspellULWiggly = 4,
    }
}
