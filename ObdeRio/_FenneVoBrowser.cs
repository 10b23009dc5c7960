/*
 * Declares the browser object's hidden dual interface of eleven methods, with DispIds 0x60020001
 * to 0x6002000b in declared order. FenneVoBrowserClass implements it, and the COM object is
 * reached either through these vtable slots or by DispId.
 */
namespace ObdeRio
{
    using SHDocVw;
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// No InterfaceType is given, so the interface is dual by default, and its members are declared
    /// in DispId order, which is their vtable order. Its DispIds must match FenneVoBrowserClass.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("47200ABD-A651-4DEC-95DE-372E4AA4A6C9")]
    public interface _FenneVoBrowser
    {
        /// <summary>
        /// First slot after the IUnknown and IDispatch methods; URL goes across as a BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020001)]
        void Navigate([MarshalAs(UnmanagedType.BStr), In] string URL);
        [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void CloseDocument();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020003)]
        void ForwardBrowser();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020004)]
        void BackBrowser();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020005)]
        void HomeBrowser();
        [DispId(0x60020006), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RefreshBrowser();
        [DispId(0x60020007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void StopBrowser();
        /// <summary>
        /// A null TextString crosses as a null BSTR.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020008)]
        void WriteIn([MarshalAs(UnmanagedType.BStr), In] string TextString);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020009)]
        void NavigateBlank();
        /// <summary>
        /// Returns the COM VARIANT_BOOL as a managed bool.
        /// </summary>
        [DispId(0x6002000a), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        bool IsBusy();
        /// <summary>
        /// Takes SHDocVw's OLECMDID and OLECMDEXECOPT, which is why that namespace is imported.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002000b)]
        void ExecWB([In] OLECMDID cmdID, [In] OLECMDEXECOPT cmdexecopt);
    }
}
