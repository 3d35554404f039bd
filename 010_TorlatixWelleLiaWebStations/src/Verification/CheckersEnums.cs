namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Specifies the position of a popup window relative to the parent element.
	/// </summary>
	public enum PopupPlacement
	{
		Auto,
		LeftTop,
		RightTop,
		RightBottom,
		LeftBottom
	}

	public enum TableTools
	{
		/// <summary>
		/// None is -1 so that AddRow starts at 0 and each real tool keeps a zero-based value; any
		/// value below zero means no tool is active.
		/// </summary>
		None = -1,
		AddRow,
		DeleteRow,
		AddVerticalSeparator,
		AddHorizontalSeparator,
		DeleteSeparator,
		MatchColumn,
		MatchRow,
		AddInstance,
		DeleteInstance,
		ExtrapolateRows,
		ReanalyzeRows,
		CopyRow,
		CopyCellCol,
		CopyCell
	}

	public enum SizingHandleType
	{
		/// <summary>
		/// Members run clockwise from the top-left corner, alternating corner and side, so the
		/// order itself encodes position; reordering changes every stored or computed value.
		/// </summary>
		LeftTopCorner,      //  NWCorner
		TopSide,            //  NSide
		RightTopCorner,     //  NECorner
		RightSide,          //  ESide
		RightBottomCorner,  //  SECorner
		BottomSide,         //  SSide
		LeftBottomCorner,   //  SWCorner
		LeftSide            //  WSide
	}

	public enum OpenDocumentMode
	{
		FocusFirstField,
		FocusFirstError,
		FocusLastField,
		FocusLastError
	}

	public enum DialogButton
	{
		Ok,
		Cancel,
		Yes,
		No
	}

	public enum ColorName
	{
		AliceBlue,
		AntiqueWhite,
		Aqua,
		Aquamarine,
		Azure,
		Beige,
		Bisque,
		Black,
		Blue,
		Brown,
		Cyan,
		DarkGray,
		Gray,
		Green,
		LightGray,
		Magenta,
		Orange,
		Purple,
		Red,
		Transparent,
		White,
		Yellow,
	}

	public enum SystemColorName
	{
		ActiveBorder,
		ActiveCaption,
		ActiveCaptionText,
		ApplicationWorkspace,
		Control,
		ControlDark,
		ControlDarkDark,
		ControlLight,
		ControlLightLight,
		ControlText,
		Desktop,
		GrayText,
		Highlight,
		HighlightText,
		InactiveBorder,
		InactiveCaption,
		InactiveCaptionText,
		Information,
		InformationText,
		Menu,
		MenuText,
		ScrollBar,
		Window,
		WindowFrame,
		WindowText
	}

	public enum DateComponentOrder
	{
		DayMonthYear,
		MonthDayYear,
		YearMonthDay,
		YearDayMonth
	}

	public enum AssemblingErrorType
	{
		KeyFieldMismatch,
		RequiredItemNotFound,
		RubbishItemFound,
		RuleError
	}

	public enum ServerActionType
	{
		CheckRulesForDocument,
		FinishRuleCheck,
		CheckErrorsForBatch,
		FinishBatchErrorCheck
	}

	/// <summary>
	/// Represents the possible states of a batch rule check
	/// </summary>
	public enum CheckRulesRequestStatus
	{
		/// <summary>
		/// Unknown sits at -1 outside the explicit 0 to 3 range, so it never collides with a state
		/// the values describe; new states need their own explicit numbers.
		/// </summary>
		Unknown = -1,
		Pending = 0,
		InProcess = 1,
		Completed = 2,
		Failed = 3
	}

	public enum ObjectSize
	{
		Largest,
		Larger,
		Medium,
		Smaller,
		Smallest
	}

	/// <summary>
	/// Specifies placement of page image relative to a document field
	/// </summary>
	public enum PageImageLocationMode
	{
		/// <summary>
		/// Documents should be displayed below one another
		/// </summary>
		Bottom,

		/// <summary>
		/// Documents should be displayed side by side
		/// </summary>
		Left
	}

	public enum AttachmentType
	{
		/// <summary>
		/// Values are explicit and not in declaration order: Batch is 11, Document 9, Page 10, so
		/// never rely on member order or renumber these.
		/// </summary>
		None = 0, 
		Batch = 11,		
		Document = 9,
		Page = 10,
	}
}
