/*
 * Exposes a COM collection of IProperty items to .NET code through an indexer, a Count and foreach
 * enumeration. The runtime forwards every call to the COM object behind the interface.
 */
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [TypeLibType((short) 4160), Guid("6A5D04D0-EB72-45C9-9896-1B680563C6E9"), ComImport]
    public interface IExportRegistrationProperties : IEnumerable
    {
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 1)]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// This declaration sets neither the base nor the valid range of the int index; the COM
        /// implementation decides both.
        /// </summary>
        [DispId(0)]
        IProperty this[[In] int _index] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020002)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] get; }
    }
}
