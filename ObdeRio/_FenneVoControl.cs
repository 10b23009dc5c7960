/*
 * Declares the control's hidden interface as dispatch-only, so every call goes through
 * IDispatch::Invoke by DispId rather than by vtable slot.
 */
namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("3DFF8696-A825-41B5-A54C-058824718EAA"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface _FenneVoControl
    {
        /// <summary>
        /// The declared order differs from DispId order; that does not matter here, because calls
        /// are made by DispId only, and ShutDown stands apart at 0x6002004b.
        /// </summary>
        [DispId(0x60020030), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SessionEnd();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002002e)]
        bool SessionIsActive();
        [DispId(0x6002002f), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void SessionStart();
        [DispId(0x6002004b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShutDown();
    }
}
