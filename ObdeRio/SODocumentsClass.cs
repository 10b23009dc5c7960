/*
 * Wraps the document-collection COM coclass, forwarding each extern method by DispId to the COM
 * object. It is enumerable through GetEnumerator, which turns the COM enumerator into an
 * IEnumerator. Its events are exposed through __SODocuments_Event, whose add and remove logic is
 * in __SODocuments_EventProvider.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;
    using System.Security;

    [Guid("8523B36B-ADB3-40F0-B86F-0AE86D90F8C2"), ComImport, ComSourceInterfaces("ObdeRio.__SODocuments\0\0"), ClassInterface(ClassInterfaceType.None)]
    public class SODocumentsClass : _SODocuments, SODocuments, __SODocuments_Event, IEnumerable
    {
        // Methods
        [DispId(0x60020005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        public virtual extern void Clear();
        /// <summary>
        /// DispId -4 is the standard new-enum id, and the custom marshaler wraps the returned
        /// IEnumVARIANT so that foreach works over the collection.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(-4), TypeLibFunc(TypeLibFuncFlags.FHidden)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        public virtual extern IEnumerator GetEnumerator();
        /// <summary>
        /// Both arguments are ref, so the COM side may replace the document or the key and the
        /// caller sees the new values.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020004)]
        public virtual extern void NotifyParent([MarshalAs(UnmanagedType.Interface), In, Out] ref mshtml.DispHTMLDocument d, [MarshalAs(UnmanagedType.BStr), In, Out] ref string Key);
        /// <summary>
        /// FirstTime is true when a caller leaves it out.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x6002000b)]
        public virtual extern void RegisterDocument([MarshalAs(UnmanagedType.Interface), In, Out] ref mshtml.DispHTMLDocument d, [In, Optional, DefaultParameterValue(true)] bool FirstTime);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020007)]
        public virtual extern void Remove([In] short Index);
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x60020009)]
        public virtual extern void ShutDown();
    }
}
