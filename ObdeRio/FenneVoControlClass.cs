namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    /// <summary>
    /// FControl marks this coclass as a control. Its events come from __FenneVoControl.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FControl), ComImport, ComSourceInterfaces("ObdeRio.__FenneVoControl\0\0"), Guid("DE8BCBFF-F6A6-43E5-8B62-391572F9C1E5"), ClassInterface(ClassInterfaceType.None)]
    public class FenneVoControlClass : _FenneVoControl, FenneVoControl, __FenneVoControl_Event
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020030)]
        public virtual extern void SessionEnd();
        /// <summary>
        /// These session DispIds run from 0x6002002e to 0x60020030 and must match _FenneVoControl.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002002e)]
        public virtual extern bool SessionIsActive();
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002002f)]
        public virtual extern void SessionStart();
        [DispId(0x6002004b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void ShutDown();
    }
}
