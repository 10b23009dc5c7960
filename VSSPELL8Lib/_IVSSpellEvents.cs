/*
 * Declares the event interface through which a COM spelling component calls back into managed
 * code, plus a matching delegate for each event. Because the interface is IDispatch-only, each
 * call arrives by its DispId, so those numbers must keep matching the ones the component sends.
 * Events with by-reference parameters let a handler pass a value back.
 */
using System;
using System.Windows.Forms;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
namespace VSSPELL8Lib
{
	/// <summary>
	/// _IVSSpellEvents Interface
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FDispatchable), GuidAttribute("ED3312CC-FA7A-496A-9AEA-8733C9558910"), ComImport, InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _IVSSpellEvents
	{
		/// <summary>
		/// PreserveSig turns off HRESULT-to-exception translation. The [In, Out] ref Int16 means a
		/// handler's assignment to Problem is sent back to the component when the call returns.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(1)] 
		void BadWord([In, Out] ref Int16 Problem);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(2)] 
		void Changed();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(3)] 
		void Complete([In, Out] ref Int16 Cancelled);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(4)] 
		void OptionBtnClick();

		/// <summary>
		/// Suggestion passes two by-reference values, Problem and Cancel, and both are returned to
		/// the component after the handler runs.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(5)] 
		void Suggestion([In, Out] ref Int16 Problem, [In, Out] ref Int16 Cancel);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(6)] 
		void HelpBtnClick();

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(7)] 
		void DialogAction([In, Out] ref Int16 Action);

		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(8)] 
		void Checking([In, Out] ref Int16 Cancel);

		/// <summary>
		/// The selection is given as a start and a length in Int32. Only Cancel is by reference, so
		/// it is the one value a handler can send back.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(9)] 
		void TypingError([In] Int32 SelStart, [In] Int32 SelLength, [In, Out] ref Int16 Cancel);

		/// <summary>
		/// TypingOK has no by-reference parameter, so a handler cannot return anything to the
		/// component.
		/// </summary>
		[MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[DispId(10)] 
		void TypingOK([In] Int32 SelStart, [In] Int32 SelLength);
	}

	/// <summary>
	/// Each delegate repeats the parameter list of the interface method named in its own name.
	/// ComVisible(false) keeps these delegates out of what COM sees.
	/// </summary>
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_BadWordEventHandler([In, Out] ref Int16 Problem);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_ChangedEventHandler();
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_CheckingEventHandler([In, Out] ref Int16 Cancel);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_CompleteEventHandler([In, Out] ref Int16 Cancelled);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_DialogActionEventHandler([In, Out] ref Int16 Action);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_HelpBtnClickEventHandler();
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_OptionBtnClickEventHandler();
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_SuggestionEventHandler([In, Out] ref Int16 Problem, [In, Out] ref Int16 Cancel);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_TypingErrorEventHandler([In] Int32 SelStart, [In] Int32 SelLength, [In, Out] ref Int16 Cancel);
	[ComVisible(false)]
	public delegate void _IVSSpellEvents_TypingOKEventHandler([In] Int32 SelStart, [In] Int32 SelLength);
}
