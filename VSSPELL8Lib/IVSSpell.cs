/*
 * Declares the dual COM interface through which managed code drives the spell-checking object:
 * read-write settings, read-only counts such as WordCount and BadWordCount, word-list calls such
 * as AddIgnoreAll and AddChangeAll, and parameterless or handle-taking commands such as CheckText,
 * CheckWindow and CheckTyping. None of these members has a managed body, so every call crosses
 * into the COM object. It reaches that object either through the vtable slot given by its position
 * or, late-bound, through IDispatch with its DispId. Strings cross as BSTRs, bools as
 * VARIANT_BOOLs and enums as their underlying int, and VSSpellClass implements this interface so
 * its instances can be cast to IVSSpell.
 */
namespace VSSPELL8Lib {
    /// <summary>
    /// Dual interface, so calls can go through the vtable or by DispId; members must stay in this
    /// order and keep these DispIds.
    /// </summary>
    [System.Runtime.InteropServices.ComImport]
    [System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDual | System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable)]
    [System.Runtime.InteropServices.GuidAttribute("3BBD30C1-E467-4EC9-9DC4-8A8D22E85FE0")]
    public interface IVSSpell {
        /// <summary>
        /// DispId -552 is the standard DISPID_ABOUTBOX; the member is hidden from type-library
        /// browsers.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-552)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.InteropServices.TypeLibFuncAttribute(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden)]
        void About();
        
        /// <summary>
        /// DialogFont and let_DialogFont share DispId -512; over IDispatch the two setters are told
        /// apart by the invoke flags rather than by the id, so changing the id on one of them
        /// breaks late-bound font assignment.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-512)]
        stdole.IFontDisp DialogFont { get; set; }
        
        /// <summary>
        /// DispId -512 is the standard DISPID_FONT; let_ is a put-by-value property setter taking
        /// an OLE font.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(-512)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        void let_DialogFont([System.Runtime.InteropServices.InAttribute()] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] [System.Runtime.InteropServices.ComAliasNameAttribute("stdole.IFontDisp")] stdole.IFontDisp pVal);
        
        /// <summary>
        /// DispId 0 is DISPID_VALUE, which makes Text the default member: a late-bound caller that
        /// reads or assigns the object itself, without naming a member, reaches this property.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(0)]
        string Text { get; set; }
        
        /// <summary>
        /// On a COM interface a string is marshalled as a BSTR by default, so a managed null goes
        /// across as a null BSTR pointer rather than as an empty string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(1)]
        string MainDictFile { get; set; }
        
        /// <summary>
        /// SelStart and SelLength are plain 32-bit ints; the interop layer passes any assigned
        /// value through, negatives included, so any range check can only happen inside the COM
        /// object.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(2)]
        int SelStart { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(3)]
        int SelLength { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(4)]
        int Start { get; set; }
        
        /// <summary>
        /// No member of this interface uses DispId 5, so the ids are not contiguous here; a
        /// late-bound caller must take each id from its attribute and cannot count it from the
        /// member's position.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(6)]
        int SuggestionCount { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(7)]
        string CustomDictFile { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(8)]
        string CheckWord { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(9)]
        int IgnoreAllCount { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(10)]
        int ChangeAllCount { get; }
        
        /// <summary>
        /// IgnoreWord, IgnoreAllWord, ClearChangeAll and ClearIgnoreAll are write-only bools: C#
        /// code can assign them but cannot read them. Each value travels as a VARIANT_BOOL, with
        /// true sent as -1 and false as 0.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(11)]
        bool IgnoreWord { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(12)]
        bool IgnoreAllWord { set; }
        
        /// <summary>
        /// ChangeWord, ChangeAllToWord and AddCustomWord are write-only strings, so a value passed
        /// in cannot be read back through the same member.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(13)]
        string ChangeWord { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(14)]
        string ChangeAllToWord { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(15)]
        bool ClearChangeAll { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(16)]
        bool ClearIgnoreAll { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(17)]
        string AddCustomWord { set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(18)]
        int DialogLeft { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(19)]
        int DialogTop { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(20)]
        int LastSpellError { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(21)]
        int DictionaryLanguage { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(22)]
        int IntegerTag { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(23)]
        bool DontCorrectText { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(24)]
        int WordCount { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(25)]
        int WordsPerMinute { get; }
        
        /// <summary>
        /// This handle has the same 32-bit int width as the hWnd parameters of CheckWindow and
        /// CheckTyping, so a handle stored here and one passed to those methods are narrowed in the
        /// same way.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(26)]
        int AutoLinkHwnd { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(27)]
        int AverageWordLength { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(28)]
        int BadWordCount { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(29)]
        int DictionaryVersion { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(30)]
        bool DictionaryIsProtected { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(31)]
        string CustomDictFile2 { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(32)]
        string CustomDictFile3 { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(33)]
        string CustomDictFile4 { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(34)]
        string CustomDictFile5 { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(35)]
        int WhichCustomDict { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(36)]
        string DialogChangedWord { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(37)]
        bool Suggest { get; set; }
        
        /// <summary>
        /// The getter casts the raw int from the COM object to the enum. A value outside the five
        /// named members, for example 7, therefore arrives without error and simply matches none of
        /// them.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(38)]
        BadWordDialogConstants BadWordDialog { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(39)]
        string DialogTitle { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(40)]
        string OptionBtnCaption { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(41)]
        bool OptionBtnVisible { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(42)]
        bool IgnoreWithNumbers { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(43)]
        bool IgnoreInUpperCase { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(44)]
        bool IgnoreInMixedCase { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(45)]
        bool AddBtnVisible { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(46)]
        bool CheckSpelling { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(47)]
        bool HelpBtnVisible { get; set; }
        
        /// <summary>
        /// Indexed read of a suggestion; DispId 48 is the free one before the other indexed lists.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(48)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.SpecialName]
        string get_Suggestion(int Index);
        
        /// <summary>
        /// Indexed read of the ignore-all list, returned as a BSTR that is marshalled to a managed
        /// string.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(49)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        string get_IgnoreAll(int Index);
        
        /// <summary>
        /// The ChangeAll and ChangeAllTo getters take the same Index to read one word and its
        /// replacement.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(50)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        string get_ChangeAll(int Index);
        
        /// <summary>
        /// The BSTR returned here is copied into a new managed string and then freed by the
        /// marshaller, so the caller has nothing to release.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(51)]
        [return: System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [System.Runtime.CompilerServices.SpecialName]
        string get_ChangeAllTo(int Index);
        
        /// <summary>
        /// CommonWordCacheConstants names only 0 to 2, but the enum crosses as an int, so any other
        /// cast value is passed to the COM object unchecked.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(52)]
        CommonWordCacheConstants CommonWordCache { get; set; }
        
        /// <summary>
        /// This interface is not marked PreserveSig, so a failure HRESULT from this call, as from
        /// any member here, is turned by the runtime into a managed exception instead of being
        /// returned.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(53)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void Clear();
        
        /// <summary>
        /// CheckText takes no parameters, so any input it uses must come from properties set on the
        /// object before the call.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(54)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckText();
        
        /// <summary>
        /// The handle is passed as a 32-bit int, so a window handle wider than 32 bits would not
        /// fit in it.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(55)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckWindow(int hWnd);
        
        /// <summary>
        /// Starts checking as the user types in the given window; the results arrive through the
        /// TypingOK and TypingError events.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(56)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void CheckTyping(int hWnd);
        
        /// <summary>
        /// The enum crosses as an int. Because TypingErrorActionConstants has no [Flags] attribute,
        /// ToString on 3 prints vsspellBeepAndUnderline, because that value is named, while an
        /// unnamed value such as 5 prints as 5.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(57)]
        TypingErrorActionConstants TypingErrorAction { get; set; }
        
        /// <summary>
        /// OLE_COLOR holds an RGB value as 0x00BBGGRR when the high byte is 0. Pure red is
        /// therefore 0x000000FF (255) and pure green is 0x0000FF00 (65280).
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(58), System.Runtime.InteropServices.ComAliasNameAttribute("stdole.OLE_COLOR")]
        uint UnderlineColor { get; set; }
        
        [System.Runtime.InteropServices.DispIdAttribute(59)]
        UnderlineStyleConstants UnderlineStyle { get; set; }
        
        /// <summary>
        /// The marshaller builds a BSTR for Word before the call and frees it once the call
        /// returns.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(60)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddIgnoreAll([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Word);
        
        /// <summary>
        /// Adds a pair: Word is replaced by ChangeTo, and both are marshalled as BSTRs.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(61)]
        [System.Runtime.CompilerServices.MethodImplAttribute(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        void AddChangeAll([System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string Word, [System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)] string ChangeTo);
        
        [System.Runtime.InteropServices.DispIdAttribute(62)]
        int CaretPosX { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(63)]
        int CaretPosY { get; }
        
        [System.Runtime.InteropServices.DispIdAttribute(64)]
        bool CustomDictListVisible { get; set; }
        
        /// <summary>
        /// DispId 666 lies far from the run of 0 to 64 used by the other members; a late-bound
        /// caller has to use exactly this id to reach the property.
        /// </summary>
        [System.Runtime.InteropServices.DispIdAttribute(666)]
        int _ConvInfo { get; set; }
    }
}
