/*
 * Sends validation error text back to the COM object, either for one focused field or for cells of
 * a table.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [TypeLibType((short) 4160), Guid("62D64401-8FB7-41E0-9CFD-AD5E0460F60E"), ComImport]
    public interface IFR65Errors
    {
        [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)]
        void SendFieldError([In, MarshalAs(UnmanagedType.BStr)] string _text, [In] int _focusedFieldIndex);
        /// <summary>
        /// _errorCells travels as a VARIANT, so its layout is whatever the COM side accepts;
        /// _tableIndex picks the table it applies to.
        /// </summary>
        [DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall)]
        void SendTableError([In, MarshalAs(UnmanagedType.BStr)] string _text, [In] int _tableIndex, [In, MarshalAs(UnmanagedType.Struct)] object _errorCells);
    }
}
