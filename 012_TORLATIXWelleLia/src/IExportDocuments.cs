/*
 * Declares a dual COM interface over the documents of an export batch. Callers can read Count,
 * fetch an IExportDocument by integer index, or iterate with foreach through a COM enumerator.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("A224D665-8D80-4583-9467-9C65E670B61B"), ComImport, TypeLibType((short)0x1040)]
    public interface IExportDocuments : System.Collections.IEnumerable
    {
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM. The custom marshaler turns the COM IEnumVARIANT into the
        /// IEnumerator that foreach uses, and TypeLibFunc 1 marks the member restricted.
        /// </summary>
        [DispId(-4), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short)1)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        System.Collections.IEnumerator GetEnumerator();
        [DispId(0)]
        TORLATIX.WelleLia.IExportDocument this[[In] int __MIDL__IExportDocuments0001] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)][return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020002)]
        int Count { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)] get; }
    }
}
