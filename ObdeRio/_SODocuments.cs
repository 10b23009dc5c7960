/*
 * Declares the document collection's hidden dual interface without its properties.
 * SODocumentsClass implements it, and because it extends IEnumerable the collection works in
 * foreach.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Security;
    using mshtml;

    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDispatchable), Guid("04E1405B-3DB0-4C89-955C-67541F732339")]
    public interface _SODocuments : IEnumerable
    {
        /// <summary>
        /// As a dual interface, its methods are bound by declared vtable order, so moving one would
        /// call the wrong slot.
        /// </summary>
        [DispId(0x60020004)]
        void NotifyParent([MarshalAs(UnmanagedType.Interface), In, Out] ref DispHTMLDocument d, [MarshalAs(UnmanagedType.BStr), In, Out] ref string Key);
        [DispId(0x60020005)]
        void Clear();
        /// <summary>
        /// DispId -4 is the new-enum id, and the marshaler turns the COM enumerator into an
        /// IEnumerator.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(-4)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
        [DispId(0x60020007)]
        void Remove([In] short Index);
        [DispId(0x60020009)]
        void ShutDown();
        [DispId(0x6002000b)]
        void RegisterDocument([MarshalAs(UnmanagedType.Interface), In, Out] ref DispHTMLDocument d, [In, Optional, DefaultParameterValue(true)] bool FirstTime);
    }
}
