/*
 * Picks either no common-word cache (0) or an English or Spanish one.
 */
namespace VSSPELL8Lib {
    public enum CommonWordCacheConstants {
        
        vsspellNoCommonCache = 0,
        
        vsspellEnglishCommonCache = 1,
        
        vsspellSpanishCommonCache = 2,
    }
}
