/*
 * Declares managed views of COM interfaces so that .NET code can call a component that describes
 * rule fields, their page regions and rectangles, pages, tags, values and section definitions.
 * Each interface is marked ComImport with a fixed IID and flagged dual and dispatchable, so calls
 * can go through the vtable or by DispId through IDispatch. Because of this, the GUIDs, the member
 * order and the ids must all match the component's type library. Item interfaces lead to one
 * another through properties such as Regions and Rects, and each collection interface pairs a
 * restricted enumerator with a default indexer and a Count.
 */
using System;
using System.Runtime.InteropServices;
using System.Collections;

namespace TORLATIX.WelleLia {
    
    // IRuleField ---------------------------------------------------------
    
    [ComImport]
    [Guid("37882D34-2059-41F4-8770-AC5361FF59B7")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleField {
        [DispId(0x60020000)] IRuleFields Items { get; }
        [DispId(0x60020001)] string Name { get; }
        /// <summary>
        /// Value is typed object, so it crosses as a VARIANT and may arrive as any boxed COM type;
        /// check its runtime type before casting. In this interface the ids skip one number after
        /// each read-write property (0x60020002 to 0x60020004, 0x60020006 to 0x60020008); keep them
        /// exactly as declared, because late-bound callers dispatch by number.
        /// </summary>
        [DispId(0x60020002)] object Value { get; set; }
        [DispId(0x60020004)] string Text { get; set; }
        [DispId(0x60020006)] bool IsVerified { get; set; }
        [DispId(0x60020008)] bool IsMatched { get; }
        /// <summary>
        /// UnmanagedType.Struct on an object parameter means a VARIANT, so a string, a number or
        /// null passed here is wrapped by the interop layer. The parameter shares the method's
        /// name, so a named argument is also written Suggest.
        /// </summary>
        [DispId(0x60020009)] void Suggest([In] [MarshalAs(UnmanagedType.Struct)] object Suggest);
        [DispId(0x6002000A)] bool IsValid { get; }
        [DispId(0x6002000B)] string SuspiciousSymbols { get; }
        [DispId(0x6002000C)] bool IsCertain { get; set; }
        /// <summary>
        /// Regions is the first step of the path from a field to coordinates: a region gives Rects
        /// and SurroundingRect, and each of those gives IRuleRect edges.
        /// </summary>
        [DispId(0x6002000E)] IRuleFieldRegions Regions { get; }
        [DispId(0x6002000F)] bool ReadOnly { get; }
        [DispId(0x60020010)] bool IsExportable { get; }
        [DispId(0x60020011)] bool IsIndexed { get; }
        [DispId(0x60020012)] bool IsVisible { get; }
    }

    // IRuleFieldRegion ---------------------------------------------------
    
    [ComImport]
    [Guid("913B62C3-7E10-4B48-A182-CD6B2E9F6656")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleFieldRegion {
        [DispId(0x60020000)] int PageIndex { get; }
        [DispId(0x60020001)] IRuleRects Rects { get; }
        [DispId(0x60020002)] IRuleRect SurroundingRect { get; }
        /// <summary>
        /// Picture uses the stdole IPicture interface, so the project needs a reference to the
        /// stdole interop assembly to compile against it.
        /// </summary>
        [DispId(0x60020003)] stdole.IPicture Picture { get; }
    }
    
    // IRuleFieldRegions --------------------------------------------------
    
    [ComImport]
    [Guid("BA2D9EA3-BED5-421D-B922-7DDB4B28292C")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleFieldRegions : IEnumerable {
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM, the id COM uses for _NewEnum. The custom marshaler turns
        /// the component's IEnumVARIANT into a .NET IEnumerator, which is what lets foreach walk
        /// the collection. The new modifier replaces IEnumerable.GetEnumerator so that this
        /// marshaling applies, and FRestricted marks the member restricted in the type library.
        /// </summary>
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        /// <summary>
        /// DispId 0 is DISPID_VALUE, which makes the indexer the default member so late-bound
        /// clients can index the collection directly. Whether the first index is zero or one is
        /// decided by the component, not by this declaration; foreach avoids depending on it.
        /// </summary>
        [DispId(0x00000000)] IRuleFieldRegion this[[In] int Index] { get; }
        /// <summary>
        /// Count has id 0x60020002 in every collection interface here; repeating ids across sibling
        /// interfaces is fine because DispIds are scoped per interface.
        /// </summary>
        [DispId(0x60020002)] int Count { get; }
    }
    
    // IRuleFields --------------------------------------------------------
    
    [ComImport]
    [Guid("E119413D-693E-449A-955D-D2BBDE68E748")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleFields : IEnumerable {
        /// <summary>
        /// The enumerator is non-generic, so enumerated items arrive as object and must be cast to
        /// IRuleField before their members can be used.
        /// </summary>
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        [DispId(0x00000000)] IRuleField this[[In] int Index] { get; }
        [DispId(0x60020002)] int Count { get; }
    }
    
    // IRulePage ----------------------------------------------------------
    
    [ComImport]
    [Guid("BDC82233-C10B-4BCD-9D8E-D29B22ACBB7F")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRulePage {
        [DispId(0x60020000)] string ImageSourceType { get; }
        [DispId(0x60020001)] string ImageSource { get; }
        [DispId(0x60020002)] int ImageSourcePageNumber { get; }
        [DispId(0x60020003)] string ImageSourceFileSubPath { get; }
        [DispId(0x60020004)] IRuleRect Rect { get; }
    }
    
    // IRulePages ---------------------------------------------------------
    
    [ComImport]
    [Guid("72124AEE-D860-44CE-9EEA-078551BADEAD")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRulePages : IEnumerable {
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        [DispId(0x00000000)] IRulePage this[[In] int Index] { get; }
        [DispId(0x60020002)] int Count { get; }
    }
    
    // IRuleRect ----------------------------------------------------------
    
    [ComImport]
    [Guid("038F5718-41C9-4660-BC14-63DDD2FE02FB")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleRect {
        /// <summary>
        /// Edges come as four separate ints, so size is derived. For example, with Left 10 and
        /// Right 110, Right minus Left gives 100 for exclusive edges, or 101 if the component
        /// treats Right as inclusive.
        /// </summary>
        [DispId(0x60020000)] int Left { get; }
        [DispId(0x60020001)] int Right { get; }
        [DispId(0x60020002)] int Top { get; }
        [DispId(0x60020003)] int Bottom { get; }
    }
    
    // IRuleRects ---------------------------------------------------------
    
    [ComImport]
    [Guid("EA643A15-D4BB-4CBA-8AC7-A301A0F7395A")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleRects : IEnumerable {
        /// <summary>
        /// Enumerating yields rectangle wrappers typed as object; cast each one to IRuleRect before
        /// reading its edges.
        /// </summary>
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        [DispId(0x00000000)] IRuleRect this[[In] int Index] { get; }
        [DispId(0x60020002)] int Count { get; }
    }
    
    // IRuleTag -----------------------------------------------------------
    
    [ComImport]
    [Guid("0672F322-307B-43F6-86B9-6A1A86677F27")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleTag {
        [DispId(0x60020000)] string Value { get; }
    }
    
    // IRuleTags ----------------------------------------------------------
    
    [ComImport]
    [Guid("1C55C13A-213E-42AD-8568-EC05BCCB6F12")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleTags : IEnumerable {
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        [DispId(0x00000000)] IRuleTag this[[In] int _index] { get; }
        [DispId(0x60020002)] int Count { get; }
        /// <summary>
        /// The tag text is marshaled as a BSTR, and the call answers with one bool instead of an
        /// enumeration over the tags. How values are compared, including case, is decided by the
        /// component.
        /// </summary>
        [DispId(0x60020003)] bool HasTagWithValue([In] [MarshalAs(UnmanagedType.BStr)] string _tagValue);
    }
    
    // IRuleValue ---------------------------------------------------------
    
    [ComImport]
    [Guid("74739240-282F-43DA-974B-9E3ADA638CCD")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IRuleValue {
        [DispId(0x60020000)] string Text { get; set; }
        [DispId(0x60020002)] string SuspiciousSymbols { get; }
        /// <summary>
        /// ErrorMessage has a setter alongside Text, so code can write a message back onto the
        /// value object as well as read one.
        /// </summary>
        [DispId(0x60020003)] string ErrorMessage { get; set; }
    }
    
    // IScriptBinaryAttributes --------------------------------------------
    
    [ComImport]
    [Guid("08F6FB42-07FD-4232-8A47-F4F7BA7FA892")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IScriptBinaryAttributes {
        /// <summary>
        /// Has takes a single bit number rather than a mask, so testing several bits takes one call
        /// per bit.
        /// </summary>
        [DispId(0x60020000)] bool Has([In] int _bitNumber);
    }
    
    // IScriptDefinitionContext -------------------------------------------
    
    [ComImport]
    [Guid("66A1B31D-6BB8-410E-A2D6-41F4376243AA")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface IScriptDefinitionContext {
        /// <summary>
        /// The file name is marshaled as a BSTR; how it is resolved to a file is left to the
        /// component, and the result comes back as an IUserAttachment wrapper.
        /// </summary>
        [DispId(0x60020000)] IUserAttachment LoadFile([In] [MarshalAs(UnmanagedType.BStr)] string _fileName);
        /// <summary>
        /// FHidden on the getter hides ProjectRootContext from type library browsers, but C#
        /// callers can still read it like any other property.
        /// </summary>
        [DispId(0x60020001)] IScriptDefinitionContext ProjectRootContext { [TypeLibFunc(TypeLibFuncFlags.FHidden)] get; }
        [DispId(0x60020002)] IProject Project { get; }
    }
    
    // ISectionDefinitionInfo ---------------------------------------------
    
    [ComImport]
    [Guid("195BAC94-74D7-427B-8B09-A6B06DAEBBA3")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISectionDefinitionInfo {
        [DispId(0x60020000)] string Name { get; }
        [DispId(0x60020001)] bool IsFlexible { get; }
    }
    
    // ISectionDefinitionInfoArray ----------------------------------------
    
    [ComImport]
    [Guid("ECA4ED14-7264-42B3-9F42-039A5C023449")]
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    public interface ISectionDefinitionInfoArray : IEnumerable {
        /// <summary>
        /// As with the other collections, items arrive as object and must be cast to
        /// ISectionDefinitionInfo before Name or IsFlexible can be read.
        /// </summary>
        [DispId(-4)] [TypeLibFunc(TypeLibFuncFlags.FRestricted)] [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")] new IEnumerator GetEnumerator();
        [DispId(0x00000000)] ISectionDefinitionInfo this[[In] int _index] { get; }
        [DispId(0x60020002)] int Count { get; }
    }
}
