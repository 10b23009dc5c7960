using System.Runtime.InteropServices;

namespace ObdeRio{
/// <summary>
/// Delegates for the __FenneVoControl sink methods that Interop-ObdeRio.cs has none for; like
/// those, each parameter list and its marshalling matches the sink method of the same name.
/// </summary>
[ComVisible(false)]
public delegate void __FenneVoControl_OnDocumentRegisterCompleteEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserGotFocusEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnNewWindowEventHandler();

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserDownloadCompleteEventHandler();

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

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserStatusTextChangeEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string Text);

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserNavigateCompleteEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL);

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserDocumentCompleteEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL);

[ComVisible(false)]
public delegate void __FenneVoControl_OnWebBrowserBeforeNavigateEventHandler(
      [In, MarshalAs(UnmanagedType.BStr)] string URL, [In, Out] ref bool Cancel);

/// <summary>
/// The event interfaces of the three event sources. Their events are subscribed through the
/// connection points (the event providers and the Ax wrappers' sinks), so they name no members.
/// </summary>
[ComVisible(false), ComEventInterface(typeof(__FenneVoControl), typeof(__FenneVoControl_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden)]
public interface __FenneVoControl_Event
{
}

[ComVisible(false), ComEventInterface(typeof(__FenneVoBrowser), typeof(__FenneVoBrowser_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden)]
public interface __FenneVoBrowser_Event
{
}

[ComVisible(false), ComEventInterface(typeof(__SODocuments), typeof(__SODocuments_EventProvider)), TypeLibType(TypeLibTypeFlags.FHidden)]
public interface __SODocuments_Event
{
}

/// <summary>
/// The coclass interfaces: each carries its default interface's Guid, and CoClass names the class
/// that "new" on the interface creates.
/// </summary>
[ComImport, Guid("3DFF8696-A825-41B5-A54C-058824718EAA"), CoClass(typeof(FenneVoControlClass))]
public interface FenneVoControl : _FenneVoControl, __FenneVoControl_Event
{
}

[ComImport, Guid("47200ABD-A651-4DEC-95DE-372E4AA4A6C9"), CoClass(typeof(FenneVoBrowserClass))]
public interface FenneVoBrowser : _FenneVoBrowser, __FenneVoBrowser_Event
{
}

[ComImport, Guid("04E1405B-3DB0-4C89-955C-67541F732339"), CoClass(typeof(SODocumentsClass))]
public interface SODocuments : _SODocuments, __SODocuments_Event
{
}

[ComImport, Guid("DF4FB718-6C42-455B-A352-A058ED988727"), CoClass(typeof(SODocumentManagerClass))]
public interface SODocumentManager : _SODocumentManager
{
}
}
