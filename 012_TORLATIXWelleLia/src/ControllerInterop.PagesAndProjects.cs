/*
 * Declares managed views of COM interfaces for pages, page pictures, picture analysis counts,
 * principals, projects and a processing callback, so managed code can call a native component
 * through runtime-callable wrappers. No member has a managed body: each is marked InternalCall,
 * and the runtime forwards the call to the COM object. The marshaler converts strings to and from
 * BSTRs and wraps interface results in managed objects. Return types link the interfaces: a caller
 * goes from a project to its principals, from a pages collection to each page, and from a page to
 * its picture and that picture's analysis counts. Because the types are imported, their GUIDs,
 * member order and DispIds must match the native type library exactly.
 */
namespace TORLATIX.WelleLia { 
   /// <summary>
   /// TypeLibType(4160) combines the dual and dispatchable flags of TypeLibTypeFlags, so the
   /// interface can be reached both through its vtable and by DispId through IDispatch. The GUID is
   /// the interface id the runtime asks for when a page object is cast to this type.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("953F1B0F-8943-4890-9BD8-AF84A074627E")]
public interface IPage
{
  /// <summary>
  /// For an imported interface, declaration order is vtable order. The runtime calls each member by
  /// its slot position, so inserting, removing or reordering a member here shifts every later slot
  /// and sends calls to the wrong native method.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743808)]
  string ImageSourceType { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743808)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  /// <summary>
  /// The BSTR returned by this getter, like the one from each other string getter here, is copied
  /// into a managed string and freed by the marshaler. A null BSTR arrives as null, so callers
  /// should not assume a non-null path.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743809)]
  string ImageSource { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743809)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  /// <summary>
  /// An int is blittable, so it needs no MarshalAs and comes back as the raw 32-bit value the
  /// component returns.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743810)]
  int ImageSourcePageNumber { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] get; }

  [System.Runtime.InteropServices.DispId(1610743811)]
  string ImageSourceFileSubPath { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743811)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  /// <summary>
  /// The rectangle comes back as a COM interface pointer wrapped in a runtime-callable wrapper.
  /// That wrapper holds a reference on the native object until it is collected or released with
  /// Marshal.ReleaseComObject.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743812)]
  IRect Rect { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743812)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// This property is read-write. Its get and set share one DispId and differ only by invoke kind.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743813)]
  bool ExcludedFromDocumentImage
  {
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743813)] get;
    // A bool on a COM interface marshals as VARIANT_BOOL by default. The In attribute marks the
    // value as flowing only into the component.
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743813)] [param: System.Runtime.InteropServices.In] set;
  }

  /// <summary>
  /// The DispIds skip a number after this file's read-write properties (here, and after Comment and
  /// hPal). Copy the numbers as they stand rather than renumbering them in sequence.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743815)]
  string SectionName { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743815)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  /// <summary>
  /// TypeLibFunc(64) is the hidden flag of TypeLibFuncFlags. It only keeps the member out of
  /// type-library browsers: the getter still has its slot and can be called from managed code.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743816)]
  string TemplateName { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.TypeLibFunc(64), System.Runtime.InteropServices.DispId(1610743816)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  [System.Runtime.InteropServices.DispId(1610743817)]
  string Id { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743817)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  [System.Runtime.InteropServices.DispId(1610743818)]
  IPictureObject Picture { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743818)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// This member is also hidden and lives in its own slot between Picture and IsAnalyzed. _options
  /// travels as a VARIANT, and the Optional attribute lets late-bound callers leave it out.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.TypeLibFunc(64)]
  [System.Runtime.InteropServices.DispId(1610743819)]
  void SaveAs([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _fileName, [System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _options);

  [System.Runtime.InteropServices.DispId(1610743820)]
  bool IsAnalyzed { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743820)] get; }

  /// <summary>
  /// This property returns the owning document as a wrapped interface, so a page can be traced back
  /// to its document without holding the document separately.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743821)]
  IDocument Document { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743821)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  [System.Runtime.InteropServices.DispId(1610743822)]
  int Index { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743822)] get; }

  [System.Runtime.InteropServices.DispId(1610743823)]
  IMatchedSectionInfo MatchedSection { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743823)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// When the argument is a wrapper obtained from this component, the marshaler passes back its
  /// underlying native pointer. A managed object implementing IPictureObject would instead be
  /// exposed through a COM-callable wrapper.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743824)]
  void ReplaceImage([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] IPictureObject _newPicture);

  /// <summary>
  /// This method takes and returns nothing, so a failure in the component shows up only as an
  /// exception, typically a COMException built from the failing HRESULT.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743825)]
  void MarkAsAnnex();

  [System.Runtime.InteropServices.DispId(1610743826)]
  IUserAttachments Attachments { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743826)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  [System.Runtime.InteropServices.DispId(1610743827)]
  string Comment
  {
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743827)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get;
    // On set, the managed string is converted to a BSTR for the duration of the call and freed
    // afterwards.
    [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743827)] [param: System.Runtime.InteropServices.In] [param: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] set;
  }

  /// <summary>
  /// InternalId is hidden like TemplateName and returns an int. It is a separate member from the
  /// string Id above, with its own slot.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743829)]
  int InternalId { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.TypeLibFunc(64), System.Runtime.InteropServices.DispId(1610743829)] get; }

  [System.Runtime.InteropServices.DispId(1610743830)]
  int SourceImageRotation { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743830)] get; }

  /// <summary>
  /// The text arrives as one BSTR, which can be large. Each read crosses into the component and
  /// copies the whole string again.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743831)]
  string FullText { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743831)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  
}

   /// <summary>
   /// The classification result is imported the same way as IPage. Its two getters fill the first
   /// two slots in the order shown.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("25DAE3AD-E3A8-48A1-9E7C-A77EEC35A873")]
