/*
 * Declares COM interop interfaces through which managed code reads and drives a rule-checking
 * context, the document behind it, and the errors that rules report. Each member is an
 * InternalCall stub with no managed body. The runtime forwards each call to the COM object,
 * matching members by DispId. It marshals strings as BSTRs, object values as VARIANTs and
 * interface results as COM interface pointers. IRuleContext exposes fields, values, flags and
 * settable check results, IRuleDocument gives properties and pages, and IRuleErrors lets callers
 * index, count and foreach over IRuleError entries.
 */
namespace TORLATIX.WelleLia
{
  using System;
  using System.Runtime.CompilerServices;
  using System.Runtime.InteropServices;
  using System.Diagnostics.CodeAnalysis;


  /// <summary>
  /// TypeLibType 4160 is the Dual flag combined with the Dispatchable flag (0x40 | 0x1000), so the
  /// interface is described as reachable both by vtable and through IDispatch. The Guid must equal
  /// the COM interface's IID, or casting a COM object to this interface fails.
  /// </summary>
  [ComImport, Guid("A4587BBE-CA5F-47AD-B84A-B111B25B6146"), TypeLibType((short)4160)]
  public interface IRuleContext : IField
  {
    /// <summary>
    /// The COM side resolves members by these DispIds, so none may be renumbered. A read-write
    /// member is followed by a gap of two, as with Value at 1610743810 and Text at 1610743812. From
    /// Fields onward the ids move to a higher range.
    /// </summary>
    [DispId(1610743808)]
    IFields Items
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743808)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [DispId(1610743809)]
    string Name
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743809)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    /// <summary>
    /// Value travels as a VARIANT. The getter returns a boxed object whose CLR type depends on what
    /// the COM object holds. The setter converts the assigned object back to a VARIANT, and an
    /// object with no VARIANT mapping cannot be marshaled.
    /// </summary>
    [DispId(1610743810)]
    object Value
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743810)]
      [return: MarshalAs(UnmanagedType.Struct)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743810)]
      [param: In]
      [param: MarshalAs(UnmanagedType.Struct)] set;
    }

    [DispId(1610743812)]
    string Text
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743812)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743812)]
      [param: In]
      [param: MarshalAs(UnmanagedType.BStr)] set;
    }

    [DispId(1610743814)]
    ICharactersParams Symbols
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743814)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    /// <summary>
    /// A bool with no MarshalAs uses the COM interface default, a two-byte VARIANT_BOOL in which
    /// true is -1, and it is converted to and from CLR bool on each call.
    /// </summary>
    [DispId(1610743815)]
    bool IsVerified
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743815)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743815)]
      [param: In]
      set;
    }

    [DispId(1610743817)]
    bool NeedVerification
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743817)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743817)]
      [param: In]
      set;
    }

    [DispId(1610743819)]
    bool IsSuspicious
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743819)]
      get;
    }

    [DispId(1610743820)]
    bool IsMatched
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743820)]
      get;
    }

    /// <summary>
    /// Suggest takes its argument as a VARIANT, like the Value setter, so any object that has a
    /// VARIANT mapping can be passed; the call returns nothing.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743821)]
    void Suggest([In, MarshalAs(UnmanagedType.Struct)] object _suggestValue);

    [DispId(1610743822)]
    bool IsValid
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743822)]
      get;
    }

    [DispId(1610743823)]
    string SuspiciousSymbols
    {
      // TypeLibFunc 64 is the Hidden flag, so SuspiciousSymbols and the other members carrying it
      // are hidden from type-library browsers but remain callable through this interface.
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743823), TypeLibFunc((short)64)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    [DispId(1610743824)]
    bool IsCertain
    {
      [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short)64), DispId(1610743824)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short)64), DispId(1610743824)]
      [param: In]
      set;
    }

    [DispId(1610743826)]
    IFieldRegions Regions
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743826)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    /// <summary>
    /// AddRegion sends the page as a VARIANT and the rectangle as a BSTR, and returns an
    /// IFieldRegion interface. The text format of the rectangle is decided by the COM object, not
    /// checked here.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743827)]
    [return: MarshalAs(UnmanagedType.Interface)]
    IFieldRegion AddRegion([In, MarshalAs(UnmanagedType.Struct)] object _page, [In, MarshalAs(UnmanagedType.BStr)] string _rect);

    [DispId(1610743828)]
    bool ReadOnly
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743828)]
      get;
    }

    [DispId(1610743829)]
    bool IsExportable
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743829)]
      get;
    }

    [DispId(1610743830)]
    bool IsIndexed
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743830)]
      get;
    }

    [DispId(1610743831)]
    bool IsVisible
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743831)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743831), TypeLibFunc((short)64)]
      [param: In]
      set;
    }

    [DispId(1610743832)]
    TExportFieldType Type
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743832)]
      get;
    }

    [DispId(1610743833)]
    IFields Children
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743833)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743834)]
    [return: MarshalAs(UnmanagedType.Interface)]
    IField Field([In, MarshalAs(UnmanagedType.BStr)] string Name);

    [DispId(1610743835), MethodImpl(MethodImplOptions.InternalCall)]
    bool HasField([In, MarshalAs(UnmanagedType.BStr)] string _name);

    [DispId(1610743836)]
    string FullName
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743836)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    [DispId(1610743837)]
    IFields Rows
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743837)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [DispId(1610743838), MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    IField Cell([In, MarshalAs(UnmanagedType.BStr)] string _columnName, [In] int _rowNum);

    /// <summary>
    /// No member in this file uses PreserveSig, so a failing HRESULT from CheckRules or any other
    /// call here is thrown as a managed exception instead of being returned.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743839)]
    void CheckRules();

    [DispId(1610743840)]
    string Caption
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743840)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    [DispId(1610743841)]
    bool HasRuleError
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743841)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743841)]
      [param: In]
      set;
    }

    [DispId(1610743843)]
    bool ReadOnlyInForm
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743843)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743843)]
      [param: In]
      set;
    }

    [DispId(1610809344)]
    IFields Fields
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809344)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [DispId(1610809345)]
    IDocument Document
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809345)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [DispId(1610809346), MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    IDataSet DataSet([In, MarshalAs(UnmanagedType.BStr)] string dataSetName);

    /// <summary>
    /// CheckSucceeded and ErrorMessage can be both read and set, while status flags such as
    /// IsSuspicious, IsMatched and IsValid are get-only from managed code.
    /// </summary>
    [DispId(1610809347)]
    bool CheckSucceeded
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809347)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809347)]
      [param: In]
      set;
    }

    [DispId(1610809349)]
    string ErrorMessage
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809349)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809349)]
      [param: In]
      [param: MarshalAs(UnmanagedType.BStr)] set;
    }

    [DispId(1610809351)]
    IField FocusedField
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809351)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809351)]
      [param: In]
      [param: MarshalAs(UnmanagedType.Interface)] set;
    }

    [DispId(1610809353)]
    IFR65Fields FieldsObject
    {
      [MethodImpl(MethodImplOptions.InternalCall), TypeLibFunc((short)64), DispId(1610809353)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [DispId(1610809354)]
    IFR65Errors ErrorsObject
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809354), TypeLibFunc((short)64)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    [TypeLibFunc((short)64), DispId(1610809355), MethodImpl(MethodImplOptions.InternalCall)]
    bool IsModuleAllowedByLicense([In, MarshalAs(UnmanagedType.BStr)] string _authorId, [In, MarshalAs(UnmanagedType.BStr)] string _moduleName);

    [DispId(1610809356)]
    int ParentWindow
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809356)]
      get;
    }

    [DispId(1610809357)]
    IRect FocusRect
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610809357)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }
  }

  /// <summary>
  /// IRuleDocument has only two members: Property, which returns a VARIANT for a BSTR name, and
  /// Pages. Its DispIds start again at the same base as IRuleContext's, because DispIds are looked
  /// up per interface.
  /// </summary>
  [ComImport, Guid("0C5EC011-6D32-48B4-A0D2-233E0ED29B12"), TypeLibType((short)4160)]
  public interface IRuleDocument
  {
    [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743808)]
    [return: MarshalAs(UnmanagedType.Struct)]
    object Property([In, MarshalAs(UnmanagedType.BStr)] string Name);

    [DispId(1610743809)]
    IRulePages Pages
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743809)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }
  }

  /// <summary>
  /// Every member of IRuleError is a getter or GetFields, so managed code can inspect an error's
  /// message, warning flag, type, fields, rule name and tags, but cannot change the error through
  /// this interface.
  /// </summary>
  [ComImport, Guid("FD834CCE-8680-4090-A8E7-B4E6F32DAC4D"), TypeLibType((short)4160)]
  public interface IRuleError
  {
    [DispId(1610743808)]
    string Message
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743808)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    [DispId(1610743809)]
    bool IsWarning
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743809)]
      get;
    }

    [DispId(1610743810)]
    TRuleErrorType Type
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743810)]
      get;
    }

    [DispId(1610743811), MethodImpl(MethodImplOptions.InternalCall)]
    [return: MarshalAs(UnmanagedType.Interface)]
    IFields GetFields();

    [DispId(1610743812)]
    string RuleName
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743812)]
      [return: MarshalAs(UnmanagedType.BStr)]
      get;
    }

    [DispId(1610743813)]
    IRuleTags RuleTags
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743813)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }
  }

  /// <summary>
  /// IRuleErrors derives from IEnumerable so that foreach works over the COM collection. Its own
  /// GetEnumerator hides the inherited one with new, so the custom marshaling below is the version
  /// that gets called.
  /// </summary>
  [ComImport, Guid("D4F3D774-5117-47ED-8066-D58A4F1B9995"), TypeLibType((short)4160)]
  public interface IRuleErrors : System.Collections.IEnumerable
  {
    /// <summary>
    /// DispId -4 is DISPID_NEWENUM and TypeLibFunc 1 is the Restricted flag. The custom marshaler
    /// wraps the IEnumVARIANT that the COM object returns in a .NET IEnumerator, and each element
    /// arrives as an object.
    /// </summary>
    [DispId(-4), MethodImpl(MethodImplOptions.InternalCall)]
    [TypeLibFunc((short)1)]
    [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
    new System.Collections.IEnumerator GetEnumerator();

    /// <summary>
    /// DispId 0 is DISPID_VALUE, which makes this indexer the collection's default member. Whether
    /// the first index is 0 or 1 is up to the COM object, so take loop bounds from Count only
    /// together with that convention.
    /// </summary>
    [DispId(0)]
    IRuleError this[[In] int _index]
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(0)]
      [return: MarshalAs(UnmanagedType.Interface)]
      get;
    }

    /// <summary>
    /// Count is read from the COM object on each access, not cached on the managed side.
    /// </summary>
    [DispId(1610743810)]
    int Count
    {
      [MethodImpl(MethodImplOptions.InternalCall), DispId(1610743810)]
      get;
    }
  }
}
