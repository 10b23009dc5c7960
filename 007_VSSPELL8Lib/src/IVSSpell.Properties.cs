namespace VSSPELL8Lib {
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// The properties of IVSSpell that the Ax wrapper reads and writes, with the DispIds that the
    /// wrapper gives them, and Suggestion, which the wrapper reads by index (its DispId is the free one
    /// next to the other indexed lists, IgnoreAll, ChangeAll and ChangeAllTo at 49 to 51).
    /// </summary>
    public partial interface IVSSpell {
        [DispId(666)]
        int _ConvInfo { get; set; }

        [DispId(-512)]
        stdole.IFontDisp DialogFont { get; set; }

        [DispId(0)]
        string Text { get; set; }

        [DispId(1)]
        string MainDictFile { get; set; }

        [DispId(2)]
        int SelStart { get; set; }

        [DispId(3)]
        int SelLength { get; set; }

        [DispId(4)]
        int Start { get; set; }

        [DispId(6)]
        int SuggestionCount { get; }

        [DispId(7)]
        string CustomDictFile { get; set; }

        [DispId(8)]
        string CheckWord { get; set; }

        [DispId(9)]
        int IgnoreAllCount { get; }

        [DispId(10)]
        int ChangeAllCount { get; }

        [DispId(11)]
        bool IgnoreWord { set; }

        [DispId(12)]
        bool IgnoreAllWord { set; }

        [DispId(13)]
        string ChangeWord { set; }

        [DispId(14)]
        string ChangeAllToWord { set; }

        [DispId(15)]
        bool ClearChangeAll { set; }

        [DispId(16)]
        bool ClearIgnoreAll { set; }

        [DispId(17)]
        string AddCustomWord { set; }

        [DispId(18)]
        int DialogLeft { get; set; }

        [DispId(19)]
        int DialogTop { get; set; }

        [DispId(20)]
        int LastSpellError { get; set; }

        [DispId(21)]
        int DictionaryLanguage { get; }

        [DispId(22)]
        int IntegerTag { get; set; }

        [DispId(23)]
        bool DontCorrectText { get; set; }

        [DispId(24)]
        int WordCount { get; }

        [DispId(25)]
        int WordsPerMinute { get; }

        [DispId(26)]
        int AutoLinkHwnd { get; set; }

        [DispId(27)]
        int AverageWordLength { get; }

        [DispId(28)]
        int BadWordCount { get; }

        [DispId(29)]
        int DictionaryVersion { get; }

        [DispId(30)]
        bool DictionaryIsProtected { get; }

        [DispId(31)]
        string CustomDictFile2 { get; set; }

        [DispId(32)]
        string CustomDictFile3 { get; set; }

        [DispId(33)]
        string CustomDictFile4 { get; set; }

        [DispId(34)]
        string CustomDictFile5 { get; set; }

        [DispId(35)]
        int WhichCustomDict { get; set; }

        [DispId(36)]
        string DialogChangedWord { get; set; }

        [DispId(37)]
        bool Suggest { get; set; }

        [DispId(38)]
        BadWordDialogConstants BadWordDialog { get; set; }

        [DispId(39)]
        string DialogTitle { get; set; }

        [DispId(40)]
        string OptionBtnCaption { get; set; }

        [DispId(41)]
        bool OptionBtnVisible { get; set; }

        [DispId(42)]
        bool IgnoreWithNumbers { get; set; }

        [DispId(43)]
        bool IgnoreInUpperCase { get; set; }

        [DispId(44)]
        bool IgnoreInMixedCase { get; set; }

        [DispId(45)]
        bool AddBtnVisible { get; set; }

        [DispId(46)]
        bool CheckSpelling { get; set; }

        [DispId(47)]
        bool HelpBtnVisible { get; set; }

        [DispId(52)]
        CommonWordCacheConstants CommonWordCache { get; set; }

        [DispId(57)]
        TypingErrorActionConstants TypingErrorAction { get; set; }

        [DispId(58), ComAliasName("stdole.OLE_COLOR")]
        uint UnderlineColor { get; set; }

        [DispId(59)]
        UnderlineStyleConstants UnderlineStyle { get; set; }

        [DispId(62)]
        int CaretPosX { get; }

        [DispId(63)]
        int CaretPosY { get; }

        [DispId(64)]
        bool CustomDictListVisible { get; set; }

        [DispId(48)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName]
        string get_Suggestion(int Index);
    }

    /// <summary>
    /// The same members on the coclass, which forwards each to the COM object.
    /// </summary>
    public partial class VSSpellClass {
        [DispId(666)]
        public virtual extern int _ConvInfo { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(-512)]
        public virtual extern stdole.IFontDisp DialogFont { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(0)]
        public virtual extern string Text { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(1)]
        public virtual extern string MainDictFile { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(2)]
        public virtual extern int SelStart { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(3)]
        public virtual extern int SelLength { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(4)]
        public virtual extern int Start { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(6)]
        public virtual extern int SuggestionCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(7)]
        public virtual extern string CustomDictFile { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(8)]
        public virtual extern string CheckWord { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(9)]
        public virtual extern int IgnoreAllCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(10)]
        public virtual extern int ChangeAllCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(11)]
        public virtual extern bool IgnoreWord { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(12)]
        public virtual extern bool IgnoreAllWord { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(13)]
        public virtual extern string ChangeWord { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(14)]
        public virtual extern string ChangeAllToWord { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(15)]
        public virtual extern bool ClearChangeAll { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(16)]
        public virtual extern bool ClearIgnoreAll { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(17)]
        public virtual extern string AddCustomWord { [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(18)]
        public virtual extern int DialogLeft { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(19)]
        public virtual extern int DialogTop { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(20)]
        public virtual extern int LastSpellError { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(21)]
        public virtual extern int DictionaryLanguage { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(22)]
        public virtual extern int IntegerTag { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(23)]
        public virtual extern bool DontCorrectText { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(24)]
        public virtual extern int WordCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(25)]
        public virtual extern int WordsPerMinute { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(26)]
        public virtual extern int AutoLinkHwnd { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(27)]
        public virtual extern int AverageWordLength { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(28)]
        public virtual extern int BadWordCount { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(29)]
        public virtual extern int DictionaryVersion { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(30)]
        public virtual extern bool DictionaryIsProtected { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(31)]
        public virtual extern string CustomDictFile2 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(32)]
        public virtual extern string CustomDictFile3 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(33)]
        public virtual extern string CustomDictFile4 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(34)]
        public virtual extern string CustomDictFile5 { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(35)]
        public virtual extern int WhichCustomDict { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(36)]
        public virtual extern string DialogChangedWord { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(37)]
        public virtual extern bool Suggest { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(38)]
        public virtual extern BadWordDialogConstants BadWordDialog { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(39)]
        public virtual extern string DialogTitle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(40)]
        public virtual extern string OptionBtnCaption { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(41)]
        public virtual extern bool OptionBtnVisible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(42)]
        public virtual extern bool IgnoreWithNumbers { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(43)]
        public virtual extern bool IgnoreInUpperCase { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(44)]
        public virtual extern bool IgnoreInMixedCase { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(45)]
        public virtual extern bool AddBtnVisible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(46)]
        public virtual extern bool CheckSpelling { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(47)]
        public virtual extern bool HelpBtnVisible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(52)]
        public virtual extern CommonWordCacheConstants CommonWordCache { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(57)]
        public virtual extern TypingErrorActionConstants TypingErrorAction { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(58), ComAliasName("stdole.OLE_COLOR")]
        public virtual extern uint UnderlineColor { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(59)]
        public virtual extern UnderlineStyleConstants UnderlineStyle { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(62)]
        public virtual extern int CaretPosX { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(63)]
        public virtual extern int CaretPosY { [MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(64)]
        public virtual extern bool CustomDictListVisible { [MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall)] set; }

        [DispId(48)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName]
        public virtual extern string get_Suggestion(int Index);
    }
}
