/*
 * Declares the managed side of a COM automation object model: interfaces the runtime binds to an
 * unmanaged server, plus the integer enumerations passed across that boundary. No managed code
 * runs behind any member; each call goes through the runtime's COM wrapper to the server object.
 * IUserAttachments hands out IUserAttachment objects by name and lists names through
 * IVARIANTArray, whose elements are VARIANTs. Within each ComImport interface, members are matched
 * to the server's vtable by declaration order, so they must keep the server's order.
 */
namespace TORLATIX.WelleLia
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	using System;
	using System.Collections;
	using System.Runtime.InteropServices.ComTypes;
	
	
	/// <summary>
	/// The Guid must equal the server's interface id, or casting a COM object to this interface
	/// fails. TypeLibType 4160 combines the dual (0x40) and dispatchable (0x1000) flags, so the
	/// interface can be called through its vtable or through IDispatch.
	/// </summary>
	[ComImport()]
	[Guid("4CEDD75F-FC06-4c85-AB12-63A82A99DCE2")]
	[TypeLibType(((short)(4160)))]
	public interface IShadowsHighlightsParams
	{
		
		/// <summary>
		/// A property's getter and setter share one dispatch id. Here each read-write property
		/// advances the id by two: RadiusLow is 1610743808, then TonalWidthLow is 1610743810. These
		/// ids must match the server's for late-bound calls.
		/// </summary>
		[DispId(1610743808)]
		int RadiusLow
		{
			// InternalCall with the Runtime code type leaves the accessor without a managed body.
			// The runtime forwards the call to the COM object and turns a failing HRESULT into an
			// exception.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743808)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743808)]
			[param: In()]
			set;
		}

		[DispId(1610743810)]
		int TonalWidthLow
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743810)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743810)]
			[param: In()]
			set;
		}

		[DispId(1610743812)]
		int StrengthLow
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743812)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743812)]
			[param: In()]
			set;
		}

		[DispId(1610743814)]
		int RadiusHigh
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743814)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743814)]
			[param: In()]
			set;
		}

		[DispId(1610743816)]
		int TonalWidthHigh
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743816)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743816)]
			[param: In()]
			set;
		}

		[DispId(1610743818)]
		int StrengthHigh
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743818)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743818)]
			[param: In()]
			set;
		}
	}
	
	[ComImport()]
	[Guid("152F5884-689B-4f15-A34E-DD37A54C5C42")]
	[TypeLibType(((short)(4160)))]
	public interface IStageInfo
	{

		/// <summary>
		/// Every property here is read-only with no setter declared, and the ids advance by one,
		/// from 1610743808 to 1610743811.
		/// </summary>
		[DispId(1610743808)]
		int StageId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743808)]
			get;
		}

		[DispId(1610743809)]
		string StageName
		{
			// The BSTR returned by the server is converted to a managed string by the marshaler.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743809)]
			[return: MarshalAs(UnmanagedType.BStr)]
			get;
		}

		[DispId(1610743810)]
		int TaskId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743810)]
			get;
		}

		[DispId(1610743811)]
		int PrincipalId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743811)]
			get;
		}
	}

	[ComImport()]
	[Guid("AA330598-5ED4-4ad0-9A5D-2C74413D721C")]
	[TypeLibType(((short)(4160)))]
	public interface IUserAttachment
	{

		/// <summary>
		/// DispId 0 makes this indexer the default member, so late-bound callers can index the
		/// object directly. Each element is a single byte addressed by _index.
		/// </summary>
		[DispId(0)]
		byte this[[In()] int _index]
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(0)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(0)]
			[param: In()]
			set;
		}

		/// <summary>
		/// Count has id 1610743810, two past the indexer's 0-based slot pattern. Like every id
		/// here, it is fixed by this attribute rather than by position.
		/// </summary>
		[DispId(1610743810)]
		int Count
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743810)]
			get;
		}

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743811)]
		void SetSize(int _size);

		[DispId(1610743812)]
		string Name
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743812)]
			get;
		}

		[DispId(1610743813)]
		string AsString
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743813)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743813)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743815)]
		void ToFile([In()] [MarshalAs(UnmanagedType.BStr)] string _fileName);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743816)]
		void FromFile([In()] [MarshalAs(UnmanagedType.BStr)] string _fileName);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743817)]
		void UploadAttachment();

		[DispId(1610743818)]
		TCodePage CodePage
		{
			// TypeLibFunc 64 is the hidden flag. The property is left out of type-library browsing
			// but remains callable from C#.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[TypeLibFunc(((short)(64)))]
			[DispId(1610743818)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[TypeLibFunc(((short)(64)))]
			[DispId(1610743818)]
			[param: In()]
			set;
		}

		/// <summary>
		/// With no MarshalAs, a byte[] return from a COM interface is marshaled as a SAFEARRAY of
		/// bytes into a new managed array.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743820)]
		byte[] ReadAsStream();
	}

	[ComImport()]
	[Guid("0EF20354-E3E6-49D3-B351-AAC014878B63")]
	[TypeLibType(((short)(4160)))]
	public interface IUserAttachments
	{

		/// <summary>
		/// Names come back as an IVARIANTArray, whose elements arrive as objects and need a cast
		/// before use as strings.
		/// </summary>
		[DispId(1610743808)]
		IVARIANTArray Names
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.Interface)]
			[DispId(1610743808)]
			get;
		}

		[DispId(1610743809)]
		bool IsEmpty
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743809)]
			get;
		}

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743810)]
		bool Has([In()] [MarshalAs(UnmanagedType.BStr)] string _name);

		/// <summary>
		/// Get and AddNew both return IUserAttachment marshaled as a COM interface pointer, so the
		/// result is a runtime wrapper around the server object.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743811)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IUserAttachment Get([In()] [MarshalAs(UnmanagedType.BStr)] string _name);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743812)]
		[return: MarshalAs(UnmanagedType.Interface)]
		IUserAttachment AddNew([In()] [MarshalAs(UnmanagedType.BStr)] string _name);

		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(1610743813)]
		void Delete([In()] [MarshalAs(UnmanagedType.BStr)] string _name);
	}

	[ComImport()]
	[Guid("B5660AC5-5FAB-4686-9809-3191C45E7020")]
	[TypeLibType(((short)(4160)))]
	public interface IUserSessionInfo
	{

		[DispId(1610743808)]
		int SessionId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743808)]
			get;
		}

		[DispId(1610743809)]
		int PrincipalId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743809)]
			get;
		}

		[DispId(1610743810)]
		string UserName
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743810)]
			get;
		}

		[DispId(1610743811)]
		int RoleId
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743811)]
			get;
		}
	}
	
	[ComImport()]
	[Guid("854733FD-3465-4708-AB31-655DD4FCC5B4")]
	[TypeLibType(((short)(4160)))]
	public interface IVARIANTArray : IEnumerable
	{
		
		/// <summary>
		/// DispId -4 is DISPID_NEWENUM and TypeLibFunc 1 marks the method restricted. The custom
		/// marshaler wraps the server's IEnumVARIANT as a managed IEnumerator, which lets foreach
		/// walk the array. The new modifier hides IEnumerable.GetEnumerator on this interface, so
		/// calls through IVARIANTArray use this marshaled version.
		/// </summary>
		[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
		[DispId(-4)]
		[TypeLibFunc(((short)(1)))]
		[return: MarshalAs(UnmanagedType.CustomMarshaler, MarshalType="System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler, CustomMarshalers, Version=2.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a")]
		new IEnumerator GetEnumerator();

		[DispId(0)]
		object this[[In()] int _index]
		{
			// UnmanagedType.Struct marshals a VARIANT. The element therefore arrives as a boxed
			// value, a string, a COM wrapper or null, depending on the variant's type.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.Struct)]
			[DispId(0)]
			get;
		}

		[DispId(1610743810)]
		int Count
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743810)]
			get;
		}
	}

	[ComImport()]
	[Guid("E58E9E21-B5B1-4c47-A650-4C0D9F9C2AD7")]
	[TypeLibType(((short)(4160)))]
	public interface IValue
	{

		[DispId(1610743808)]
		string Text
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743808)]
			get;
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743808)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}

		[DispId(1610743810)]
		string SuspiciousSymbols
		{
			// Hidden in the type library by TypeLibFunc 64, and read-only.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[TypeLibFunc(((short)(64)))]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743810)]
			get;
		}

		[DispId(1610743811)]
		ICharactersParams Symbols
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.Interface)]
			[DispId(1610743811)]
			get;
		}

		[DispId(1610743812)]
		string ErrorMessage
		{
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[return: MarshalAs(UnmanagedType.BStr)]
			[DispId(1610743812)]
			get;
			// ErrorMessage is writable from the managed side, unlike SuspiciousSymbols and
			// Symbols, which have only getters.
			[MethodImpl(MethodImplOptions.InternalCall, MethodCodeType=MethodCodeType.Runtime)]
			[DispId(1610743812)]
			[param: In()]
			[param: MarshalAs(UnmanagedType.BStr)]
			set;
		}
	}
	
	/// <summary>
	/// Enum values cross the COM boundary as plain integers. Renaming a member is harmless, but
	/// changing a number breaks agreement with the server.
	/// </summary>
	public enum TAssemblingErrorType
	{
		
		AET_ObligatoryItemOmitted = 0,
		
		AET_RubbishItem = 1,
		
		AET_AssemblingRuleError = 2,
		
		AET_KeyValuesMismatch = 3,
	}
	
	public enum TCodePage
	{
		
		/// <summary>
		/// Values 0, 1 and 2 line up with the Windows CP_ACP, CP_OEMCP and CP_MACCP constants.
		/// 65000 and 65001 are the Windows code page ids for UTF-7 and UTF-8.
		/// </summary>
		CODEPAGE_ACP = 0,
		
		CODEPAGE_OEMCP = 1,
		
		CODEPAGE_MACCP = 2,

		CODEPAGE_UTF7 = 65000,
		
		CODEPAGE_UTF8 = 65001,

		CODEPAGE_UTF16 = 66000,
	}
	
	public enum TExportFieldType
	{
		
		EFT_TextField = 0,
		
		EFT_DateTimeField = 1,
		
		EFT_NumberField = 2,
		
		EFT_PictureField = 3,
		
		EFT_CurrencyField = 4,
		
		EFT_Checkmark = 5,
		
		EFT_CheckmarkGroup = 6,
		
		EFT_Group = 7,
		
		EFT_Table = 8,
		
		EFT_Section = 9,
		
		EFT_Document = 10,
		
		EFT_TableRow = 11,
		
		EFT_TimeField = 12,
	}
	
	public enum TExportType
	{
		
		/// <summary>
		/// Numbering starts at 1, while ET_Unknown, declared last, is 0. A fresh field or
		/// default(TExportType) therefore holds ET_Unknown.
		/// </summary>
		ET_File = 1,
		
		ET_Database = 2,
		
		ET_Script = 3,
		
		ET_SharePoint = 4,
		
		ET_Unknown = 0,
	}
	
	public enum TFR65BlockTypes
	{
		/// <summary>
		/// Numbering starts at 1, so a zero read from uninitialized storage matches no block type.
		/// </summary>
		FINE_FORM_BT_FORMTEXT = 1,
		
		FINE_FORM_BT_FORMBARCODE = 2,
		
		FINE_FORM_BT_FORMCHECKMARK = 3,
		
		FINE_FORM_BT_FORMRADIOGROUP = 4,
		
		FINE_FORM_BT_FORMMANUALINPUT = 5,
		
		FINE_FORM_BT_FORMPREDEFINED = 6,
		
		FINE_FORM_BT_FORMPICTURE = 7,
		
		FINE_FORM_BT_FORMTABLE = 8,
		
		FINE_FORM_BT_FORMFUNCTION = 9,
	}
	
	public enum TImageCompressionType
	{
		/// <summary>
		/// ICT_Auto is -1 and no member is 0, so default(TImageCompressionType) is an unnamed
		/// value. Casting any integer to this enum succeeds, so a switch over it needs a default
		/// branch.
		/// </summary>
		ICT_Auto = -1,
		
		ICT_Lzw = 1,
		
		ICT_Jpeg = 2,
		
		ICT_PackBits = 3,
		
		ICT_Png = 4,
		
		ICT_Uncompressed = 5,
		
		ICT_Zip = 6,
		
		ICT_CcittGroup4 = 7,
	}
	
	public enum TPageClassificationType
	{
		
		/// <summary>
		/// Zero is PCT_Unknown, so an unset field reads as unknown rather than as a real page
		/// class.
		/// </summary>
		PCT_Unknown = 0,
		
		PCT_Empty = 1,
		
		PCT_FixedForm = 2,
		
		PCT_FlexibleMultiPageFormHeader = 3,
		
		PCT_FlexibleMultiPageFormNonHeader = 4,
		
		PCT_FlexibleSinglePageForm = 5,
		
		PCT_ClassWithoutDefinition = 6,
	}
	
	public enum TPdfAVersion
	{
		
		/// <summary>
		/// Members are numbered densely from 0 to 7, so PAV_3u, the last, is 7.
		/// </summary>
		PAV_1a = 0,
		
		PAV_1b = 1,
		
		PAV_2a = 2,
		
		PAV_2b = 3,
		
		PAV_2u = 4,
		
		PAV_3a = 5,
		
		PAV_3b = 6,
		
		PAV_3u = 7,
	}
	
	public enum TPdfDocumentInfoType
	{
		
		PDIT_Author = 0,
		
		PDIT_Title = 1,
		
		PDIT_Subject = 2,
		
		PDIT_KeyWords = 3,
	}
	
	public enum TPdfTextSearchAreaType
	{
		
		/// <summary>
		/// PTSAT_AllPages is 2, not a bit combination of the two other values, so these cannot be
		/// OR-ed together.
		/// </summary>
		PTSAT_AttachmentsOnly = 0,
		
		PTSAT_FormsOnly = 1,
		
		PTSAT_AllPages = 2,
	}

	public enum TPrincipalType
	{
		
		PT_User = 0,
		
		PT_Group = 1,
	}
	
	public enum TProcessingPriority
	{
		/// <summary>
		/// Values run symmetrically from -2 to 2 around PP_Normal = 0. default(TProcessingPriority)
		/// is PP_Normal, and numeric comparison orders the members from PP_Lowest to PP_Highest.
		/// </summary>
		PP_Lowest = -2,
		PP_Low = -1,
		PP_Normal = 0,
		PP_High = 1,
		PP_Highest = 2,
	}
	
	public enum TPropertyType
	{
		
		/// <summary>
		/// PT_Name shares the PT_ prefix with TPrincipalType.PT_User. Both enums number from 0, but
		/// they are distinct types, so values from one cannot be passed as the other without a
		/// cast.
		/// </summary>
		PT_Name = 0,
		
		PT_Comment = 1,
		
		PT_BatchType = 2,
		
		PT_NamedPropertyValue = 3,
		
		PT_Id = 4,
		
		PT_Priority = 5,
	}
	
	public enum TRuleErrorType
	{
		/// <summary>
		/// The ET_ prefix also appears in TExportType. Both ET_RuleError here and ET_Unknown there
		/// are 0, but each is scoped to its own enum type.
		/// </summary>
		ET_RuleError = 0,
		
		ET_FormatError = 1,
		
		ET_MergeVersionError = 2,
		
		ET_UnmatchedRegionError = 3,
	}
	
	public enum TStateType
	{
		
		/// <summary>
		/// States are numbered 0 to 8 in declaration order. As plain integers, they cannot
		/// represent several states at once.
		/// </summary>
		ST_Preprocessed = 0,
		
		ST_Analyzed = 1,
		
		ST_Recognized = 2,
		
		ST_HasErrors = 3,
		
		ST_Assembled = 4,
		
		ST_Verifyed = 5,
		
		ST_Exported = 6,
		
		ST_HasLayout = 7,

		/// <summary>
		/// TypeLibVar 64 marks this value hidden in the type library. C# code can still use it by
		/// name.
		/// </summary>
		[TypeLibVar(((short)(64)))]
		ST_DocumentTemplateName = 8,
	}
}