public interface IPageClassificationResult
{
  /// <summary>
  /// The enum result marshals as its underlying integer value, so the native value must exist in
  /// TPageClassificationType for a named match.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743808)]
  TPageClassificationType PageType { [System.Runtime.InteropServices.DispId(1610743808), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

  /// <summary>
  /// MatchedSections is a single string rather than a collection. Any splitting into individual
  /// sections is left to the caller.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743809)]
  string MatchedSections { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743809)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  
}

   /// <summary>
   /// Deriving from IEnumerable lets C# foreach walk the pages. The foreach binds to the
   /// GetEnumerator redeclared below.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("8D13E01A-D219-4A38-9289-991EBFFD07A3")]
public interface IPages : System.Collections.IEnumerable
{
  /// <summary>
  /// new hides the inherited GetEnumerator so that this slot, DispId and marshaler are used.
  /// DispId(-4) is the standard DISPID_NEWENUM, and TypeLibFunc(1) is the restricted flag. The
  /// custom marshaler turns the component's IEnumVARIANT into an IEnumerator whose Current values
  /// are wrapped page objects.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(-4)]
  [System.Runtime.InteropServices.TypeLibFunc(1)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
  new System.Collections.IEnumerator GetEnumerator();

  /// <summary>
  /// DispId(0) makes the indexer the default member, so late-bound callers reach it with the
  /// collection name and an index. The component decides the valid index range.
  /// </summary>
  [System.Runtime.InteropServices.DispId(0)]
  IPage this[[System.Runtime.InteropServices.In] int _index] { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(0)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// Count is read on each call from the component rather than cached, so it reflects the
  /// collection at the moment of the read.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743810)]
  int Count { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] get; }

  
}

   /// <summary>
   /// An imported interface does not inherit its base interface's slots. The member taken from
   /// IExportPicture is therefore redeclared first, keeping this vtable aligned with the native
   /// one.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("2EF03805-5599-4D4F-8482-596304C910AA")]
public interface IPictureObject : IExportPicture
{
  /// <summary>
  /// new hides the base SaveAs. Its DispId sits in a lower range than the members that follow, so
  /// keep both ranges exactly as declared. _options is passed as a VARIANT.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743808)]
  new void SaveAs([System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _fileName, [System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _options);

  /// <summary>
  /// ComAliasName only records the stdole.OLE_HANDLE alias for tools. The handle travels as a
  /// 32-bit int, a raw value rather than a managed object, and nothing here closes it.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610809344)]
  [System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")]
  int Handle { [System.Runtime.InteropServices.DispId(1610809344), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")] get; }

  /// <summary>
  /// hPal is the only settable member of this interface, and its get and set share one DispId.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610809345)]
  [System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")]
  int hPal
  {
    [System.Runtime.InteropServices.DispId(1610809345), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")] get;
    [System.Runtime.InteropServices.DispId(1610809345), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [param: System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE"), System.Runtime.InteropServices.In] set;
  }

  /// <summary>
  /// The short result is passed through unchanged, and the shown code does not say what its values
  /// mean.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610809347)]
  short Type { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809347)] get; }

  [System.Runtime.InteropServices.DispId(1610809348)]
  int Width { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809348)] get; }

  [System.Runtime.InteropServices.DispId(1610809349)]
  int Height { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809349)] get; }

  /// <summary>
  /// The flag comes back as a VARIANT_BOOL by default marshaling, like the other bool members here.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610809350)]
  bool IsBlackWhite { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809350)] get; }

  /// <summary>
  /// XResolution and YResolution are separate ints, so pictures with unequal horizontal and
  /// vertical values can be represented.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610809351)]
  int XResolution { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809351)] get; }

  [System.Runtime.InteropServices.DispId(1610809352)]
  int YResolution { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610809352)] get; }

