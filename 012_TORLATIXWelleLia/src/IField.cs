/*
 * Describes one form field held by a COM object: its value and text, status flags, verification
 * state, page regions and nested fields for groups and tables. A caller can walk a tree of fields
 * through Items, Children, Rows, Field and Cell, each of which returns further IField or IFields
 * wrappers. The runtime forwards every member to the COM implementation. The marshaling attributes
 * fix how strings, variants and interfaces cross that boundary.
 */
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    [Guid("EAE270E5-8EDC-40DB-A9F0-70E1B9BBF80E"), ComImport, TypeLibType((short) 4160)]
    public interface IField
    {
        [DispId(0x60020000)]
        IFields Items { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        [DispId(0x60020001)]
        string Name { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020001)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        /// <summary>
        /// Value is a VARIANT boxed as object on both get and set, so the .NET type you see depends
        /// on what the COM object stores. Text is a separate string form, carried as a BSTR.
        /// </summary>
        [DispId(0x60020002)]
        object Value
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] [return: MarshalAs(UnmanagedType.Struct)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] [param: MarshalAs(UnmanagedType.Struct), In] set;
        }
        
        [DispId(0x60020004)]
        string Text
        {
            [DispId(0x60020004), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get;
            [DispId(0x60020004), MethodImpl(MethodImplOptions.InternalCall)] [param: MarshalAs(UnmanagedType.BStr), In] set;
        }
        
        [DispId(0x60020006)]
        ICharactersParams Symbols { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020006)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// IsVerified and NeedVerification both have setters, so a caller can change the
        /// verification state. IsSuspicious, IsMatched and IsValid beside them are get-only.
        /// </summary>
        [DispId(0x60020007)]
        bool IsVerified
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020007)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020007)] [param: In] set;
        }
        
        [DispId(0x60020009)]
        bool NeedVerification
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020009)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020009)] [param: In] set;
        }
        
        [DispId(0x6002000b)]
        bool IsSuspicious { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000b)] get; }
        
        [DispId(0x6002000c)]
        bool IsMatched { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000c)] get; }
        
        /// <summary>
        /// Takes the suggestion as a VARIANT, unlike the suggest setters of IFR65Fields, which take
        /// plain strings.
        /// </summary>
        [DispId(0x6002000d), MethodImpl(MethodImplOptions.InternalCall)]
        void Suggest([In, MarshalAs(UnmanagedType.Struct)] object _suggestValue);
        
        [DispId(0x6002000e)]
        bool IsValid { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000e)] get; }
        
        [DispId(0x6002000f)]
        string SuspiciousSymbols { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000f), TypeLibFunc((short) 0x40)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        [DispId(0x60020010)]
        bool IsCertain
        {
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020010), TypeLibFunc((short) 0x40)] get;
            [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020010), TypeLibFunc((short) 0x40)] [param: In] set;
        }
        
        [DispId(0x60020012)]
        IFieldRegions Regions { [DispId(0x60020012), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// The page is passed as a VARIANT and the rectangle as a BSTR string, so the COM object
        /// decides the rectangle's text format; the result comes back as an IFieldRegion interface.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020013)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IFieldRegion AddRegion([MarshalAs(UnmanagedType.Struct), In] object _page, [MarshalAs(UnmanagedType.BStr), In] string _rect);
        
        [DispId(0x60020014)]
        bool ReadOnly { [DispId(0x60020014), MethodImpl(MethodImplOptions.InternalCall)] get; }
        
        [DispId(0x60020015)]
        bool IsExportable { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020015)] get; }
        
        [DispId(0x60020016)]
        bool IsIndexed { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020016)] get; }
        
        [DispId(0x60020017)]
        bool IsVisible
        {
            [DispId(0x60020017), MethodImpl(MethodImplOptions.InternalCall)] get;
            [DispId(0x60020017), MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short) 0x40)] [param: In] set;
        }
        
        /// <summary>
        /// Returns the TExportFieldType enum directly; an enum crosses COM as its integer value.
        /// </summary>
        [DispId(0x60020018)]
        TExportFieldType Type { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020018)] get; }
        
        [DispId(0x60020019)]
        IFields Children { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020019)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// Field and HasField look up a child by name. The COM object decides how Field behaves
        /// when the name is absent, so check with HasField first if the name may not exist.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002001a)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IField Field([MarshalAs(UnmanagedType.BStr), In] string Name);
        
        [DispId(0x6002001b), MethodImpl(MethodImplOptions.InternalCall)]
        bool HasField([MarshalAs(UnmanagedType.BStr), In] string _name);
        
        [DispId(0x6002001c)]
        string FullName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002001c)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        [DispId(0x6002001d)]
        IFields Rows { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002001d)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        
        /// <summary>
        /// Addresses a table cell by column name and row number; this declaration does not fix the
        /// row base.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002001e)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IField Cell([MarshalAs(UnmanagedType.BStr), In] string _columnName, [In] int _rowNum);
        
        [DispId(0x6002001f), MethodImpl(MethodImplOptions.InternalCall)]
        void CheckRules();
        
        [DispId(0x60020020)]
        string Caption { [DispId(0x60020020), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        
        /// <summary>
        /// HasRuleError has a setter, so a caller can raise or clear the flag directly as well as
        /// read it.
        /// </summary>
        [DispId(0x60020021)]
        bool HasRuleError
        {
            [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)] get;
            [DispId(0x60020021), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set;
        }
        
        /// <summary>
        /// ReadOnlyInForm is writable, while ReadOnly above it is get-only.
        /// </summary>
        [DispId(0x60020023)]
        bool ReadOnlyInForm
        {
            [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)] get;
            [DispId(0x60020023), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set;
        }
    }
}
