/*
 * Declares managed views of a COM type library's dual interfaces for a document, its definition
 * info and the collections of documents, definitions and export results, so .NET code can call the
 * COM server directly. Each interface is ComImport with a fixed Guid, so the runtime routes every
 * call to a COM object and nothing here has a body. Each collection exposes a COM enumerator
 * turned into IEnumerator for foreach, an int indexer and Count. IDocument leads to the other
 * types through properties such as DocumentDefinition and Action, and IDocumentExportResults leads
 * back to an IDocument.
 */
namespace TORLATIX.WelleLia
{
    using System;
    using System.Collections;
    using System.Collections.Generic;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Security.Permissions;

    /// <summary>
    /// Dual and dispatchable means the server answers both through the vtable and through IDispatch
    /// by DispId. For vtable calls the members must stay in the type library's order, so inserting
    /// or reordering members here shifts every later slot and calls the wrong method.
    /// </summary>
    [TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), Guid("A4323DF5-004D-4892-86C5-7A137956B61C")]
    [ComImport]
    public interface IDocument
    {
        /// <summary>
        /// The name-keyed value comes back as a VARIANT unmarshalled into object, so callers must
        /// test or cast its runtime type before using it.
        /// </summary>
        [DispId(1610743808)]
        [return: MarshalAs(UnmanagedType.Struct)]
        object Property([MarshalAs(UnmanagedType.BStr), In] string _name);
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1610743809)]
        IField Field([MarshalAs(UnmanagedType.BStr), In] string _name);
        [DispId(1610743810)]
        bool HasField([MarshalAs(UnmanagedType.BStr), In] string _name);
        [DispId(1610743811)]
        IPages Pages { [DispId(1610743811)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// TypeLibFunc 0x40 is the hidden flag: the member still works, but type-library browsers
        /// don't list it. The same flag marks the other hidden members below.
        /// </summary>
        [DispId(1610743812)]
        IFields Children { [TypeLibFunc((short) 0x40), DispId(1610743812)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743813)]
        IFields Sections { [DispId(1610743813)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// _options is an optional VARIANT, so a C# caller may leave it out and the interop layer
        /// passes a missing-value marker in its place; SaveAsStream and Repair take their optional
        /// argument the same way.
        /// </summary>
        [DispId(1610743814)]
        void SaveAs([MarshalAs(UnmanagedType.BStr), In] string _fileName, [Optional, MarshalAs(UnmanagedType.Struct), In] object _options);
        [DispId(1610743815)]
        bool IsAssembled { [DispId(1610743815)] get; }
        [DispId(1610743816)]
        bool IsVerified { [DispId(1610743816)] get; }
        [DispId(1610743817)]
        bool IsExported { [DispId(1610743817)] get; }
        [DispId(1610743818)]
        string TemplateName { [TypeLibFunc((short) 0x40), DispId(1610743818)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743819)]
        string DefinitionName { [DispId(1610743819)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743820)]
        string ProcessingErrors { [DispId(1610743820)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743821)]
        string ProcessingWarnings { [DispId(1610743821)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743822)]
        int TotalSymbolsCount { [DispId(1610743822)] get; }
        [DispId(1610743823)]
        int RecognizedSymbolsCount { [DispId(1610743823)] get; }
        [DispId(1610743824)]
        int UncertainSymbolsCount { [DispId(1610743824)] get; }
        [DispId(1610743825)]
        int SymbolsForVerificationCount { [DispId(1610743825)] get; }
        [DispId(1610743826)]
        string Id { [DispId(1610743826)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743827)]
        string BatchName { [DispId(1610743827)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743828)]
        IBatch Batch { [DispId(1610743828)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Returns one VARIANT for the name, while IndexedItemValues further down returns an
        /// IVARIANTArray for a name.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Struct)]
        [DispId(1610743829)]
        object IndexedItemValue([MarshalAs(UnmanagedType.BStr), In] string Name);
        [DispId(1610743830)]
        IProperties Properties { [DispId(1610743830)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// IndexerName renames the indexer in metadata to RegistrationProperty, so C# still writes
        /// doc[name] while other languages see a property of that name. It has its own DispId
        /// rather than 0, so it is not the COM default member.
        /// </summary>
        [IndexerName("RegistrationProperty")]
        [DispId(1610743831)]
        string this[[MarshalAs(UnmanagedType.BStr), In] string _name] { [TypeLibFunc((short) 0x40), DispId(1610743831)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743832)]
        IProperties RegistrationProperties { [TypeLibFunc((short) 0x40), DispId(1610743832)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743833)]
        IActionResult Action { [DispId(1610743833)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [TypeLibFunc((short) 0x40), DispId(1610743834)]
        bool IsModuleAllowedByLicense([MarshalAs(UnmanagedType.BStr), In] string _authorId, [MarshalAs(UnmanagedType.BStr), In] string _moduleName);
        [DispId(1610743835)]
        IAssemblingErrors AssemblingErrors { [DispId(1610743835)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Getter and setter share DispId 1610743836, and the next member's id skips one, as it
        /// also does after Comment and Priority. New ids must come from the type library rather
        /// than from counting on from the last one.
        /// </summary>
        [DispId(1610743836)]
        bool IsExcludedFromAutomaticAssembling { [DispId(1610743836)] get; [DispId(1610743836)] [param: In] set; }
        [DispId(1610743838)]
        string Comment { [DispId(1610743838)] [return: MarshalAs(UnmanagedType.BStr)] get; [DispId(1610743838)] [param: In, MarshalAs(UnmanagedType.BStr)] set; }
        [DispId(1610743840)]
        bool HasErrors { [DispId(1610743840)] get; }
        [DispId(1610743841)]
        bool HasWarnings { [DispId(1610743841)] get; }
        [DispId(1610743842)]
        IStageInfo StageInfo { [DispId(1610743842)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743843), TypeLibFunc((short) 0x40)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IExportImageSavingOptions NewImageSavingOptions();
        [DispId(1610743844)]
        int Index { [DispId(1610743844)] get; }
        [DispId(1610743845)]
        TProcessingPriority Priority { [DispId(1610743845)] get; [DispId(1610743845)] [param: In] set; }
        [DispId(1610743847)]
        IDocumentDefinitionInfo DocumentDefinition { [DispId(1610743847)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743848)]
        bool IsRecognized { [DispId(1610743848)] get; }
        [DispId(1610743849)]
        bool IsAnalyzed { [DispId(1610743849)] get; }
        [DispId(1610743850)]
        bool HasUnpreparedImages { [DispId(1610743850)] get; }
        /// <summary>
        /// The returned IVARIANTArray holds VARIANTs, so each element needs the same type check as
        /// a single IndexedItemValue result.
        /// </summary>
        [return: MarshalAs(UnmanagedType.Interface)]
        [DispId(1610743851)]
        IVARIANTArray IndexedItemValues([MarshalAs(UnmanagedType.BStr), In] string _name);
        [DispId(1610743852)]
        void CheckRules();
        [DispId(1610743853)]
        IRuleErrors RuleErrors { [DispId(1610743853)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743854)]
        IUserAttachments Attachments { [DispId(1610743854)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [DispId(1610743855)]
        int InternalId { [TypeLibFunc((short) 0x40), DispId(1610743855)] get; }
        [DispId(1610743856)]
        IStageInfo PreviousStageInfo { [DispId(1610743856)] [return: MarshalAs(UnmanagedType.Interface)] get; }
        [TypeLibFunc((short) 0x40)]
        [DispId(1610743857)]
        void Repair([Optional, MarshalAs(UnmanagedType.Struct), In] object _reserved);
        [DispId(1610743858)]
        int ProhibitedUserId { [DispId(1610743858)] get; }
        /// <summary>
        /// The array return has no MarshalAs, so default COM marshalling treats it as a SAFEARRAY
        /// of bytes.
        /// </summary>
        [DispId(1610743859)]
        byte[] SaveAsStream([MarshalAs(UnmanagedType.Struct), Optional, In] object _options);
    }

    [Guid("329E172C-7C30-4BE3-958A-CEB8F99F7B52"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IDocumentDefinitionInfoArray : IEnumerable
    {
        /// <summary>
        /// DispId -4 is DISPID_NEWENUM and flag 1 marks it restricted. The custom marshaler wraps
        /// the server's IEnumVARIANT in an IEnumerator, which is what lets foreach walk the
        /// collection; elements arrive typed as object and need a cast to IDocumentDefinitionInfo.
        /// </summary>
        [DispId(-4), TypeLibFunc((short) 1)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// DispId 0 makes this indexer the default member, so late-bound callers can index the
        /// object itself. The index base is set by the server, not here.
        /// </summary>
        [DispId(0)]
        IDocumentDefinitionInfo this[[In] int _index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        /// <summary>
        /// Count comes from the server on every read, so a loop bound on it sees the collection as
        /// it is at that moment.
        /// </summary>
        [DispId(1610743810)]
        int Count { [DispId(1610743810), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }
    [Guid("0B0189EB-8650-4C58-B0EE-1552C6C0892D"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IDocumentDefinitionInfo
    {
        /// <summary>
        /// MethodImpl with InternalCall and a runtime code type tells the CLR that the body is the
        /// COM call stub it generates. These attributes carry no logic of their own.
        /// </summary>
        [DispId(1610743808)]
        string Name { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743808)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743809)]
        int Version { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743809)] get; }
        /// <summary>
        /// Returns a further collection interface, so walking a definition's sections goes through
        /// ISectionDefinitionInfoArray rather than through this type.
        /// </summary>
        [DispId(1610743810)]
        ISectionDefinitionInfoArray SectionsInDefinition { [DispId(1610743810), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [Guid("2371EFEB-5E35-4F86-B433-FF989B6CC730"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable), ComImport]
    public interface IDocumentExportResults : IEnumerable
    {
        /// <summary>
        /// Same enumerator pattern as the definition array: foreach yields objects, which must be
        /// cast to the type the indexer returns.
        /// </summary>
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4), TypeLibFunc((short) 1)]
        new IEnumerator GetEnumerator();

        [DispId(0)]
        IActionResult this[[In] int _index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1610743810)]
        int Count { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743810)] get; }
        /// <summary>
        /// Succeeded and ErrorMessage describe the export as a whole, apart from the per-item
        /// IActionResult entries reached by index; Document returns an IDocument alongside them.
        /// </summary>
        [DispId(1610743811)]
        bool Succeeded { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743811)] get; }
        [DispId(1610743812)]
        string ErrorMessage { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743812)] [return: MarshalAs(UnmanagedType.BStr)] get; }
        [DispId(1610743813)]
        IDocument Document { [MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime), DispId(1610743813)] [return: MarshalAs(UnmanagedType.Interface)] get; }
    }

    [Guid("741DD343-8405-4CDB-A72E-537A452E3DE3"), TypeLibType(TypeLibTypeFlags.FDual | TypeLibTypeFlags.FDispatchable)]
    [ComImport]
    public interface IDocuments : IEnumerable
    {
        /// <summary>
        /// Enumerating documents goes through the same marshaler, so each item from foreach is an
        /// object to cast to IDocument.
        /// </summary>
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        [DispId(-4), TypeLibFunc((short) 1)]
        new IEnumerator GetEnumerator();

        /// <summary>
        /// Default member by DispId 0, as in the other collections, returning the document at that
        /// position.
        /// </summary>
        [DispId(0)]
        IDocument this[[In] int _index] { [DispId(0), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1610743810)]
        int Count { [DispId(1610743810), MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)] get; }
    }
}
