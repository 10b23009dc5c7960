/*
 * Hosts a COM spelling component as a Windows Forms control by deriving from AxHost and forwarding
 * nearly every property and method to the IVSSpell interface held in the ocx field. AxHost drives
 * the order of calls: once the ActiveX object exists, AttachInterfaces casts it into ocx;
 * CreateSink connects a multicaster to the control's _IVSSpellEvents connection point and keeps
 * the resulting cookie; DetachSink later disconnects that cookie. Every property accessor and
 * method except Text throws InvalidActiveXStateException while ocx is null, so they work only
 * after AttachInterfaces has run. Ten internal RaiseOn methods pass events on to the matching
 * public .NET events.
 */
using System;
using System.Runtime.InteropServices;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using System.Security.Permissions;
using VSSPELL8Lib;

namespace AxVSSPELL8Lib
{
    /// <summary>
    ///  Wraps an ActiveX control and makes it appear as if it were a full-fledged .NET class. 
    /// </summary>
    [DefaultProperty("Text"), DefaultEvent("BadWord"), ClsidAttribute("{d171451b-94cb-4952-98e9-77d25f23f10d}"), DesignTimeVisible(true)]
    public class AxVSSpell
        : AxHost
    {
        // OCX properties
        private IVSSpell ocx = null;

        // VS_NOTIFY_CONNECT properties
        #pragma warning disable 67
        private AxVSSpellEventMulticaster eventMulticaster = null;
        /// <summary>
        /// Holds the live connection between the multicaster and the control's event source; it is
        /// set only by CreateSink and used only by DetachSink, and stays null if CreateSink fails
        /// before the connection is made.
        /// </summary>
        private ConnectionPointCookie cookie = null;

        /// <summary>
        /// Initializes a new instance of AxVSSpell.
        /// </summary>
        public AxVSSpell() : base("d171451b-94cb-4952-98e9-77d25f23f10d")
        {
            // Registers About as the handler AxHost calls when the host asks for the control's
            // about box; that call throws if the COM object has not been attached yet, because
            // About checks ocx like every other forwarder.
            SetAboutBoxDelegate(new AboutBoxDelegate(About));
        }
        
        // _ConvInfo Property                                  
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(666)]
        public virtual int _ConvInfo
        {
            // Browsable(false) keeps this raw integer out of the property grid, while DispId(666)
            // ties it to that member of the COM dispatch interface so late-bound callers reach the
            // same property.
            get
            {
                // This guard recurs in every forwarder below: ocx is null until AttachInterfaces
                // succeeds, and also stays null if the cast there failed, so any access made
                // before the COM object exists fails with InvalidActiveXStateException naming the
                // member and whether it was a get, a set or a method call.
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("_ConvInfo",AxHost.ActiveXInvokeKind.PropertyGet);
                // The value is read live from the COM object on each access; the wrapper keeps no
                // cached copy, so two reads can differ if the control changes it in between.
                return ocx._ConvInfo;
            }
            // The setter applies the same null guard but tags the exception with PropertySet,
            // letting a caller tell a failed read from a failed write.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("_ConvInfo",AxHost.ActiveXInvokeKind.PropertySet);
                ocx._ConvInfo = value;
            }
        }                                   
        
        // DialogFont Property
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DispId(-512), ComAliasName("stdole.IFontDisp")]
        public virtual Font DialogFont
        {
            // The COM side stores the font as an OLE font object, so both accessors convert
            // between that and System.Drawing.Font on every call rather than keeping a converted
            // copy.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogFont",AxHost.ActiveXInvokeKind.PropertyGet);
                // GetFontFromIFont is an AxHost helper that builds a new managed Font from the OLE
                // font, so each read returns a fresh Font object rather than one shared with the
                // control.
                return GetFontFromIFont(ocx.DialogFont);
            }
            set
            {
                if (ocx == null) 
                    throw new AxHost.InvalidActiveXStateException("DialogFont",AxHost.ActiveXInvokeKind.PropertySet);
                // GetIFontFromFont returns an object, so an explicit cast to stdole.IFontDisp is
                // needed to match the interface's property type named by the ComAliasName
                // attribute above.
                ocx.DialogFont = (stdole.IFontDisp)GetIFontFromFont(value);
            }
        }   
                 
        // Text Property                                  
        /// <summary>
        /// Gets or sets the text associated with this control.
        /// </summary>
        [DispId(0), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(true)]
        public override string Text
        {
            // Text is the only property that tolerates a missing COM object: it falls back to the
            // copy kept by the base Control instead of throwing.
            get
            {
                // PropsValid is AxHost's check that the control's properties may be read at this
                // moment; both it and a non-null ocx are needed before the live COM value is used.
                if (ocx != null && PropsValid())
                {
                    return ocx.Text;
                }
                else
                {
                    // Reached before the COM object exists or while AxHost says properties aren't
                    // valid; it returns whatever was last stored by the setter through base.Text.
                    return base.Text;
                }
            }
            // The setter writes both copies so the getter's fallback path returns the same string
            // as the COM object would.
            set
            {           
                // Storing in base.Text happens first and unconditionally, so a value assigned
                // before the control is created is still readable through the fallback path of the
                // getter.
                base.Text = value;
                // Unlike the other setters, a null ocx is not an error here; the value is simply
                // kept only in the base class copy, and the setter shown does not send it to the
                // COM object later.
                if (ocx != null)
                {
                    ocx.Text = value;
                }
            }
        }                               
        
        // MainDictFile Property
        /// <summary>
        /// Gets or sets the main dict file.
        /// </summary>
        [DispId(1), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string MainDictFile
        {
            // The file name string is passed straight through; the wrapper doesn't check that the
            // path exists or is non-empty, so any such failure comes from the COM object itself.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MainDictFile",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.MainDictFile;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("MainDictFile",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.MainDictFile = value;
            }
        }                                   
        
        // SelStart Property
        /// <summary>
        /// Gets or sets the sel start.
        /// </summary>
        [DispId(2), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int SelStart
        {
            // No range checking happens in the wrapper: a value such as -1 or one past the end of
            // Text reaches the COM object unchanged, and any rejection surfaces as a COM
            // exception.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStart",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelStart;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelStart",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelStart = value;
            }
        }                                   
        
        // SelLength Property
        /// <summary>
        /// Gets or sets the sel length.
        /// </summary>
        [DispId(3), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int SelLength
        {
            // Paired with SelStart; the wrapper does not check that start plus length stays within
            // Text, for example start 10 with length 50 on a 20-character text is forwarded as
            // given.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelLength",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SelLength;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SelLength",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.SelLength = value;
            }
        }                                   
        
        // Start Property
        /// <summary>
        /// Gets or sets the start.
        /// </summary>
        [DispId(4), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int Start
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Start",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Start;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Start",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Start = value;
            }
        }                                   
        
        // SuggestionCount Property
        /// <summary>
        /// Gets the suggestion count.
        /// </summary>
        [DispId(6), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int SuggestionCount
        {
            // Read-only: with no setter, assigning it does not compile. The get_Suggestion method
            // below takes an index, and the wrapper doesn't compare that index with this count.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("SuggestionCount",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.SuggestionCount;
            }
        }                                   
        
        // CustomDictFile Property
        /// <summary>
        /// Gets or sets the custom dict file.
        /// </summary>
        [DispId(7), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CustomDictFile
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictFile;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictFile = value;
            }
        }                                   
        
        // CheckWord Property
        /// <summary>
        /// Gets or sets the check word.
        /// </summary>
        [DispId(8), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CheckWord
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CheckWord",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CheckWord;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CheckWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CheckWord = value;
            }
        }                                   
        
        // IgnoreAllCount Property
        /// <summary>
        /// Gets the ignore all count.
        /// </summary>
        [DispId(9), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int IgnoreAllCount
        {
            // Read-only count read live from the COM object; get_IgnoreAll takes an index but the
            // wrapper does not check it against this value.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreAllCount",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IgnoreAllCount;
            }
        }                                   
        
        // ChangeAllCount Property
        /// <summary>
        /// Gets the change all count.
        /// </summary>
        [DispId(10), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int ChangeAllCount
        {
            // Read-only count; the get_ChangeAll and get_ChangeAllTo methods take an index, and
            // neither is bounded by this value in the wrapper.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ChangeAllCount",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.ChangeAllCount;
            }
        }                                   
        
        // IgnoreWord Property
        /// <summary>
        /// Sets the ignore word.
        /// </summary>
        [DispId(11), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual bool IgnoreWord
        {
            // Write-only: there is no getter, so the value can't be read back through the wrapper,
            // and Browsable(false) keeps it out of the property grid, where a write-only property
            // could not be shown.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IgnoreWord = value;
            }
        }                                   
        
        // IgnoreAllWord Property
        /// <summary>
        /// Sets the ignore all word.
        /// </summary>
        [DispId(12), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual bool IgnoreAllWord
        {
            // Write-only like IgnoreWord; each assignment is forwarded even if the same value was
            // set before, since the wrapper keeps no state to compare against.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreAllWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IgnoreAllWord = value;
            }
        }                                   
        
        // ChangeWord Property
        /// <summary>
        /// Sets the change word.
        /// </summary>
        [DispId(13), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual string ChangeWord
        {
            // Write-only string; a null or empty string is passed unchanged to the COM object,
            // which decides how to handle it.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ChangeWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ChangeWord = value;
            }
        }                                   
        
        // ChangeAllToWord Property
        /// <summary>
        /// Sets the change all to word.
        /// </summary>
        [DispId(14), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual string ChangeAllToWord
        {
            // Write-only; separate from the AddChangeAll method further down, which passes both
            // the word and its replacement in a single call.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ChangeAllToWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ChangeAllToWord = value;
            }
        }                                   
        
        // ClearChangeAll Property
        /// <summary>
        /// Sets the clear change all.
        /// </summary>
        [DispId(15), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual bool ClearChangeAll
        {
            // Write-only boolean forwarded on each set; reading it back is impossible through this
            // wrapper because no getter exists.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ClearChangeAll",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ClearChangeAll = value;
            }
        }                                   
        
        // ClearIgnoreAll Property
        /// <summary>
        /// Sets the clear ignore all.
        /// </summary>
        [DispId(16), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual bool ClearIgnoreAll
        {
            // Write-only, mirroring ClearChangeAll; the IgnoreAllCount property is the readable
            // value on the same side of the interface.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("ClearIgnoreAll",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.ClearIgnoreAll = value;
            }
        }                                   
        
        // AddCustomWord Property
        /// <summary>
        /// Sets the add custom word.
        /// </summary>
        [DispId(17), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), Browsable(false)]
        public virtual string AddCustomWord
        {
            // Write-only string; the AddIgnoreAll method below takes a word as an argument instead
            // of through a property.
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AddCustomWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AddCustomWord = value;
            }
        }                                   
        
        // DialogLeft Property
        /// <summary>
        /// Gets or sets the dialog left.
        /// </summary>
        [DispId(18), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int DialogLeft
        {
            // Plain integer forwarded both ways; the wrapper applies no unit conversion or
            // screen-bounds check, so negative or off-screen values reach the COM object as given.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogLeft",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DialogLeft;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogLeft",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DialogLeft = value;
            }
        }                                   
        
        // DialogTop Property
        /// <summary>
        /// Gets or sets the dialog top.
        /// </summary>
        [DispId(19), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int DialogTop
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogTop",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DialogTop;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogTop",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DialogTop = value;
            }
        }                                   
        
        // LastSpellError Property
        /// <summary>
        /// Gets or sets the last spell error.
        /// </summary>
        [DispId(20), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int LastSpellError
        {
            // Readable and writable, so callers can also set it through the wrapper; the value is
            // stored by the COM object, not here.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastSpellError",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.LastSpellError;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("LastSpellError",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.LastSpellError = value;
            }
        }                                   
        
        // DictionaryLanguage Property
        /// <summary>
        /// Gets the dictionary language.
        /// </summary>
        [DispId(21), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int DictionaryLanguage
        {
            // Read-only integer taken straight from the COM object; the wrapper attaches no
            // meaning or mapping to the number it returns.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DictionaryLanguage",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DictionaryLanguage;
            }
        }                                   
        
        // IntegerTag Property
        /// <summary>
        /// Gets or sets the integer tag.
        /// </summary>
        [DispId(22), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int IntegerTag
        {
            // Stored entirely on the COM side; the wrapper adds no behaviour, so the value is
            // whatever the caller last set there or the control's default.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IntegerTag",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IntegerTag;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IntegerTag",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IntegerTag = value;
            }
        }                                   
        
        // DontCorrectText Property
        /// <summary>
        /// Gets or sets the dont correct text.
        /// </summary>
        [DispId(23), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool DontCorrectText
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DontCorrectText",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DontCorrectText;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DontCorrectText",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DontCorrectText = value;
            }
        }                                   
        
        // WordCount Property
        /// <summary>
        /// Gets the word count.
        /// </summary>
        [DispId(24), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int WordCount
        {
            // Read-only and recomputed by the COM object on each access; the wrapper neither
            // caches nor resets it.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("WordCount",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.WordCount;
            }
        }                                   
        
        // WordsPerMinute Property
        /// <summary>
        /// Gets the words per minute.
        /// </summary>
        [DispId(25), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int WordsPerMinute
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("WordsPerMinute",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.WordsPerMinute;
            }
        }                                   
        
        // AutoLinkHwnd Property
        /// <summary>
        /// Gets or sets the auto link hwnd.
        /// </summary>
        [DispId(26), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int AutoLinkHwnd
        {
            // Typed as int because that is how the COM interface declares it, so a caller holding
            // a Control.Handle as IntPtr must convert it, for example with ToInt32, before
            // assigning.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoLinkHwnd",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AutoLinkHwnd;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AutoLinkHwnd",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AutoLinkHwnd = value;
            }
        }                                   
        
        /// <summary>
        /// Gets the average word length.
        /// </summary>
        [DispId(27), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int AverageWordLength
        {
            // Read-only integer returned as the COM object computes it; no rounding or conversion
            // happens in the wrapper.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AverageWordLength",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AverageWordLength;
            }
        }                                   
        
        // BadWordCount Property
        /// <summary>
        /// Gets the bad word count.
        /// </summary>
        [DispId(28), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int BadWordCount
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BadWordCount",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BadWordCount;
            }
        }                                   
        
        // DictionaryVersion Property
        /// <summary>
        /// Gets the dictionary version.
        /// </summary>
        [DispId(29), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int DictionaryVersion
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DictionaryVersion",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DictionaryVersion;
            }
        }                                   
        
        // DictionaryIsProtected Property
        /// <summary>
        /// Gets the dictionary is protected.
        /// </summary>
        [DispId(30), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool DictionaryIsProtected
        {
            // Read-only flag from the COM object; the wrapper reads it afresh on every access.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DictionaryIsProtected",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DictionaryIsProtected;
            }
        }                                   
        
        // CustomDictFile2 Property
        /// <summary>
        /// Gets or sets the custom dict file2.
        /// </summary>
        [DispId(31), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CustomDictFile2
        {
            // Each of the numbered custom dictionary file properties is a separate COM member with
            // its own DispId, from 31 to 34 here, and all forward their string unchanged.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile2",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictFile2;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile2",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictFile2 = value;
            }
        }                                   
        
        // CustomDictFile3 Property
        /// <summary>
        /// Gets or sets the custom dict file3.
        /// </summary>
        [DispId(32), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CustomDictFile3
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile3",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictFile3;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile3",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictFile3 = value;
            }
        }                                   
        
        // CustomDictFile4 Property
        /// <summary>
        /// Gets or sets the custom dict file4.
        /// </summary>
        [DispId(33), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CustomDictFile4
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile4",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictFile4;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile4",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictFile4 = value;
            }
        }                                   
        
        // CustomDictFile5 Property
        /// <summary>
        /// Gets or sets the custom dict file5.
        /// </summary>
        [DispId(34), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string CustomDictFile5
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile5",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictFile5;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictFile5",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictFile5 = value;
            }
        }                                   
        
        // WhichCustomDict Property
        /// <summary>
        /// Gets or sets the which custom dict.
        /// </summary>
        [DispId(35), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int WhichCustomDict
        {
            // Integer forwarded both ways without a range check, so any value, including 0 or a
            // negative number, reaches the COM object unchanged.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("WhichCustomDict",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.WhichCustomDict;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("WhichCustomDict",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.WhichCustomDict = value;
            }
        }                                   
        
        // DialogChangedWord Property
        /// <summary>
        /// Gets or sets the dialog changed word.
        /// </summary>
        [DispId(36), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string DialogChangedWord
        {
            // Unlike most word properties this one has both a getter and a setter, so the caller
            // can read the value and also overwrite it.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogChangedWord",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DialogChangedWord;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogChangedWord",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DialogChangedWord = value;
            }
        }                                   
        
        // Suggest Property
        /// <summary>
        /// Gets or sets the suggest.
        /// </summary>
        [DispId(37), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool Suggest
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Suggest",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.Suggest;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("Suggest",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.Suggest = value;
            }
        }                                   
        
        // BadWordDialog Property
        /// <summary>
        /// Gets or sets the bad word dialog.
        /// </summary>
        [DispId(38), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual BadWordDialogConstants BadWordDialog
        {
            // The enum type comes from the VSSPELL8Lib interop library; an integer cast to it that
            // matches none of its named values is still forwarded, since the wrapper performs no
            // Enum.IsDefined check.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BadWordDialog",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.BadWordDialog;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("BadWordDialog",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.BadWordDialog = value;
            }
        }                                   
        
        // DialogTitle Property
        /// <summary>
        /// Gets or sets the dialog title.
        /// </summary>
        [DispId(39), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string DialogTitle
        {
            // String forwarded unchanged in both directions; a null is handed to the COM object as
            // is.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogTitle",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.DialogTitle;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("DialogTitle",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.DialogTitle = value;
            }
        }                                   
        
        // OptionBtnCaption Property
        /// <summary>
        /// Gets or sets the option button caption.
        /// </summary>
        [DispId(40), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual string OptionBtnCaption
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OptionBtnCaption",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OptionBtnCaption;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OptionBtnCaption",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.OptionBtnCaption = value;
            }
        }                                   
        
        // OptionBtnVisible Property
        /// <summary>
        /// Gets or sets the option button visible.
        /// </summary>
        [DispId(41), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool OptionBtnVisible
        {
            // Boolean forwarded both ways; it is kept separate from OptionBtnCaption, so setting
            // the caption does not change this flag.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OptionBtnVisible",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.OptionBtnVisible;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("OptionBtnVisible",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.OptionBtnVisible = value;
            }
        }                                   
        
        // IgnoreWithNumbers Property
        /// <summary>
        /// Gets or sets the ignore with numbers.
        /// </summary>
        [DispId(42), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IgnoreWithNumbers
        {
            // The three ignore flags that follow are independent COM properties; setting one here
            // does not touch the others.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreWithNumbers",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IgnoreWithNumbers;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreWithNumbers",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IgnoreWithNumbers = value;
            }
        }                                   
        
        // IgnoreInUpperCase Property
        /// <summary>
        /// Gets or sets the ignore in upper case.
        /// </summary>
        [DispId(43), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IgnoreInUpperCase
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreInUpperCase",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IgnoreInUpperCase;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreInUpperCase",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IgnoreInUpperCase = value;
            }
        }                                   
        
        // IgnoreInMixedCase Property
        /// <summary>
        /// Gets or sets the ignore in mixed case.
        /// </summary>
        [DispId(44), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool IgnoreInMixedCase
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreInMixedCase",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.IgnoreInMixedCase;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("IgnoreInMixedCase",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.IgnoreInMixedCase = value;
            }
        }                                   
        
        // AddBtnVisible Property
        /// <summary>
        /// Gets or sets the add button visible.
        /// </summary>
        [DispId(45), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool AddBtnVisible
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AddBtnVisible",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.AddBtnVisible;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("AddBtnVisible",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.AddBtnVisible = value;
            }
        }                                   
        
        // CheckSpelling Property
        /// <summary>
        /// Gets or sets the check spelling.
        /// </summary>
        [DispId(46), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool CheckSpelling
        {
            // Boolean with both getter and setter, read and written live on the COM object with no
            // local copy.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CheckSpelling",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CheckSpelling;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CheckSpelling",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CheckSpelling = value;
            }
        }                                   
        
        // HelpBtnVisible Property
        /// <summary>
        /// Gets or sets the help button visible.
        /// </summary>
        [DispId(47), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool HelpBtnVisible
        {
            // Boolean for the help button; clicks on that button arrive through the HelpBtnClick
            // event, which uses plain EventArgs.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HelpBtnVisible",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.HelpBtnVisible;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("HelpBtnVisible",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.HelpBtnVisible = value;
            }
        }                                   
        
        // CommonWordCache Property
        /// <summary>
        /// Gets or sets the common word cache.
        /// </summary>
        [DispId(52), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual CommonWordCacheConstants CommonWordCache
        {
            // Enum-typed like BadWordDialog; values pass through without validation in the
            // wrapper.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CommonWordCache",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CommonWordCache;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CommonWordCache",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CommonWordCache = value;
            }
        }                                   
        
        // TypingErrorAction Property
        /// <summary>
        /// Gets or sets the typing error action.
        /// </summary>
        [DispId(57), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual TypingErrorActionConstants TypingErrorAction
        {
            // Enum-typed; the TypingError and TypingOK events declared below are separate from
            // this setting and are raised no matter what is stored here.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TypingErrorAction",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.TypingErrorAction;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("TypingErrorAction",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.TypingErrorAction = value;
            }
        }                                   
        
        // UnderlineColor Property
        /// <summary>
        /// Gets or sets the underline color.
        /// </summary>
        [DispId(58), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), ComAliasName("System.UInt32")]
        public virtual Color UnderlineColor
        {
            // ComAliasName("System.UInt32") records that the COM side holds an unsigned OLE color,
            // so both accessors convert between that and System.Drawing.Color.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("UnderlineColor",AxHost.ActiveXInvokeKind.PropertyGet);
                // GetColorFromOleColor turns the stored value into a Color; an OLE color keeps red
                // in the low byte, so 0x000000FF comes back as red.
                return GetColorFromOleColor(ocx.UnderlineColor);
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("UnderlineColor",AxHost.ActiveXInvokeKind.PropertySet);
                // GetOleColorFromColor packs the Color into the OLE layout before it is sent; for
                // example Color.Red becomes 0x000000FF, with the alpha channel not carried into
                // the value.
                ocx.UnderlineColor = GetOleColorFromColor(value);
            }
        }                                   
        
        // UnderlineStyle Property
        /// <summary>
        /// Gets or sets the underline style.
        /// </summary>
        [DispId(59), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual UnderlineStyleConstants UnderlineStyle
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("UnderlineStyle",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.UnderlineStyle;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("UnderlineStyle",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.UnderlineStyle = value;
            }
        }                                   
        
        // CaretPosX Property
        /// <summary>
        /// Gets the caret pos x.
        /// </summary>
        [DispId(62), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int CaretPosX
        {
            // Read-only integer pair with CaretPosY; both come straight from the COM object, and
            // the wrapper converts no coordinates.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CaretPosX",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CaretPosX;
            }
        }                                   
        
        // CaretPosY Property
        /// <summary>
        /// Gets the caret pos y.
        /// </summary>
        [DispId(63), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual int CaretPosY
        {
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CaretPosY",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CaretPosY;
            }
        }                                   
        
        // CustomDictListVisible Property
        /// <summary>
        /// Gets or sets the custom dict list visible.
        /// </summary>
        [Browsable(false), DispId(64), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public virtual bool CustomDictListVisible
        {
            // Hidden from the property grid by Browsable(false), yet it keeps a getter and setter
            // for use from code.
            get
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictListVisible",AxHost.ActiveXInvokeKind.PropertyGet);
                return ocx.CustomDictListVisible;
            }
            set
            {
                if (ocx == null)
                    throw new AxHost.InvalidActiveXStateException("CustomDictListVisible",AxHost.ActiveXInvokeKind.PropertySet);
                ocx.CustomDictListVisible = value;
            }
        }
        /// <summary>
        /// Occurs when the control is typing okay.
        /// </summary>
        public event _IVSSpellEvents_TypingOKEventHandler TypingOK;
        /// <summary>
        /// Occurs when the control has a typing error.
        /// </summary>
        public event _IVSSpellEvents_TypingErrorEventHandler TypingError;
        /// <summary>
        /// Occurs when the control is checking (spelling).
        /// </summary>
        public event _IVSSpellEvents_CheckingEventHandler Checking;
        /// <summary>
        /// Occurs when the control has a dialog action.
        /// </summary>
        public event _IVSSpellEvents_DialogActionEventHandler DialogAction;
        /// <summary>
        /// Occurs when the control has a help button click.
        /// </summary>
        public event EventHandler HelpBtnClick;
        /// <summary>
        /// Occurs when the control has a suggestion.
        /// </summary>
        public event _IVSSpellEvents_SuggestionEventHandler SuggestionEvent;
        /// <summary>
        /// Occurs when the control has an option button click.
        /// </summary>
        public event EventHandler OptionBtnClick;
        /// <summary>
        /// Occurs when the control is complete.
        /// </summary>
        public event _IVSSpellEvents_CompleteEventHandler Complete;
        /// <summary>
        /// Occurs when the control has a change.
        /// </summary>
        public event EventHandler Changed;
        /// <summary>
        /// Occurs when the control has a bad word.
        /// </summary>
        public event _IVSSpellEvents_BadWordEventHandler BadWord;
        
        /// <summary>
        /// Invokes the Add Change All method on the control.
        /// </summary>
        public virtual void AddChangeAll( string word,  string changeTo)
        {
            // Same null guard as the properties but tagged as a method call, so the exception says
            // a method, not a property, was invoked too early.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("AddChangeAll",AxHost.ActiveXInvokeKind.MethodInvoke);
            // Both strings are handed over in one call; the wrapper doesn't check that they differ
            // or that either is non-empty.
            ocx.AddChangeAll( word,  changeTo);
        }
        /// <summary>
        /// Invokes the Add Ignore All method on the control.
        /// </summary>
        public virtual void AddIgnoreAll( string word)
        {
            // Single-word counterpart of AddChangeAll; the result can be inspected afterwards
            // through IgnoreAllCount and get_IgnoreAll.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("AddIgnoreAll",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.AddIgnoreAll( word);
        }
        
        /// <summary>
        /// Invokes the Check Typing method on the control.
        /// </summary>
        public virtual void CheckTyping( int hWnd)
        {
            // The window handle is an int, matching the COM signature, so a .NET handle must be
            // converted before the call; the wrapper doesn't check that the handle refers to a
            // live window.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("CheckTyping",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.CheckTyping( hWnd);
        }
        /// <summary>
        /// Invokes the Check Window method on the control.
        /// </summary>
        public virtual void CheckWindow( int hWnd)
        {
            // Takes a window handle as an int like CheckTyping; the wrapper only forwards it.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("CheckWindow",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.CheckWindow( hWnd);
        }
        /// <summary>
        /// Invokes the Check Text method on the control.
        /// </summary>
        public virtual void CheckText()
        {
            // Takes no arguments and just forwards the call, so it depends on whatever state the
            // COM object already holds.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("CheckText",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.CheckText();
        }
        /// <summary>
        /// Invokes the Clear method on the control.
        /// </summary>
        public virtual void Clear()
        {
            // Forwards the call and touches no wrapper state; base.Text, kept by the Text setter,
            // is left as it was.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("Clear",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.Clear();
        }
        /// <summary>
        /// Invokes the Get Change All To method on the control.
        /// </summary>
        public virtual String get_ChangeAllTo( int index)
        {
            // The get_ prefix is how an indexed COM property surfaces in C#, which can't declare
            // such properties; the index goes to the COM object unchecked.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("get_ChangeAllTo",AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_ChangeAllTo( index);
        }
        /// <summary>
        /// Invokes the Get Change All method on the control.
        /// </summary>
        public virtual String get_ChangeAll( int index)
        {
            // Indexed read in the same style as get_ChangeAllTo; an out-of-range index is left for
            // the COM object to reject.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("get_ChangeAll",AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_ChangeAll( index);
        }
        /// <summary>
        /// Invokes the Get Ignore All method on the control.
        /// </summary>
        public virtual String get_IgnoreAll( int index)
        {
            // Indexed read; IgnoreAllCount gives the count, but the wrapper does not compare the
            // index against it.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("get_IgnoreAll",AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_IgnoreAll( index);
        }
        /// <summary>
        /// Invokes the Get Suggestion method on the control.
        /// </summary>
        public virtual String get_Suggestion( int index)
        {
            // Indexed read; SuggestionCount gives the count, but no bound is enforced here.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("get_Suggestion",AxHost.ActiveXInvokeKind.MethodInvoke);
            return ocx.get_Suggestion( index);
        }
        
        /// <summary>
        /// Invokes the About method on the control.
        /// </summary>
        public virtual void About()
        {
            // Also the target of the about-box delegate set in the constructor, so a request for
            // the about box made before the COM object is attached ends in this exception.
            if (ocx == null)
                throw new AxHost.InvalidActiveXStateException("About",AxHost.ActiveXInvokeKind.MethodInvoke);
            ocx.About();
        }


        /// <summary>
        ///  Creates cookies, if necessary, for sinking the control's events.
        /// </summary>
        protected override void CreateSink()
        {
            // Create an instance of the event multicaster so we can route events
            try
            {
                // The multicaster gets a reference to this wrapper; because the RaiseOn methods
                // are internal, only code in this assembly, which includes that multicaster class,
                // can raise the public events.
                eventMulticaster = new AxVSSpellEventMulticaster(this);
                // Create a cookie for the connection between the sink and the connection point
                cookie = new AxHost.ConnectionPointCookie(ocx, eventMulticaster, typeof(_IVSSpellEvents));
            }
            catch (Exception)
            {
            }
        }   

        /// <summary>
        ///  Disconnects cookies, if any, for sinking the control's events.
        /// </summary>
        protected override void DetachSink(){
            // The try block also covers a null cookie: if CreateSink failed before the cookie was
            // assigned, Disconnect throws and the catch swallows it, so teardown continues.
            try
            {
                // Disconnecting ends the connection made in CreateSink; events raised by the COM
                // object after this no longer reach the multicaster through that connection.
                cookie.Disconnect();
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        ///  Retrieves the actual COM object representing the control and attaches an
        ///  IVSSpell to it.
        /// </summary>
        protected override void AttachInterfaces()
        {
            // AxHost calls this once it has created the COM object; whatever else happens on this
            // control depends on ocx being set here.
            try
            {
                // GetOcx returns the underlying COM object and the cast picks out the IVSSpell
                // interface; if the cast throws, the catch leaves ocx null and later member
                // accesses throw InvalidActiveXStateException.
                ocx = (IVSSpell)this.GetOcx();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Each RaiseOn method does nothing when the event has no subscribers; otherwise handlers
        /// run synchronously in subscription order, and a handler's exception propagates back to
        /// the caller.
        /// </summary>
        internal void RaiseOnTypingOK(Object sender, _IVSSpellEvents_TypingOKEvent e)
        {
            // The sender passed in is forwarded unchanged rather than replaced with this wrapper,
            // so handlers see whatever object the caller supplied.
            if (TypingOK != null) {TypingOK(sender, e);}
        }
        
        /// <summary>
        /// Forwards the typed event arguments object unchanged; handlers read its fields directly.
        /// </summary>
        internal void RaiseOnTypingError(Object sender, _IVSSpellEvents_TypingErrorEvent e)
        {
            if (TypingError != null) {TypingError(sender, e);}
        }
        
        /// <summary>
        /// Same shape as the other RaiseOn methods; subscribers to Checking receive the caller's
        /// sender and the _IVSSpellEvents_CheckingEvent object as given.
        /// </summary>
        internal void RaiseOnChecking(Object sender, _IVSSpellEvents_CheckingEvent e)
        {
            if (Checking != null) {Checking(sender, e);}
        }
        
        /// <summary>
        /// Forwards DialogAction arguments untouched; anything a handler sets on that object is
        /// visible to the caller after this returns, since the same instance is passed.
        /// </summary>
        internal void RaiseOnDialogAction(Object sender, _IVSSpellEvents_DialogActionEvent e)
        {
            if (DialogAction != null) {DialogAction(sender, e);}
        }
        
        /// <summary>
        /// One of three events that carry plain EventArgs instead of a typed arguments class, so
        /// there is no extra data to unpack.
        /// </summary>
        internal void RaiseOnHelpBtnClick(Object sender, EventArgs e)
        {
            if (HelpBtnClick != null) {HelpBtnClick(sender, e);}
        }
        
        /// <summary>
        /// The public event is named SuggestionEvent rather than Suggestion, which keeps it from
        /// clashing with get_Suggestion and the Suggest property.
        /// </summary>
        internal void RaiseOnSuggestionEvent(Object sender, _IVSSpellEvents_SuggestionEvent e)
        {
            if (SuggestionEvent != null) {SuggestionEvent(sender, e);}
        }
        
        /// <summary>
        /// Plain EventArgs, like HelpBtnClick; a null or empty EventArgs from the caller is passed
        /// on as is.
        /// </summary>
        internal void RaiseOnOptionBtnClick(Object sender, EventArgs e)
        {
            if (OptionBtnClick != null) {OptionBtnClick(sender, e);}
        }
        
        /// <summary>
        /// Forwards completion arguments unchanged; with no subscribers the notification is dropped
        /// silently.
        /// </summary>
        internal void RaiseOnComplete(Object sender, _IVSSpellEvents_CompleteEvent e)
        {
            if (Complete != null) {Complete(sender, e);}
        }
        
        /// <summary>
        /// Plain EventArgs; the event is named Changed and hides no base member here, so
        /// subscribers get only the COM-side notifications sent through this method.
        /// </summary>
        internal void RaiseOnChanged(Object sender, EventArgs e)
        {
            if (Changed != null) {Changed(sender, e);}
        }
        
        /// <summary>
        /// BadWord is also the DefaultEvent on the class attribute, so a designer double-click
        /// wires a handler to this event, which this method then invokes.
        /// </summary>
        internal void RaiseOnBadWord(Object sender, _IVSSpellEvents_BadWordEvent e)
        {
            if (BadWord != null) {BadWord(sender, e);}
        }
    }
}
