/*
 * Wraps a browser COM object as a managed class: constructing it creates the coclass named by its
 * Guid. None of its extern methods has a managed body, so the runtime forwards each call to the
 * COM object's member with the same DispId. Strings cross as BSTRs, and ExecWB takes the SHDocVw
 * command enums as they are.
 */
namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// Events come from __FenneVoBrowser through __FenneVoBrowser_Event. Each DispId here must equal
    /// its counterpart in _FenneVoBrowser.
    /// </summary>
    [ComSourceInterfaces("ObdeRio.__FenneVoBrowser\0\0"), Guid("8A9778CD-2C93-4726-B0C8-74CC607EF4C5"), ComImport, ClassInterface(ClassInterfaceType.None)]
    public class FenneVoBrowserClass : _FenneVoBrowser, FenneVoBrowser, __FenneVoBrowser_Event
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020004)]
        public virtual extern void BackBrowser();
        /// <summary>
        /// A failing HRESULT from the COM object comes back to the caller as an exception, as for
        /// every method declared here.
        /// </summary>
        [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void CloseDocument();
        /// <summary>
        /// Both arguments are SHDocVw enums and are passed through as their integer values.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002000b)]
        public virtual extern void ExecWB([In] SHDocVw.OLECMDID cmdID, [In] SHDocVw.OLECMDEXECOPT cmdexecopt);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020003)]
        public virtual extern void ForwardBrowser();
        [DispId(0x60020005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void HomeBrowser();
        /// <summary>
        /// The COM VARIANT_BOOL result is converted to a managed bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002000a)]
        public virtual extern bool IsBusy();
        [DispId(0x60020009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void NavigateBlank();
        /// <summary>
        /// URL is converted to a BSTR for the call; a null string goes across as a null BSTR.
        /// </summary>
        [DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Navigate([MarshalAs(UnmanagedType.BStr), In] string URL);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020006)]
        public virtual extern void RefreshBrowser();
        [DispId(0x60020007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void StopBrowser();
        /// <summary>
        /// TextString crosses as a BSTR, like Navigate's URL, and what happens to it is decided on
        /// the COM side.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020008)]
        public virtual extern void WriteIn([MarshalAs(UnmanagedType.BStr), In] string TextString);
    }
}
