/*
 * Declares the contract for a bordered region drawn on a page canvas and for operations that can
 * be undone and redone, plus enums for region status, rule kinds, error severity, document
 * actions, file service requests and text conversions.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Borders form a tree through ParentBorder and ChildBorders, and each exposes both a rectangle
	/// collection and a single CommonRectangle.
	/// </summary>
	public interface IRegionBorder
	{
		string RegionId { get; }
		int RegionIndex { get; }
		int PageId { get; }
		bool IsMatched { get; }
		Rect CommonRectangle { get; }
		ICollection<Rect> Rectangles { get; }
		DocumentField Field { get; }
		DocumentField FieldInFieldView { get; }
		bool CanBeDeleted { get; }
		IRegionBorder ParentBorder { get; }
		IList<IRegionBorder> ChildBorders { get; }

		void AddToCanvas(Canvas canvas, int zIndex);
		void RemoveFromCanvas(Canvas canvas);
		bool IsScrollingAllowed(Canvas pageCanvas, out Rect coordinates);
		void Deactivate();
		void Activate();

		Rect FindAncestorRectangle();
		Rect FindDescendantsRectangle();
		void SetNewRegion(FieldRegion newRegion);

		/// <summary>
		/// Matching takes the new rectangles together with a collection of undoable operations, and
		/// pageID defaults to -1 when not passed.
		/// </summary>
		void MatchRegion(IEnumerable<Rect> newRectangles, ICollection<IUndoableOperation> operations, int pageID = -1);
		void UnmatchRegion(ICollection<IUndoableOperation> operations);

		IEnumerable<Point> GetBorderPoints();

		void Clear();
	}

	/// <summary>
	/// Each operation reports which fields and borders it changed alongside its Undo and Redo.
	/// </summary>
	public interface IUndoableOperation
	{
		IEnumerable<DocumentField> ChangedFields { get; }
		IEnumerable<IRegionBorder> ChangedBorders { get; }

		void Undo();
		void Redo();
	}

	public enum FieldRegionStatus
	{
		Matched,
		Unmatched,
		Unrecognized
	}

	public enum RuleType
	{
		UnmatchedRegionRule,
		KeyFieldValueMismatch,
		FormatRule,
		CommonRule,
		MergeChangesRule
	}

	public enum RuleErrorCriticality
	{
		Warning,
		Error
	}

	public enum DocumentAction
	{
		Creation,
		Export,
		Modification,
		Recognition,
		Verification,
		/// <summary>
		/// Count comes after the five real actions, so its value is 5, which equals the number of
		/// members before it.
		/// </summary>
		Count,
	}

	public enum FileServiceRequestType
	{
		LoadDocument,
		SaveDocument,
		SendToRuleCheck,
		ReceiveFromRuleCheck,
		SendToAssemblingErrorCheck,
		ReceiveFromAssemblingErrorCheck,
		LoadPageImage,
		LoadPageThumbnail,
		LoadPageText,
		LoadTemplate,
		SaveRoutingInformation,
		LoadInvoiceSettings,
		LoadTemplatePage
	}

	public enum TextConversionType
	{
		ToUpperCase,
		ToLowerCase,
		RemoveSuperfluousSpaces
	}
}
