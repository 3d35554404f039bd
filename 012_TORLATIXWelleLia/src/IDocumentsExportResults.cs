/*
 * Declares a dual COM interface over a collection of IDocumentExportResults items. Callers can
 * read Count, fetch an item by integer index, or iterate with foreach through a COM enumerator.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// TypeLibType 0x1040 sets the dual and dispatchable flags. Because the interface is ComImport,
    /// member order must match the COM vtable.
    /// </summary>
    [Guid("553E0DD5-4750-44EB-A48F-5F0E5048987F"), ComImport, TypeLibType((short)0x1040)]
    public interface IDocumentsExportResults : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 is the standard DISPID_NEWENUM. The custom marshaler wraps the returned
        /// IEnumVARIANT as a .NET IEnumerator, which is what foreach over this collection uses.
        /// TypeLibFunc 1 marks the member restricted.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short)1), DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        System.Collections.IEnumerator GetEnumerator();

        [DispId(0)]
        TORLATIX.WelleLia.IDocumentExportResults this[[In] int _index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020002)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] get; }
    }
}
