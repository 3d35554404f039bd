/*
 * Exposes a COM collection of IExportRect items to .NET code, which can read it by index, by Count
 * or with foreach. The runtime forwards each call through COM interop, so no logic lives in this
 * declaration.
 */
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [ComImport, Guid("FD1B1BD7-989E-4960-B1DF-8F16B3C0587F"), TypeLibType((short) 4160)]
    public interface IExportRects : IEnumerable
    {
        /// <summary>
        /// The custom marshaler wraps the COM enumerator in a .NET IEnumerator, which is what lets
        /// foreach walk the items.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(-4), TypeLibFunc((short) 1)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        [DispId(0)]
        IExportRect this[[In] int __MIDL__IExportRects0001] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020002)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] get; }
    }
}
