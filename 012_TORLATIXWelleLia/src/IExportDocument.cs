/*
 * Declares the COM interface for one document handed to export. It exposes fields by name, pages,
 * child fields, processing flags, symbol counts, errors and warnings, its batch, registration
 * properties, and a per-module license check. Indexed properties that C# cannot declare by name
 * appear as get_… methods marked SpecialName.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    [Guid("4BF099FD-3122-4DC2-9100-07C9DC42B810"), ComImport, TypeLibType((short)0x1040)]
    public interface IExportDocument
    {
        /// <summary>
        /// IndexerName maps this indexer to the COM property Field, so a C# caller writes
        /// doc["Name"]. get_HasField takes the same name and can be called before it.
        /// </summary>
        [IndexerName("Field"), DispId(0x60020000)]
        TORLATIX.WelleLia.IExportField this[[In, MarshalAs(UnmanagedType.BStr)] string Name] { [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// SpecialName with the get_ prefix keeps the COM parameterized property HasField. C# has
        /// no named indexed properties, so callers invoke it as a method.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020001), SpecialName]
        bool get_HasField([In, MarshalAs(UnmanagedType.BStr)] string Name);
        [DispId(0x60020002)]
        TORLATIX.WelleLia.IExportPages Pages { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020003)]
        TORLATIX.WelleLia.IExportFields Children { [return: MarshalAs(UnmanagedType.Interface)][DispId(0x60020003), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// The options argument is an optional VARIANT; when omitted, Type.Missing is passed.
        /// </summary>
        [DispId(0x60020004), MethodImpl(MethodImplOptions.InternalCall)]
        void SaveAs([In, MarshalAs(UnmanagedType.BStr)] string fileName, [In, MarshalAs(UnmanagedType.Struct), Optional] object options);
        [DispId(0x60020005)]
        bool IsAssembled { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020005)] get; }
        [DispId(0x60020006)]
        bool IsVerified { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020006)] get; }
        [DispId(0x60020007)]
        bool IsExported { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020007)] get; }
        [DispId(0x60020008)]
        string TemplateName { [return: MarshalAs(UnmanagedType.BStr)][DispId(0x60020008), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x60020009)]
        string ProcessingErrors { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020009)][return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(0x6002000a)]
        string ProcessingWarnings { [return: MarshalAs(UnmanagedType.BStr)][DispId(0x6002000a), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Each property read here is a separate call into the COM object. Code that reads these
        /// counts repeatedly, such as inside a loop, can read each one once and keep the value.
        /// </summary>
        [DispId(0x6002000b)]
        int TotalSymbolsCount { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000b)] get; }
        [DispId(0x6002000c)]
        int RecognizedSymbolsCount { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000c)] get; }
        [DispId(0x6002000d)]
        int UncertainSymbolsCount { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000d)] get; }
        /// <summary>
        /// This Id is a string, while IExportBatch.Id is an int.
        /// </summary>
        [DispId(0x6002000e)]
        string Id { [return: MarshalAs(UnmanagedType.BStr)][DispId(0x6002000e), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x6002000f)]
        string BatchName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000f)][return: MarshalAs(UnmanagedType.BStr)] get; }
        /// <summary>
        /// Batch returns the batch as an interface, while BatchName above returns only its name
        /// string.
        /// </summary>
        [DispId(0x60020010)]
        TORLATIX.WelleLia.IBatch Batch { [return: MarshalAs(UnmanagedType.Interface)][MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020010)] get; }
        /// <summary>
        /// The value arrives as a VARIANT marshaled to object, so the caller must check its runtime
        /// type before using it.
        /// </summary>
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020011)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object get_IndexedItemValue([In, MarshalAs(UnmanagedType.BStr)] string Name);
        /// <summary>
        /// Same COM pattern as HasField: a named property taking a string key, declared here as a
        /// method rather than as an indexer.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [SpecialName, MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020012)]
        string get_RegistrationProperty([MarshalAs(UnmanagedType.BStr), In] string Name);
        [DispId(0x60020013)]
        TORLATIX.WelleLia.IProperties RegistrationProperties { [DispId(0x60020013), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020014)]
        TORLATIX.WelleLia.IActionResult Action { [return: MarshalAs(UnmanagedType.Interface)][DispId(0x60020014), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Both the author id and the module name are passed as BSTR strings, and the answer comes
        /// back as a bool.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020015)]
        bool IsModuleAllowedByLicense([MarshalAs(UnmanagedType.BStr), In] string authorId, [MarshalAs(UnmanagedType.BStr), In] string moduleName);
    }
}
