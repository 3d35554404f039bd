/*
 * Declares the COM interface for a picture that can be changed. It reads image properties, saves,
 * analyses page layout, and runs edits such as rotation, flips, deskew, crop and filters. The
 * filter path takes two calls: a Create…Params method returns a parameter object, and the caller
 * fills it and passes it to the matching Apply… method or to Binarize. Every member is dispatched
 * to the COM object through its vtable.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;

    /// <summary>
    /// Because this is a ComImport interface, the declaration order must match the COM vtable.
    /// Inserting, removing or reordering a member shifts every later slot, and calls would then
    /// reach the wrong method.
    /// </summary>
    [Guid("AC493A79-06D4-42A5-9996-AAD3EA308CD1"), TypeLibType((short)0x1040), ComImport]
    public interface IEditablePictureObject : IPictureObject
    {
        /// <summary>
        /// Optional object parameters in this interface are marshaled as VARIANT. When a C# caller
        /// omits one, Type.Missing is sent, which the COM side receives as a missing argument.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60020000)]
        void SaveAs([MarshalAs(UnmanagedType.BStr), In] string _fileName, [In, MarshalAs(UnmanagedType.Struct), Optional] object _options);
        /// <summary>
        /// OLE_HANDLE values are carried as a 32-bit int rather than IntPtr.
        /// </summary>
        [DispId(0x60030000), ComAliasName("stdole.OLE_HANDLE")]
        int Handle { [DispId(0x60030000), MethodImpl(MethodImplOptions.InternalCall)][return: ComAliasName("stdole.OLE_HANDLE")] get; }
        /// <summary>
        /// hPal is the only property in this interface with a setter; the other properties are
        /// read-only.
        /// </summary>
        [DispId(0x60030001), ComAliasName("stdole.OLE_HANDLE")]
        int hPal { [DispId(0x60030001), MethodImpl(MethodImplOptions.InternalCall)][return: ComAliasName("stdole.OLE_HANDLE")] get; [DispId(0x60030001), MethodImpl(MethodImplOptions.InternalCall)][param: In, ComAliasName("stdole.OLE_HANDLE")] set; }
        [DispId(0x60030003)]
        short Type { [DispId(0x60030003), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x60030004)]
        int Width { [DispId(0x60030004), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x60030005)]
        int Height { [DispId(0x60030005), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x60030006)]
        bool IsBlackWhite { [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60030006)] get; }
        [DispId(0x60030007)]
        int XResolution { [DispId(0x60030007), MethodImpl(MethodImplOptions.InternalCall)] get; }
        [DispId(0x60030008)]
        int YResolution { [DispId(0x60030008), MethodImpl(MethodImplOptions.InternalCall)] get; }
        /// <summary>
        /// Returns a new IEditablePictureObject reference rather than the one it is called on.
        /// </summary>
        [DispId(0x60030009), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TORLATIX.WelleLia.IEditablePictureObject CreateEditableCopy();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000a)]
        int DetectPageOrientation([MarshalAs(UnmanagedType.Struct), In, Optional] object _language);
        /// <summary>
        /// TypeLibFunc 0x40 hides AnalyzePageOjects from type-library browsers. It must stay
        /// declared because it holds its own vtable slot ahead of AnalyzePageObjects, and removing
        /// it would shift that method and all later ones.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6003000b), TypeLibFunc(0x40)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TORLATIX.WelleLia.IPictureObjectsInfo AnalyzePageOjects([MarshalAs(UnmanagedType.Struct), In, Optional] object _reserved);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x6003000c), MethodImpl(MethodImplOptions.InternalCall)]
        TORLATIX.WelleLia.IPictureObjectsInfo AnalyzePageObjects([MarshalAs(UnmanagedType.Struct), In, Optional] object _reserved);
        [DispId(0x60040000), MethodImpl(MethodImplOptions.InternalCall)]
        void Rotate([In] int _angle);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60040001)]
        void FlipHorizontal();
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60040002)]
        void FlipVertical();
        [DispId(0x60040003), MethodImpl(MethodImplOptions.InternalCall)]
        void Invert([Optional, MarshalAs(UnmanagedType.Struct), In] object _rect);
        [DispId(0x60040004), MethodImpl(MethodImplOptions.InternalCall)]
        void ConvertToBW([Optional, MarshalAs(UnmanagedType.Struct), In] object _threshold);
        /// <summary>
        /// Deskew takes three separate optional VARIANTs, so any of them can be omitted on its own.
        /// </summary>
        [DispId(0x60040005), MethodImpl(MethodImplOptions.InternalCall)]
        void Deskew([Optional, MarshalAs(UnmanagedType.Struct), In] object _byLines, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _byBlackSquares, [In, MarshalAs(UnmanagedType.Struct), Optional] object _byText);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60040006)]
        void Despeckle([In, Optional, MarshalAs(UnmanagedType.Struct)] object _garbageSize);
        /// <summary>
        /// The region is passed as a string. The colour is given as three separate optional
        /// components, red, green and blue.
        /// </summary>
        [DispId(0x60040007), MethodImpl(MethodImplOptions.InternalCall)]
        void Erase([In, MarshalAs(UnmanagedType.BStr)] string _rectString, [Optional, MarshalAs(UnmanagedType.Struct), In] object _rColor, [Optional, In, MarshalAs(UnmanagedType.Struct)] object _gColor, [MarshalAs(UnmanagedType.Struct), In, Optional] object _bColor);
        [DispId(0x60040008), MethodImpl(MethodImplOptions.InternalCall)]
        void Crop([MarshalAs(UnmanagedType.BStr), In] string _rectString);
        /// <summary>
        /// CutOut returns a new IEditablePictureObject for the given rectangle string, whereas Crop
        /// takes the same kind of string and returns nothing.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60040009)]
        TORLATIX.WelleLia.IEditablePictureObject CutOut([MarshalAs(UnmanagedType.BStr), In] string _rectString);
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6004000a)]
        void Scale([In] int _ratio);
        /// <summary>
        /// Width, height and resolution are passed as three ints, while Scale takes a single ratio.
        /// </summary>
        [DispId(0x6004000b), MethodImpl(MethodImplOptions.InternalCall)]
        void FreeScale([In] int _newWidth, [In] int _newHeight, [In] int _newResolution);
        /// <summary>
        /// Each Create…Params method returns the parameter type that one of the methods below
        /// takes. For example, CreateLocalContrastFilterParams feeds ApplyLocalContrastFilter, and
        /// CreateBinarizationParams feeds Binarize.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6004000c)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TORLATIX.WelleLia.ILocalContrastParams CreateLocalContrastFilterParams();
        [MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(0x6004000d)]
        TORLATIX.WelleLia.IShadowsHighlightsParams CreateShadowsHighlightsFilterParams();
        [return: MarshalAs(UnmanagedType.Interface)]
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x6004000e)]
        TORLATIX.WelleLia.IBinarizationParams CreateBinarizationParams();
        [DispId(0x6004000f), MethodImpl(MethodImplOptions.InternalCall)]
        [return: MarshalAs(UnmanagedType.Interface)]
        TORLATIX.WelleLia.IContourSmootherParams CreateContourSmootherParams();
        /// <summary>
        /// The four Apply/Binarize methods each take the interface built by the matching
        /// Create…Params call above.
        /// </summary>
        [MethodImpl(MethodImplOptions.InternalCall), DispId(0x60040010)]
        void ApplyLocalContrastFilter([MarshalAs(UnmanagedType.Interface), In] TORLATIX.WelleLia.ILocalContrastParams _params);
        [DispId(0x60040011), MethodImpl(MethodImplOptions.InternalCall)]
        void ApplyShadowsHighlightsFilter([In, MarshalAs(UnmanagedType.Interface)] TORLATIX.WelleLia.IShadowsHighlightsParams _params);
        [DispId(0x60040012), MethodImpl(MethodImplOptions.InternalCall)]
        void Binarize([MarshalAs(UnmanagedType.Interface), In] TORLATIX.WelleLia.IBinarizationParams _params);
        [DispId(0x60040013), MethodImpl(MethodImplOptions.InternalCall)]
        void ApplyContourSmoother([MarshalAs(UnmanagedType.Interface), In] TORLATIX.WelleLia.IContourSmootherParams _params);
    }
}
