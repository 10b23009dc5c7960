/*
 * Declares the document manager's hidden interface as dispatch-only, with a single Clear member
 * that is called through IDispatch::Invoke with DispId 0x60020000.
 */
namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("DF4FB718-6C42-455B-A352-A058ED988727"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _SODocumentManager
    {
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020000)]
        void Clear();
    }
}
