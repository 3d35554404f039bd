/*
 * Gives flat access to form field values over COM, by index or by name. Callers can read the field
 * count, names and types, get or set values, write into table cells and attach suggestions. Values
 * cross the boundary as VARIANTs boxed in object, so callers must cast them to the type the COM
 * side returns.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [Guid("76B7209D-0FD1-480C-AF33-78781F8A217F"), TypeLibType((short) 4160), ComImport]
    public interface IFR65Fields
    {
        [DispId(0x60020000)]
        int GetFieldsCount { [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        /// <summary>
        /// Names and types come back as VARIANTs through out parameters, and the COM object decides
        /// their inner layout, so check the runtime type before indexing into them.
        /// </summary>
        [DispId(0x60020001), MethodImpl(MethodImplOptions.InternalCall)]
        void GetFieldsNames([MarshalAs(UnmanagedType.Struct)] out object _fieldsNames);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)]
        void GetFieldsTypes([MarshalAs(UnmanagedType.Struct)] out object _fieldsTypes);
        [DispId(0x60020003), MethodImpl(MethodImplOptions.InternalCall)]
        void GetFieldByIndex([In] int _index, [MarshalAs(UnmanagedType.Struct)] out object _fieldValue);
        [DispId(0x60020004), MethodImpl(MethodImplOptions.InternalCall)]
        void GetFieldByName([In, MarshalAs(UnmanagedType.BStr)] string _name, [MarshalAs(UnmanagedType.Struct)] out object _fieldValue);
        [DispId(0x60020005), MethodImpl(MethodImplOptions.InternalCall)]
        void GetTableColumnsList([In] int _index, [MarshalAs(UnmanagedType.Struct)] out object _tableColumns);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020006)]
        void SetFieldByIndex([In] int _index, [MarshalAs(UnmanagedType.Struct), In] object _fieldValue);
        [DispId(0x60020007), MethodImpl(MethodImplOptions.InternalCall)]
        void SetFieldByName([In, MarshalAs(UnmanagedType.BStr)] string _name, [In, MarshalAs(UnmanagedType.Struct)] object _fieldValue);
        /// <summary>
        /// Row and column address a cell inside the table chosen by _tableIndex; the value is
        /// passed as a VARIANT, like the other value setters.
        /// </summary>
        [DispId(0x60020008), MethodImpl(MethodImplOptions.InternalCall)]
        void SetTableCellValue([In] int _tableIndex, [In] int _row, [In] int _column, [MarshalAs(UnmanagedType.Struct), In] object _fieldValue);
        /// <summary>
        /// The suggest setters take plain BSTR text rather than a VARIANT, unlike the value
        /// setters.
        /// </summary>
        [DispId(0x60020009), MethodImpl(MethodImplOptions.InternalCall)]
        void SetSuggestByIndex([In] int _index, [In, MarshalAs(UnmanagedType.BStr)] string _suggest);
        [DispId(0x6002000a), MethodImpl(MethodImplOptions.InternalCall)]
        void SetSuggestByName([In, MarshalAs(UnmanagedType.BStr)] string _name, [In, MarshalAs(UnmanagedType.BStr)] string _suggest);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000b)]
        void SetTableCellSuggest([In] int _tableIndex, [In] int _row, [In] int _column, [In, MarshalAs(UnmanagedType.BStr)] string _suggest);
    }
}