  /// <summary>
  /// This method returns the copy as a new wrapped interface. It is the only member of this
  /// interface that returns another picture type.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610809353)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
  IEditablePictureObject CreateEditableCopy();

  /// <summary>
  /// _language is passed as an optional VARIANT, and the int result is returned as is. The shown
  /// code does not interpret the result.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610809354)]
  int DetectPageOrientation([System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _language);

  /// <summary>
  /// The hidden member and the visible member declared next take the same VARIANT and return the
  /// same type. Each has its own slot and DispId, so both must stay, in this order, even if callers
  /// use only one.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.TypeLibFunc(64)]
  [System.Runtime.InteropServices.DispId(1610809355)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
  IPictureObjectsInfo AnalyzePageOjects([System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _reserved);

  /// <summary>
  /// This overload returns the counts that IPictureObjectsInfo exposes for the picture.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610809356)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
  IPictureObjectsInfo AnalyzePageObjects([System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _reserved);

  
}

   /// <summary>
   /// The analysis result is read-only: four int getters with no setters or methods, so it can only
   /// be read after an analysis call produces it.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("5BF20EA3-5C2F-4AC1-9B6E-577DFF33BD2B")]
public interface IPictureObjectsInfo
{
  [System.Runtime.InteropServices.DispId(1610743808)]
  int BarcodesCount { [System.Runtime.InteropServices.DispId(1610743808), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

  [System.Runtime.InteropServices.DispId(1610743809)]
  int BlackSquaresCount { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743809)] get; }

  [System.Runtime.InteropServices.DispId(1610743810)]
  int TextObjectsCount { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] get; }

  /// <summary>
  /// The DispId attribute is written before MethodImpl here, but attribute order has no effect.
  /// Only member order sets the slot.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743811)]
  int BlacknessPercentage { [System.Runtime.InteropServices.DispId(1610743811), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] get; }

  
}

   /// <summary>
   /// A principal exposes a name, a numeric id and a kind, each read-only.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("8678DAA2-F33E-4DA6-980C-AA77C36E23A0")]
public interface IPrincipal
{
  [System.Runtime.InteropServices.DispId(1610743808)]
  string Name { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743808)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  [System.Runtime.InteropServices.DispId(1610743809)]
  int Id { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743809)] get; }

  /// <summary>
  /// The principal kind marshals as the underlying integer of TPrincipalType.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743810)]
  TPrincipalType Type { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] get; }

  
}

   /// <summary>
   /// This collection follows the same pattern as IPages: IEnumerable for foreach, a restricted
   /// enumerator at DISPID_NEWENUM and a default indexer at DispId(0).
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("A172A34C-93D4-4A59-8A94-5C2D6C020F18")]
public interface IPrincipals : System.Collections.IEnumerable
{
  /// <summary>
  /// new hides IEnumerable.GetEnumerator, and the marshaler converts the native IEnumVARIANT into
  /// an IEnumerator of wrapped principal objects.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(-4)]
  [System.Runtime.InteropServices.TypeLibFunc(1)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
  new System.Collections.IEnumerator GetEnumerator();

  /// <summary>
  /// Each read of the indexer returns an IPrincipal wrapper for the principal at that position.
  /// </summary>
  [System.Runtime.InteropServices.DispId(0)]
  IPrincipal this[[System.Runtime.InteropServices.In] int _index] { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(0)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  [System.Runtime.InteropServices.DispId(1610743810)]
  int Count { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] get; }

  
}

