/*
 * Numbered choices for the bad-word dialog: 0 means none, 1 through 4 pick a language.
 */
namespace VSSPELL8Lib {
    public enum BadWordDialogConstants {
        vsspellNoDialog = 0,
        vsspellEnglishDialog = 1,
        vsspellSpanishDialog = 2,
        vsspellGermanDialog = 3,
        vsspellFrenchDialog = 4,
    }
}
