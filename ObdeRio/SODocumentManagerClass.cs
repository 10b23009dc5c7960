/*
 * Wraps the document-manager COM coclass: new creates the object by its Guid, and Clear, which has
 * no managed body, goes to the COM member with DispId 0x60020000.
 */
namespace ObdeRio
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security;

    [ComImport, Guid("6021D97D-8B64-432E-967F-3C39461CB39A"), ClassInterface(ClassInterfaceType.None)]
    public class SODocumentManagerClass : _SODocumentManager, SODocumentManager
    {
        // Methods
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020000)]
        public virtual extern void Clear();
    }
}