   /// <summary>
   /// This callback has three report methods that take a message and one flag getter. A managed
   /// class implementing it is exposed to native code through a COM-callable wrapper with this GUID
   /// and slot order.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("29FB22D6-84B5-4EE2-AC36-E43F5F9CECCF")]
public interface IProcessingCallback
{
  /// <summary>
  /// A string parameter without an In or Out attribute defaults to in-only, so the implementer
  /// receives a managed copy of the native BSTR.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743808)]
  void ReportMessage([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _message);

  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743809)]
  void ReportError([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _message);

  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743810)]
  void ReportWarning([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string _message);

  /// <summary>
  /// ShouldStop is the only member that returns data to the caller. The shown code declares the
  /// flag but not when it is read.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743811)]
  bool ShouldStop { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743811)] get; }

  
}

   /// <summary>
   /// A project links to its principals, its environment variables and its document definitions,
   /// each returned as a wrapped interface.
   /// </summary>
   [System.Runtime.InteropServices.ComImport]
[System.Runtime.InteropServices.TypeLibType(4160)]
[System.Runtime.InteropServices.Guid("D86D6932-9A09-4126-A931-6E500E144234")]
public interface IProject
{
  [System.Runtime.InteropServices.DispId(1610743808)]
  string Name { [System.Runtime.InteropServices.DispId(1610743808), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  [System.Runtime.InteropServices.DispId(1610743809)]
  IPrincipals Principals { [System.Runtime.InteropServices.DispId(1610743809), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// ExportRootPath and Path are separate strings, and each crosses the boundary as a BSTR on every
  /// read.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743810)]
  string ExportRootPath { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743810)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  [System.Runtime.InteropServices.DispId(1610743811)]
  int Id { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743811)] get; }

  [System.Runtime.InteropServices.DispId(1610743812)]
  string Path { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743812)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] get; }

  /// <summary>
  /// The environment variables come back as an IProperties wrapper rather than as managed strings.
  /// </summary>
  [System.Runtime.InteropServices.DispId(1610743813)]
  IProperties EnvironmentVariables { [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispId(1610743813)] [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)] get; }

  /// <summary>
  /// _reserved is an optional VARIANT that late-bound callers may omit. The definitions come back
  /// as one IDocumentDefinitionInfoArray wrapper rather than a managed array.
  /// </summary>
  [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
  [System.Runtime.InteropServices.DispId(1610743814)]
  [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)]
  IDocumentDefinitionInfoArray GetDocumentDefinitions([System.Runtime.InteropServices.Optional] [System.Runtime.InteropServices.In] [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object _reserved);

  
}
 }
