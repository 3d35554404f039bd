/*
 * Declares COM interop interfaces through which managed code drives an unmanaged component. They
 * cover regions of fields on a page, collections of regions and fields, a tools object, local
 * contrast parameters, matched section details and matching settings. Every member is bodyless and
 * marked InternalCall, so the runtime forwards each call to the COM object instead of running any
 * C#. Each collection exposes a count, an integer indexer and an enumerator that a custom
 * marshaler adapts for foreach. Members marshaled as UnmanagedType.Interface return runtime
 * callable wrappers, so callers can move from a region to its page, field or picture.
 */
using System;
using System.Collections;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    /// <summary>
    /// Field region on page.
    /// </summary>
    [ComImport]
    [TypeLibType(4160)]
    [Guid("C2E9E931-1B7C-43AA-A3F4-592B3862ABFD")]
    public interface IFieldRegion
    {
        /// <summary>
        /// Keep the declaration order of every member in these interfaces. A COM-imported interface
        /// maps its members to vtable slots in the order they are declared, so inserting or
        /// reordering one sends every later call to the wrong slot.
        /// </summary>
        [DispId(0x60020000)]
        int PageIndex { [DispId(0x60020000), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Results marshaled as UnmanagedType.Interface arrive as runtime callable wrappers around
        /// the live COM object, not as copies.
        /// </summary>
        [DispId(0x60020001)]
        IPage Page { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020001)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020002)]
        IRects Rects { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020003)]
        IRect SurroundingRect { [DispId(0x60020003), MethodImpl(MethodImplOptions.InternalCall)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020004)]
        IPictureObject Picture { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020005)]
        bool IsMatched { [DispId(0x60020005), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// PreserveSig is not set, so a failing HRESULT from the COM side surfaces in the caller as
        /// an exception rather than as a return code.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020006)]
        void Delete();
        [DispId(0x60020007)]
        IField Field { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020007)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    /// <summary>
    /// Collection of field regions.
    /// </summary>
    [Guid("49F0211D-3972-4128-8731-FFEFD7972D6A")]
    [ComImport]
    [TypeLibType(4160)]
    public interface IFieldRegions : IEnumerable
    {
        /// <summary>
        /// The custom marshaler turns the COM enumerator returned here into a .NET IEnumerator,
        /// which is what lets foreach walk the collection. The new modifier hides
        /// IEnumerable.GetEnumerator with this COM-backed version.
        /// </summary>
        [TypeLibFunc((short) 1)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [MethodImpl(MethodImplOptions.InternalCall)]
        new IEnumerator GetEnumerator();
        /// <summary>
        /// The index goes to the COM object by value. Its valid range, and whether counting starts
        /// at zero or one, are decided on the COM side, not here.
        /// </summary>
        [DispId(0)]
        IFieldRegion this[[In] int _index] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020002)]
        int Count { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)] get; }
    }

    /// <summary>
    /// Collection of fields.
    /// </summary>
    [Guid("D43C8B00-98DA-4C31-95E5-64C482591B18")]
    [ComImport]
    [TypeLibType(4160)]
    public interface IFields : IEnumerable
    {
        /// <summary>
        /// Uses the same enumerator marshaling as IFieldRegions.GetEnumerator, so foreach over
        /// fields yields the objects the COM side hands out.
        /// </summary>
        [TypeLibFunc((short) 1)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [MethodImpl(MethodImplOptions.InternalCall)]
        new IEnumerator GetEnumerator();
        [DispId(0)]
        IField this[[In] int _index] { [MethodImpl(MethodImplOptions.InternalCall), DispId(0)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(0x60020002)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] get; }
        /// <summary>
        /// _insertAt is a position given to the COM object. The created field comes back already
        /// wrapped as IField, so the caller can use it right away.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020003)]
        IField AddNew([In] int _insertAt);
        /// <summary>
        /// _what is marshaled as a VARIANT, so any boxed value reaches the COM side with its type
        /// tag. How it is matched to a field is decided there.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020004)]
        void Delete([In, MarshalAs(UnmanagedType.Struct)] object _what);
    }

    /// <summary>
    /// Utility entry point with no shared state in the interface itself. Each member is an
    /// independent call: creating saving options, building editable pictures, checking licences,
    /// classifying pages, showing messages, and reading session, script context and localized
    /// strings.
    /// </summary>
    [Guid("183AB8DC-0756-4645-B482-04A601471F1C")]
    [TypeLibType(4160)]
    [ComImport]
    public interface IWelleLiaTools
    {
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020000)]
        IExportImageSavingOptions NewImageSavingOptions();

        /// <summary>
        /// The runtime converts the returned BSTR into a managed string and frees the native one.
        /// </summary>
        [return: MarshalAs(UnmanagedType.BStr)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020001)]
        string Rect([In] int _left, [In] int _top, [In] int _right, [In] int _bottom);

        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020002)]
        bool IsModuleAllowedByLicense([In, MarshalAs(UnmanagedType.BStr)] string _authorId, [In, MarshalAs(UnmanagedType.BStr)] string _moduleName);

        /// <summary>
        /// When the caller omits pageNumber, C# passes Type.Missing. Interop sends that as a
        /// missing-parameter VARIANT, which leaves the choice of default to the COM object.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020003)]
        IEditablePictureObject LoadImage([In, MarshalAs(UnmanagedType.BStr)] string _path, [MarshalAs(UnmanagedType.Struct), In, Optional] object pageNumber);

        /// <summary>
        /// _isError is optional and travels as a VARIANT just like pageNumber above. Omitting it
        /// lets the COM side apply its own default.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020004)]
        void ShowMessage([In, MarshalAs(UnmanagedType.BStr)] string _text, [MarshalAs(UnmanagedType.Struct), In, Optional] object _isError);

        /// <summary>
        /// _page is passed as an interface pointer. Both optional arguments are untyped VARIANTs,
        /// so only the COM object checks what values they hold.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020005)]
        IPageClassificationResult ClassifyPage([MarshalAs(UnmanagedType.Interface), In] IPage _page, [MarshalAs(UnmanagedType.Struct), In, Optional] object _processingCallback, [MarshalAs(UnmanagedType.Struct), In, Optional] object _detectClassesWithoutLayout);

        /// <summary>
        /// The bitmap handle is declared as a 32-bit int with the OLE_HANDLE alias. The optional
        /// resolution follows the same missing-VARIANT rule as the other optional arguments.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall)]
        [DispId(0x60020006)]
        IEditablePictureObject PictureFromHBitmap([ComAliasName("stdole.OLE_HANDLE"), In] int _bitmap, [Optional, MarshalAs(UnmanagedType.Struct), In] object _resolution);

        /// <summary>
        /// The three properties that follow are read-only. Each read makes a fresh call across the
        /// COM boundary.
        /// </summary>
        [DispId(0x60020007)]
        IUserSessionInfo CurrentUserSession { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020007)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020008)]
        IScriptDefinitionContext ScriptContext { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020008)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020009)]
        IProperties LocalizedStrings { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020009)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    /// <summary>
    /// Every property has a getter and a setter that share one dispatch id, so a late-bound get and
    /// put reach the same member. Values are plain ints, and any limits on them are enforced by the
    /// COM object, not here.
    /// </summary>
    [ComImport]
    [Guid("12022159-5EE9-412C-A9BE-45C9148DCEA7")]
    [TypeLibType(4160)]
    public interface ILocalContrastParams
    {
        [DispId(0x60020000)]
        int Radius { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] [param: In] set; }
        [DispId(0x60020002)]
        int Contrast { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] [param: In] set; }
        [DispId(0x60020004)]
        int Brightness { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] [param: In] set; }
        [DispId(0x60020006)]
        int TargetBrightness { [DispId(0x60020006), MethodImpl(MethodImplOptions.InternalCall)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020006)] [param: In] set; }
        [DispId(0x60020008)]
        int NoiseLevel { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020008)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020008)] [param: In] set; }
        [DispId(0x6002000a)]
        int NoiseSensitivity { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000a)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6002000a)] [param: In] set; }
    }

    /// <summary>
    /// Every member is read-only. DocumentDefinition returns a wrapped interface, while the other
    /// members return plain values or BSTR strings.
    /// </summary>
    [Guid("E0A73490-13CD-49B3-8658-DB8BFB9AF34E")]
    [ComImport]
    [TypeLibType(4160)]
    public interface IMatchedSectionInfo
    {
        [DispId(0x60020000)]
        string Name { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] [return: MarshalAs(UnmanagedType.BStr)] get; }

        [DispId(0x60020001)]
        bool IsFlexible { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020001)] get; }

        [DispId(0x60020002)]
        int FlexibleInstanceId { [DispId(0x60020002), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(0x60020003)]
        int SectionDefinitionPageNumber { [DispId(0x60020003), MethodImpl(MethodImplOptions.InternalCall)] get; }

        [DispId(0x60020004)]
        IDocumentDefinitionInfo DocumentDefinition { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(0x60020005)]
        string FlexibleAlternativeName { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020005)] [return: MarshalAs(UnmanagedType.BStr)] get; }
    }

    /// <summary>
    /// Settable options read by the COM side. Each assignment is forwarded straight away, so there
    /// is no local copy to keep in sync.
    /// </summary>
    [Guid("15CE482A-9301-421F-9B26-F525CFCCE3BD")]
    [TypeLibType(4160)]
    [ComImport]
    public interface IMatchingInfo
    {
        /// <summary>
        /// The string is marshaled as a BSTR in both directions. The setter allocates the native
        /// copy that it hands over.
        /// </summary>
        [DispId(0x60020000)]
        string DefinitionsList { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] [return: MarshalAs(UnmanagedType.BStr)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(0x60020002)]
        bool ForceMatch { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020002)] [param: In] set; }
        [DispId(0x60020004)]
        bool NeedRecognition { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] get; [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020004)] [param: In] set; }
        [DispId(0x60020006)]
        int MaxPagesToMatch { [DispId(0x60020006), MethodImpl(MethodImplOptions.InternalCall)] get; [DispId(0x60020006), MethodImpl(MethodImplOptions.InternalCall)] [param: In] set; }
    }
}
