using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace TORLATIX.WelleLia
{
    /// <summary>
    /// Static entry point that scripts call to reach the host. Every member forwards to the
    /// provider given to Initialize, so any call before Initialize dereferences null and throws
    /// NullReferenceException.
    /// </summary>
    public static class FCTools
    {
        /// <summary>
        /// Set once by Initialize and never cleared or replaced afterwards, so all script calls in
        /// the process share this one host object.
        /// </summary>
        private static IWelleLiaTools provider;

        /// <summary>
        /// Initializes the static implementation of TORLATIX.WelleLia.FCTools.
        /// </summary>
        /// <param name="fct">An IWelleLiaTools implementation that is the functional counterpart of this class.</param>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static void Initialize(IWelleLiaTools fct)
        {
            // Initialization is one-shot. A second call throws even when it passes the same
            // instance, so a script cannot swap in its own provider.
            if(FCTools.provider != null)
            {
                throw new NotSupportedException();
            }
            // Passing null leaves the field null, so a later call to Initialize can still succeed.
            FCTools.provider = fct;
        }

        /// <summary>
        /// Returns a new options object created by the host on each call, so settings changed on
        /// one instance do not affect another.
        /// </summary>
        public static IExportImageSavingOptions NewImageSavingOptions()
        {
            return provider.NewImageSavingOptions();
        }

        /// <summary>
        /// Formatting of the rectangle string is done by the host, which fixes the format.
        /// Coordinates are passed through unchanged, in left, top, right, bottom order.
        /// </summary>
        public static string Rect([In]int _left, [In]int _top, [In]int _right, [In]int _bottom)
        {
            return provider.Rect(_left, _top, _right, _bottom);
        }



        /// <summary>
        /// The licence check is made by the host for this author and module pair. The result
        /// reflects the host's licence at the time of the call.
        /// </summary>
        public static bool IsModuleAllowedByLicense([In]string _authorId, [In]string _moduleName)
        {
            return provider.IsModuleAllowedByLicense(_authorId, _moduleName);
        }

        /// <summary>
        /// The page number is passed as a raw object so it reaches the COM host as a VARIANT.
        /// Type.Missing marks it as omitted, and the host then uses its own default.
        /// </summary>
        public static IEditablePictureObject LoadImage([In] string _path, [In][Optional]object pageNumber)
        {
            return provider.LoadImage(_path, pageNumber);
        }

        /// <summary>
        /// Type.Missing is marshaled as an omitted optional argument, not as null, so the host
        /// applies its default page number.
        /// </summary>
        public static IEditablePictureObject LoadImage([In] string _path)
        {
            return FCTools.LoadImage(_path, Type.Missing);
        }

        /// <summary>
        /// The error flag stays an object for the same reason: Type.Missing lets the host choose
        /// whether the message is shown as an error.
        /// </summary>
        public static void ShowMessage([In]string _text, [In][Optional]object _isError)
        {
            provider.ShowMessage(_text, _isError);
        }

        public static void ShowMessage([In]string _text)
        {
            FCTools.ShowMessage(_text, Type.Missing);
        }

        /// <summary>
        /// Both trailing arguments are optional VARIANTs. The shorter overloads below fill the
        /// missing ones with Type.Missing rather than null or false, so host defaults stay in
        /// effect.
        /// </summary>
        public static IPageClassificationResult ClassifyPage([In]IPage _page, [In][Optional]object _processingCallback, [In][Optional]object _detectClassesWithoutLayout)
        {
            return provider.ClassifyPage(_page, _processingCallback, _detectClassesWithoutLayout);
        }

        public static IPageClassificationResult ClassifyPage([In]IPage _page, [In][Optional]object _processingCallback)
        {
            return FCTools.ClassifyPage(_page, _processingCallback, Type.Missing);
        }

        /// <summary>
        /// Equivalent to passing Type.Missing for both the callback and the layout flag.
        /// </summary>
        public static IPageClassificationResult ClassifyPage([In]IPage _page)
        {
            return FCTools.ClassifyPage(_page, Type.Missing, Type.Missing);
        }

        /// <summary>
        /// The bitmap handle travels as a 32-bit int. The resolution is optional, and Type.Missing
        /// leaves the choice to the host.
        /// </summary>
        public static IEditablePictureObject PictureFromHBitmap([In]int _bitmap, [In][Optional]object _resolution)
        {
            return provider.PictureFromHBitmap(_bitmap, _resolution);
        }

        public static IEditablePictureObject PictureFromHBitmap([In]int _bitmap)
        {
            return FCTools.PictureFromHBitmap(_bitmap, Type.Missing);
        }

        /// <summary>
        /// Read through the provider on each access and never cached here, so the value always
        /// reflects the host's current session.
        /// </summary>
        public static IUserSessionInfo CurrentUserSession
        {
            get { return provider.CurrentUserSession; }
        }

        public static IScriptDefinitionContext ScriptContext
        {
            get { return provider.ScriptContext; }
        }

        public static IProperties LocalizedStrings
        {
            get { return provider.LocalizedStrings; }
        }

    }

    /// <summary>
    /// Represents an export action result.
    /// </summary>
    [ComImport]
    [Guid("BC5B17F5-DE0A-41E3-B638-286AFC784CEF"), TypeLibType((short)4160)]
    public interface IActionResult
    {
        /// <summary>
        /// Provides information on whether the export operation was successful.
        /// </summary>
        /// <value>
        /// TRUE if the operation succeeded; FALSE otherwise.
        /// </value>
        [DispId(1610743808)]
        bool Succeeded { get; [param:In]set; }
        
        /// <summary>
        /// Provides the description of the problem that occured if the operation failed.
        /// </summary>
        /// <value>
        /// A string containing the problem this object encountered in the course of operation.
        /// </value>
        [DispId(1610743810)]
        string ErrorMessage
        {
            // A BSTR marshals both ways. Null from managed code becomes a null BSTR, which COM
            // hosts normally treat as an empty string.
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [param:In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Gets the path of the result of the export action.
        /// </summary>
        /// <value>
        /// The path to the folder or the file at which the exported data is located.
        /// </value>
        [DispId(1610743812)]
        string Result
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [param:In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }
        
        /// <summary>
        /// Gets the name of the export action.
        /// </summary>
        /// <value>
        /// The name of the export action.
        /// </value>
        [DispId(1610743814)]
        string Name
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Gets the type of the export action.
        /// </summary>
        /// <value>
        /// The type of the export action represented by a member of the TORLATIX.WelleLia.TExportType enumeration.
        /// </value>
        [DispId(1610743815)]
        TExportType Type { get; }

        /// <summary>
        /// Gets a value indicating whether or not the export action was successfully applied.
        /// </summary>
        /// <value>
        /// TRUE if the export action was successfully applied; FALSE otherwise.
        /// </value>
        [DispId(1610743816)]
        bool Applied { get; }
    }

    /// <summary>
    /// Represents an error that occured while assembling a data package from a batch.
    /// </summary>
    [ComImport]
    [Guid("748C35B9-F8AE-4A9A-B2F2-BE69035B3380"), TypeLibType((short)4160)]
    public interface IAssemblingError
    {
        /// <summary>
        /// Gets the code of the error.
        /// </summary>
        /// <value>
        /// The error's code in the form of a TORLATIX.WelleLia.TAssemblingErrorType enumeration member.
        /// </value>
        [DispId(1610743808)]
        TAssemblingErrorType Type { get; }
        
        /// <summary>
        /// Gets a description of the error.
        /// </summary>
        /// <value>
        /// A textual representation of the essence of the error.
        /// </value>
        [DispId(1610743809)]
        string Description
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }
        
        /// <summary>
        /// Gets the name of the schema section associated with the error.
        /// </summary>
        /// <value>
        /// A string containing the name of a schema section with which the error is associated.
        /// </value>
        [DispId(1610743810)]
        string SectionName
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Gets the zero-based position of the item with which the error is associated in the collection of all pages in a batch.
        /// </summary>
        /// <value>
        /// An integer value containing the zero-based position of the item that caused this error.
        /// </value>
        [DispId(1610743811)]
        int Position { get; }

        /// <summary>
        /// Gets the priority of the error.
        /// </summary>
        /// <value>
        /// An integer value containing the priority of the error.
        /// Zero-valued weights are reserved for errors of the TORLATIX.WelleLia.TAssemblingErrorType.AssemblingError_CustomError type.
        /// </value>
        /// <remarks>
        /// Errors can be weighted to identify the most critical ones. The more critical an error is, the higher its weight.
        /// <para>Some errors are more critical than others, and the "outcome" of the assembling process is largely dependent upon them. Thus, in case assembling encounters multiple problems, it would be advisable to try to solve the most serious of them first. To this end, errors are attributed with weights.
        /// </para>
        /// </remarks>
        [DispId(1610743812)]
        int Weight { get; }
    }

    /// <summary>
    /// Represents the collection of errors that have occured during the assembling of a data package.
    /// </summary>
    [ComImport]
    [Guid("F4534038-6E18-44AB-953F-D0720D4B71E1"), TypeLibType((short)4160)]
    public interface IAssemblingErrors : System.Collections.IEnumerable
    {
        /// <summary>
        /// Returns an enumerator that can iterate through the current collection.
        /// </summary>
        /// <returns>
        /// An System.Collections.IEnumerator object.
        /// </returns>
        [TypeLibFunc((short)1)]
        [DispId(-4)]
        [return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType = "System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
        new System.Collections.IEnumerator GetEnumerator();

        /// <summary>
        /// Provides access to an error in the collection by its position.
        /// </summary>
        /// <value>
        /// A member of the collection.
        /// </value>
        [DispId(0)]
        IAssemblingError this[[In] int _index]
        {
            // DispId 0 makes this the default member, so late-bound script code can write
            // errors(i) without naming the indexer.
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }
        
        /// <summary>
        /// Gets the number of members in the collection.
        /// </summary>
        /// <value>
        /// An integer value containing the number of items in this collection.
        /// </value>
        [DispId(1610743810)]
        int Count { get; }
        
        /// <summary>
        /// Creates a new instance of AssemblingError class, adds it to the collection, and initializes it as a "Schema Section Omitted" error.
        /// </summary>
        /// <param name="_position">An integer value containing the zero-based position associated with the error.</param>
        /// <param name="_sectionName">An string value containing the name of the schema section associated with the error.</param>
        /// <param name="_description">An optional string value containing the description of the error.</param>
        [DispId(1610743811)]
        void AddSectionOmittedError([In] int _position, [In, MarshalAs(UnmanagedType.BStr)] string _sectionName, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _description);
        
        /// <summary>
        /// Creates a new instance of AssemblingError class, adds it to the collection, and initializes it as a "Redundant Page" error.
        /// </summary>
        /// <param name="_position">An integer value containing the zero-based position associated with the error.</param>
        /// <param name="_description">An optional string value containing the description of the error.</param>
        [DispId(1610743812)]
        void AddRedundantPageError([In] int _position, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _description);

        /// <summary>
        /// Creates a new instance of AssemblingError class, adds it to the collection, and initializes it as a "Custom" error.
        /// </summary>
        /// <param name="_description">A string value containing the description of the error.</param>
        /// <param name="_weight"> An integer value containing the weight (aka priority) of the error. A value of NULL (Nothing in Visual Basic) specifies custom error.</param>
        [DispId(1610743813)]
        void AddCustomError([In, MarshalAs(UnmanagedType.BStr)] string _description, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _weight);
    }

    /// <summary>
    /// Dual COM interface (TypeLibType 4160 marks it dispatchable and dual). Because of ComImport,
    /// the declaration order of members defines the vtable layout. Reordering, inserting or
    /// removing a member shifts every later slot, so early-bound calls reach the wrong host method.
    /// </summary>
    [ComImport]
    [TypeLibType((short)4160)]
    [Guid("C30A4FDA-8F8F-4F54-B067-293921884441")]
    public interface IBatch
    {
        /// <summary>
        /// Ids start at 0x60020000, the first id assigned by the type library. The ids must match
        /// the host's type library exactly, because late-bound calls go by DispId, not by name.
        /// </summary>
        [DispId(1610743808)]
        string BatchTypeName
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        [DispId(1610743809)]
        IDocuments Documents
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        /// <summary>
        /// The indexer is exposed as RegistrationProperty, so COM and late-bound clients see that
        /// name instead of the default Item. The key is a property name, and the value is returned
        /// as a BSTR string.
        /// </summary>
        [DispId(1610743810)]
        [IndexerName("RegistrationProperty")]
        string this[[In, MarshalAs(UnmanagedType.BStr)] string _name]
        {
            // TypeLibFunc 64 flags this accessor as hidden, so it stays callable but is not listed
            // in object browsers.
            [TypeLibFunc((short)64)]
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
        }

        /// <summary>
        /// Hidden like the indexer above. It gives the same registration data as a collection
        /// instead of by a single name.
        /// </summary>
        [DispId(1610743811)]
        IProperties RegistrationProperties
        {
            [TypeLibFunc((short)64)]
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1610743812)]
        int Id { get; }

        [DispId(1610743813)]
        string Name
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        [DispId(1610743814)]
        IProperties Properties
        {
            [return: MarshalAs(UnmanagedType.Interface)]
            get;
        }

        [DispId(1610743815)]
        string Comment
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

        /// <summary>
        /// Ids skip here because Comment uses two ids, one for get and one for set. A new member
        /// must not reuse a skipped id.
        /// </summary>
        [DispId(1610743817)]
        void MovePage([In, MarshalAs(UnmanagedType.Interface)] IDocument _sourceDocument, [In, MarshalAs(UnmanagedType.Interface)] IDocument _targetDocument, [In] int _sourcePageIndex, [In] int _targetPageIndex);
        /// <summary>
        /// The target position is an index in the batch's document order.
        /// </summary>
        [DispId(1610743818)]
        void MoveDocument([In, MarshalAs(UnmanagedType.Interface)] IDocument _sourceDocument, [In] int _targetPosition);
        /// <summary>
        /// The document index selects where the new document is placed. The source page is given as
        /// an interface and is not copied by this declaration.
        /// </summary>
        [DispId(1610743819)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IDocument CreateDocumentFromPage([In] int _documentIndex, [In, MarshalAs(UnmanagedType.Interface)] IPage _sourcePage);
        [DispId(1610743820)]
        void DeleteDocument([In, MarshalAs(UnmanagedType.Interface)] IDocument _document);
        [DispId(1610743821)]
        void DeletePage([In, MarshalAs(UnmanagedType.Interface)] IPage _page);
        [DispId(1610743822)]
        void CleanRecognitionResults([In, MarshalAs(UnmanagedType.Interface)] IDocument _document);

        [DispId(1610743823)]
        IProject Project { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1610743824)]
        TProcessingPriority Priority { get; [param: In] set; }

        /// <summary>
        /// The three optional arguments are VARIANTs (MarshalAs Struct). Omitted ones should be
        /// passed as Type.Missing so the host applies its default document, position and origin
        /// info.
        /// </summary>
        [DispId(1610743827)]
        [return: MarshalAs(UnmanagedType.Interface)]
        IPage CreatePageFromImage([In, MarshalAs(UnmanagedType.Interface)] IPictureObject _picture, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _document, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _position, [In, Optional, MarshalAs(UnmanagedType.Struct)] object _pageOriginInfo);

        [DispId(1610743828)]
        IUserAttachments Attachments { [return: MarshalAs(UnmanagedType.Interface)] get; }

        [DispId(1610743829)]
        IStageInfo StageInfo { [return: MarshalAs(UnmanagedType.Interface)] get; }
        /// <summary>
        /// Returned as a raw VARIANT rather than a DateTime, so callers must unbox or convert the
        /// value themselves.
        /// </summary>
        [DispId(1610743830)]
        object CreationDate { [return: MarshalAs(UnmanagedType.Struct)] get; }

        [DispId(1610743831)]
        IPrincipal CreatedBy { [return: MarshalAs(UnmanagedType.Interface)] get; }

    }

    /// <summary>
    /// Dual interface through which a batch check reports its outcome. The setters let script code
    /// mark the check as failed and give a reason.
    /// </summary>
    [ComImport]
    [TypeLibType((short)4160)]
    [Guid("6451F16C-A566-48F8-89AA-440909E04EF6")]
    public interface IBatchCheckResults
    {
        [DispId(1610743808)]
        IBatch Batch { [return: MarshalAs(UnmanagedType.Interface)]  get; }

        /// <summary>
        /// The id jumps over 1610743810 because the property setter takes the next id. ErrorMessage
        /// therefore starts at 1610743811.
        /// </summary>
        [DispId(1610743809)]
        bool CheckSucceeded { get; [param: In]set; }

        [DispId(1610743811)]
        string ErrorMessage
        {
            [return: MarshalAs(UnmanagedType.BStr)]
            get;
            [param: In]
            [param: MarshalAs(UnmanagedType.BStr)]
            set;
        }

    }


    /// <summary>
    /// Provides the IProcessHintSession.BinarizationParams interface that sets the behavior of the binarization stage of the image processing pipeline.
    /// </summary>
    [ComImport]
    [TypeLibType((short)4160)]
    [Guid("3C1A4F9B-2ABE-4748-8D98-CCD462516123")]
    public interface IBinarizationParams
    {
        /// <summary>
        /// Determines whether or not an image is a photographic one.
        /// </summary>
        /// <value>
        /// A boolean value of TRUE if the image is determined to be photographic; FALSE otherwise.
        /// </value>
        [DispId(1610743808)]
        bool IsPhoto { get; [param: In]set; }
    }
    
    /// <summary>
    /// Represents a boxed boolean value.
    /// </summary>
    [ComImport]
    [Guid("09F836CE-DEB8-4F79-B43D-29D412E1BCB8"), TypeLibType((short)4160)]
    public interface IBoxedBoolean
    {
        /// <summary>
        /// Boxed value of the represented variable.
        /// </summary>
        /// <value>
        /// A boolean value contained in this operator.
        /// </value>
        [DispId(1610743808)]
        bool Value { get; [param: In]set; }

    }
}
