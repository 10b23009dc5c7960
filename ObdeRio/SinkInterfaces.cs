/*
 * Declares three COM dispatch-only interfaces whose methods receive event callbacks through
 * IDispatch, plus one delegate for each of their methods so managed code can forward a callback as
 * a .NET event. Callers identify each method by its DispId. Parameters marked [In, Out] ref send
 * the handler's final value back to the caller, which lets a handler cancel an action or answer a
 * query. Strings travel as BSTRs, the document as a COM interface pointer, and command values as
 * the SHDocVw OLECMDID and OLECMDEXECOPT enums. No state is held here.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using SHDocVw;

namespace ObdeRio{
/// <summary>
/// The Guid is the interface ID and must match the one the calling object uses, or the runtime will
/// not treat this type as that interface. InterfaceIsIDispatch means every call arrives through
/// IDispatch::Invoke with a DispId, not through a vtable slot. So the order of members below does
/// not matter, but each DispId does.
/// </summary>
[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("D121D087-9FF0-419E-89B0-19E5D0F0E49F")]
public interface __SODocuments
{
    /// <summary>
    /// PreserveSig stops the runtime from turning a failing HRESULT into an exception, and
    /// InternalCall marks the body as supplied by the runtime. Both flags are repeated on every
    /// member in this file.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
    void OnDocumentActivated(
          [In, Out, MarshalAs(UnmanagedType.Interface)] ref mshtml.DispHTMLDocument d);

    /// <summary>
    /// DispId 2 carries no data; it only signals the event. Changing the number would route the
    /// call to a different member or to none.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    void OnRegisterDocumentComplete();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
    void BeforeClear();
}

/// <summary>
/// Marked ComVisible(false) like every delegate here, so it is left out of any type library
/// exported from this assembly. It only adapts a callback for managed subscribers.
/// </summary>
[ComVisible(false)]
public delegate void __SODocuments_BeforeClearEventHandler();

/// <summary>
/// Keeps the same ref and MarshalAs(Interface) attributes as the sink method. A handler can then
/// take the incoming document and return a replacement unchanged.
/// </summary>
[ComVisible(false)]
public delegate void __SODocuments_OnDocumentActivatedEventHandler(
      [In, Out, MarshalAs(UnmanagedType.Interface)] ref mshtml.DispHTMLDocument d);

[ComVisible(false)]
public delegate void __SODocuments_OnRegisterDocumentCompleteEventHandler();

/// <summary>
/// A separate dispinterface with its own Guid and its own DispId numbering from 1 to 11. Its
/// DispIds overlap those of __SODocuments without conflict, because each interface is dispatched
/// separately.
/// </summary>
[ComImport, Guid("3C182F93-1347-416E-B99D-9D4D0CA0B33E"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
public interface __FenneVoBrowser
{
    /// <summary>
    /// The URL arrives as a BSTR and is marshalled in only, so changes a handler makes to the
    /// string are not sent back.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
    void OnNavigate(
          [In, MarshalAs(UnmanagedType.BStr)] string URL);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    void OnStop();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
    void OnClose();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
    void OnRefresh();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
    void OnBack();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
    void OnForward();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
    void OnHome();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
    void OnCloseDocument();

    /// <summary>
    /// TextString is also in only, so this callback passes text to the handler and returns nothing
    /// to the caller.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
    void OnWriteIn(
          [In, MarshalAs(UnmanagedType.BStr)] string TextString);

    /// <summary>
    /// The only member of this interface with an in/out parameter. The caller reads Response after
    /// the handler returns, so whatever the handler leaves in it, whether unchanged or set to true
    /// or false, is the answer the caller receives.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
    void OnIsBusyRequest(
          [In, Out] ref bool Response);

    /// <summary>
    /// The two values pass as the SHDocVw OLECMDID and OLECMDEXECOPT enums, so they match the
    /// integer codes the caller sends. Members the enum does not name still arrive as their raw
    /// number.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
    void OnExecute(
          [In] OLECMDID cmdID,
          [In] OLECMDEXECOPT cmdexecopt);
}

/// <summary>
/// The __FenneVoBrowser delegates are listed alphabetically rather than in DispId order. Each one
/// matches its sink method by name and parameter list only, and no attribute links the two.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoBrowser_OnBackEventHandler();

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnCloseDocumentEventHandler();

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnCloseEventHandler();

/// <summary>
/// Keeps the parameter order of OnExecute, command first and option second, so a forwarding call
/// can pass both straight through.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoBrowser_OnExecuteEventHandler(
      [In] OLECMDID cmdID,
      [In] OLECMDEXECOPT cmdexecopt);

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnForwardEventHandler();

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnHomeEventHandler();

/// <summary>
/// Response stays a ref parameter, so the value set by the last handler to run is the value that
/// travels back to the caller.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoBrowser_OnIsBusyRequestEventHandler(
      [In, Out] ref bool Response);

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnNavigateEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL);

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnRefreshEventHandler();

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnStopEventHandler();

[ComVisible(false)]
public delegate void __FenneVoBrowser_OnWriteInEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string TextString);

/// <summary>
/// The largest sink interface, with DispIds 1 to 46. Methods 2 and 5 to 8 pass a URL or status text
/// as BSTRs. Many of the document methods have an in/out Cancel flag that the caller reads back
/// after the handler returns.
/// </summary>
[ComImport, TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), Guid("6A6F059E-D25C-4DA8-AB44-D6FB95B8475D")]
public interface __FenneVoControl
{
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(1)]
    void OnDocumentRegisterComplete();

    /// <summary>
    /// Text is in only, like every string parameter in this file, so handlers only receive it.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(2)]
    void OnWebBrowserStatusTextChange(
          [In, MarshalAs(UnmanagedType.BStr)] string Text);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(3)]
    void OnWebBrowserGotFocus();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(4)]
    void OnNewWindow();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(5)]
    void OnWebBrowserNavigateComplete(
          [In, MarshalAs(UnmanagedType.BStr)] string URL);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(6)]
    void OnWebBrowserDocumentComplete(
          [In, MarshalAs(UnmanagedType.BStr)] string URL);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(7)]
    void OnWebBrowserDownloadComplete();

    /// <summary>
    /// This is the only method here that combines an incoming URL with an in/out Cancel flag, so a
    /// handler can inspect the target and set Cancel before the caller acts on it.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(8)]
    void OnWebBrowserBeforeNavigate(
          [In, MarshalAs(UnmanagedType.BStr)] string URL,
          [In, Out] ref bool Cancel);

    /// <summary>
    /// Cancel is read back by the caller after the handler runs. A handler that leaves it untouched
    /// returns the value the caller passed in.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(9)]
    void OnDocumentClick(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(10)]
    void OnDocumentContextMenu(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(11)]
    void OnDocumentKeyPress(
          [In, Out] ref bool Cancel);

    /// <summary>
    /// Unlike OnDocumentClick, the mouse-down callback has no Cancel parameter, so a handler has no
    /// value to return to the caller.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(12)]
    void OnDocumentMouseDown();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(13)]
    void OnDocumentControlSelect(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(14)]
    void OnDocumentActivate();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(15)]
    void OnDocumentMousemove();

    /// <summary>
    /// Not every method has a Cancel flag. OnDocumentAfterUpdate has none, while
    /// OnDocumentBeforeUpdate at DispId 20 does.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(16)]
    void OnDocumentAfterUpdate();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(17)]
    void OnDocumentBeforeActivate(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(18)]
    void OnDocumentBeforeDeactivate(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(19)]
    void OnDocumentBeforeEditfocus();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(20)]
    void OnDocumentBeforeUpdate(
          [In, Out] ref bool Cancel);

    /// <summary>
    /// Callers reach each method only through its DispId, so the uneven casing of some names, such
    /// as OnDocumentFocusout or OnDocumentrowsinserted, does not affect dispatch.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(21)]
    void OnDocumentCellChange();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(22)]
    void OnDocumentDataAvailable();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(23)]
    void OnDocumentDatasetChanged();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(24)]
    void OnDocumentDatasetComplete();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(25)]
    void OnDocumentDoubleClick(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(26)]
    void OnDocumentDeactivate();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(27)]
    void OnDocumentDragStart(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(28)]
    void OnDocumentErrorUpdate(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(29)]
    void OnDocumentFocusIn();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(30)]
    void OnDocumentFocusout();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(31)]
    void OnDocumentHelp(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(32)]
    void OnDocumentKeyDown();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(33)]
    void OnDocumentKeyUp();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(34)]
    void OnDocumentMouseOut();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(35)]
    void OnDocumentMouseOver();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(36)]
    void OnDocumentMouseUp();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(37)]
    void OnDocumentMouseWheel(
          [In, Out] ref bool Cancel);

    /// <summary>
    /// DispIds 38 to 40 take no arguments and only notify. Each has a matching parameterless
    /// delegate further down.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(38)]
    void OnDocumentPropertyChange();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(39)]
    void OnDocumentReadyStateChange();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(40)]
    void OnDocumentRowEnter();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(41)]
    void OnDocumentRowExit(
          [In, Out] ref bool Cancel);

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(42)]
    void OnDocumentRowsDelete();

    /// <summary>
    /// Renaming this member in the interface would also call for renaming its matching delegate,
    /// since the two are paired only by name.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(43)]
    void OnDocumentrowsinserted();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(44)]
    void OnDocumentselectionchange();

    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(45)]
    void OnDocumentselectstart(
          [In, Out] ref bool Cancel);

    /// <summary>
    /// The last DispId, 46, like the other members, marshals Cancel both ways.
    /// </summary>
    [MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall), DispId(46)]
    void OnDocumentStop(
          [In, Out] ref bool Cancel);
}

/// <summary>
/// The __FenneVoControl delegates follow no single order. Most document events come first, then the
/// remaining ones are listed under the comment further down. Each delegate mirrors its sink
/// method's signature exactly.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentActivateEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentAfterUpdateEventHandler();

/// <summary>
/// The in/out Cancel parameter is kept on the delegate so a subscriber's setting reaches the COM
/// caller through the forwarding sink method.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentBeforeActivateEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentBeforeDeactivateEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentBeforeEditfocusEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentBeforeUpdateEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentCellChangeEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentClickEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentContextMenuEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentControlSelectEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDataAvailableEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDatasetChangedEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDatasetCompleteEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDeactivateEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDoubleClickEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentDragStartEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentErrorUpdateEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentFocusInEventHandler();

/// <summary>
/// The last delegate in the first group. It takes no parameters, matching OnDocumentFocusout at
/// DispId 30.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentFocusoutEventHandler();

/// <summary>
/// Delegates for the other __FenneVoControl sink methods; like those above, each parameter list
/// and its marshalling matches the sink method of the same name.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentRegisterCompleteEventHandler();

/// <summary>
/// The WebBrowser and NewWindow notifications take no arguments. Each delegate matches its sink
/// method at DispIds 3, 4 and 7.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserGotFocusEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnNewWindowEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserDownloadCompleteEventHandler();

/// <summary>
/// OnDocumentKeyPress has a Cancel flag, while the KeyDown and KeyUp delegates further down have
/// none, matching their sink methods.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentKeyPressEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMouseDownEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMousemoveEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentHelpEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentKeyDownEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentKeyUpEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMouseOutEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMouseOverEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMouseUpEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentMouseWheelEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentPropertyChangeEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentReadyStateChangeEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentRowEnterEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentRowExitEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentRowsDeleteEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentrowsinsertedEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentselectionchangeEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentselectstartEventHandler(
      [In, Out] ref bool Cancel);

[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentStopEventHandler(
      [In, Out] ref bool Cancel);

/// <summary>
/// The status text stays an in-only BSTR, as in OnWebBrowserStatusTextChange, so handlers receive
/// it and cannot change it.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string Text);

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL);

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL);

/// <summary>
/// Keeps both parameters of OnWebBrowserBeforeNavigate in the same order. The URL is in only and
/// Cancel is in/out, so a handler's veto passes back through the forwarding sink method.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL, [In, Out] ref bool Cancel);
}
