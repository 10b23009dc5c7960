/*
 * Describes the document collection's full dual interface, properties included. The runtime calls
 * its members by vtable slot in declared order, so they must not be reordered, and each member
 * carries the DispId used for late-bound calls. Properties use 0x6803xxxx ids and methods
 * 0x6002xxxx ids; the method ids equal those in _SODocuments and SODocumentsClass.
 */
namespace ObdeRio
{
    using System;
    using System.Collections;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.CustomMarshalers;

    /// <summary>
    /// FHidden marks this interface hidden. The indexer has DispId 0, which makes it the
    /// default member, and it takes a short index.
    /// </summary>
    [ComImport, TypeLibType(TypeLibTypeFlags.FHidden), Guid("FA15E161-8A92-4336-806E-FAAA7EB7BCA3")]
    public interface SODocuments___v0 : IEnumerable
    {
        // Properties
        [DispId(0)]
        SODocumentManager this[[In] short Index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Read-only: only a getter exists, so assigning Count does not compile.
        /// </summary>
        [DispId(0x68030003)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030003)] get; }
        /// <summary>
        /// Getter and setter share one DispId because IDispatch tells a get from a put by its
        /// invoke flag. Since the type is EnumActivationType, an unlisted integer from the COM side
        /// still casts without error.
        /// </summary>
        [DispId(0x68030002)]
        EnumActivationType ActivationType { [DispId(0x68030002), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030002)] [param: In] set; }
        /// <summary>
        /// Readable and writable under one DispId, like ActivationType.
        /// </summary>
        [DispId(0x68030000)]
        bool AllowDocumentRegister { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] get; [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(0x68030000)] [param: In] set; }
        /// <summary>
        /// Read-only here, so only the COM side can change it.
        /// </summary>
        [DispId(0x6803000c)]
        bool ErrorOccurred { [DispId(0x6803000c), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
        [DispId(0x68030001)]
        bool IgnorePreventSameURLRule { [DispId(0x68030001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; [DispId(0x68030001), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [param: In] set; }

        // Methods
        [DispId(0x60020004), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void NotifyParent([MarshalAs(UnmanagedType.Interface), In, Out] ref mshtml.DispHTMLDocument d, [MarshalAs(UnmanagedType.BStr), In, Out] ref string Key);
        [DispId(0x60020005), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Clear();
        /// <summary>
        /// Hidden from type-library browsers; foreach over this interface goes through this member
        /// and the IEnumVARIANT marshaler.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), TypeLibFunc(TypeLibFuncFlags.FHidden), DispId(-4)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalTypeRef=typeof(EnumeratorToEnumVariantMarshaler))]
        IEnumerator GetEnumerator();
        /// <summary>
        /// Index is a short, so only -32768 to 32767 can be passed, the same type the indexer
        /// takes.
        /// </summary>
        [DispId(0x60020007), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void Remove([In] short Index);
        [DispId(0x60020009), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void ShutDown();
        /// <summary>
        /// Declared last, so its vtable slot follows ShutDown; callers that omit FirstTime pass
        /// true.
        /// </summary>
        [DispId(0x6002000b), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
        void RegisterDocument([MarshalAs(UnmanagedType.Interface), In, Out] ref mshtml.DispHTMLDocument d, [In, Optional, DefaultParameterValue(true)] bool FirstTime);
    }
}
