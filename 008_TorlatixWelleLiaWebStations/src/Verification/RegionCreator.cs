/*
 * Turns a mouse drag on the page canvas into a region edit or a field match. StartCreating records
 * the start point, canvas offset and zoomed page bounds, and these fields are read by later calls,
 * so it must run first. ChangeSelectionRectangle redraws the clipped rectangle and highlights the
 * words under it. FinishCreating either adds or removes the rectangle on the active matched region
 * when Shift or Alt is held, or finds candidate regions and matches one through matchRegion,
 * directly or from a popup. Each change is recorded as one undoable group, and both FinishCreating
 * and CancelCreating clear the drag state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class RegionCreator
	{
		/// <summary>
		/// Selections whose width or height is 3 canvas units or less skip the word search in
		/// ChangeSelectionRectangle.
		/// </summary>
		public const int SmallSelectionSize = 3;
		private RegionView _regionView;
		private Point _startMousePoint = new Point(0, 0);
		private Point _canvasOffset = new Point(0, 0);
		/// <summary>
		/// Page bounds in canvas (zoomed) coordinates, set by StartCreating and used to clip every
		/// drag rectangle; it is Rect.Empty outside a drag.
		/// </summary>
		private Rect _pageClipping = Rect.Empty;
		/// <summary>
		/// _newRectangle and _newText carry the pending match from ChooseFieldToMatch to
		/// matchRegion, which may run later from the popup event.
		/// </summary>
		private Rect _newRectangle = Rect.Empty;

		private string _newText;

		private bool _isCreating;
		bool _isQuickMatchMode;
		/// <summary>
		/// Words currently highlighted by the drag; selectWordsInSelection replaces this set on
		/// each mouse move.
		/// </summary>
		HashSet<PageWordControl> _selectedWords = new HashSet<PageWordControl>();

		public RegionCreator(RegionView regionView)
		{
			Assertions.ArgumentNotNull(regionView != null);

			this._regionView = regionView;
			NeedCreateBlocking = false;
		}

		public bool IsCreating
		{
			get { return this._isCreating; }
		}

		public void StartCreating(MouseButtonEventArgs e, bool isQuickMatchMode)
		{
			_selectedWords.Clear();

			_isQuickMatchMode = isQuickMatchMode;

			this._isCreating = true;
			// Mouse points are in canvas coordinates, which include the zoom.
			this._startMousePoint = e.GetPosition(this._regionView.PageCanvas);

			this._canvasOffset = _regionView.GetCanvasOffset();

			this._pageClipping = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
			// CurrentPageSize is in page units, so the shrunk page rectangle is scaled by the zoom
			// to match the mouse coordinates.
			this._pageClipping = this._pageClipping.Inflate(-1).Zoom(_regionView.CurrentZoom);

			this._regionView.ShowSelectionRectangle(new Rect(this._startMousePoint, this._startMousePoint));
		}

		public void ChangeSelectionRectangle(MouseEventArgs e)
		{
			// Handles stay hidden while dragging; CancelCreating and FinishCreating restore them
			// with MoveHandlesToActiveBorder.
			this._regionView.HandlePresenter.HideHandles();

			Point currentMousePoint = e.GetPosition(this._regionView.PageCanvas);
			Rect rect = new Rect(this._startMousePoint, currentMousePoint);

			rect = rect.ClipWith(this._pageClipping);

			this._regionView.ShowSelectionRectangle(rect);

			if (rect.Width > SmallSelectionSize && rect.Height > SmallSelectionSize) // do not search matched regions for very small selections
			{
				// In quick-match mode any word the rectangle touches is selected; otherwise a word
				// must lie wholly inside it.
				selectWordsInSelection(rect, !_isQuickMatchMode);
				// The tooltip appears only for Shift, although
				// isUserAddingSelectionRectangleToRegion also accepts Alt.
				if ((this.isUserAddingSelectionRectangleToRegion() && Keyboard.Modifiers == ModifierKeys.Shift))
				{
					_regionView.ShowHintToolTip(string.Format(StrRes.AddingRectangleToRegion, _regionView.ActiveRegion.Field.DisplayName));
				}
			}
		}

		public void CancelCreating()
		{
			this._isCreating = false;
			this._regionView.HideHintToolTip();
			this._regionView.HideSelectionRectangle();

			this._pageClipping = Rect.Empty;
			_selectedWords.Clear();

			_regionView.PageTextPresenter.DeselectAllWords();

			this._regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		public void FinishCreating(MouseButtonEventArgs e)
		{
			this._isCreating = false;
			this._regionView.HideHintToolTip();
			this._regionView.HideSelectionRectangle();

			_regionView.PageTextPresenter.DeselectAllWords();
			this._regionView.HandlePresenter.MoveHandlesToActiveBorder();

			Point currentMousePoint = e.GetPosition(this._regionView.PageCanvas);
			Rect rect = new Rect(this._startMousePoint, currentMousePoint);

			rect = rect.ClipWith(this._pageClipping);
			// Converts back to page units: at zoom 2 a 100-unit-wide canvas rectangle becomes 50
			// wide.
			rect = rect.Zoom(1 / _regionView.CurrentZoom);

			if (RegionBorder.IsRectangleValid(rect))
			{
				// With Shift the rectangle is added to the active region; with Alt it is removed.
				if (isUserAddingSelectionRectangleToRegion())
				{
					if (Keyboard.Modifiers == ModifierKeys.Shift)
					{
						this.addRectangleToActiveRegion(rect);
					}
					else
					{
						removeRectangleFromActiveRegion(rect);
					}
				}
				else
				{
					// Quick match replaces the dragged rectangle with the union of the selected
					// words, inflated by 2; with no words selected this stays empty, which the
					// next validity check catches.
					if (_isQuickMatchMode)
						rect = combineSelectedWords().Inflate(2);

					if (RegionBorder.IsRectangleValid(rect))
					{
						int pageId = this._regionView.CurrentPageBorder.PageId;
						var regions = new List<IRegionBorder>();
						PageTextPresenter.FindRegionsForMatch(rect, pageId, regions);

						PageTextPresenter.FilterFieldRegion(regions, App.DocumentEditor.ActiveField);

						// MakeTextOfWordsInRectangle is given canvas coordinates, so the page-unit
						// rectangle is scaled by the zoom again.
						string text = _isQuickMatchMode ? makeTextOfSelectedWords() : _regionView.PageTextPresenter.MakeTextOfWordsInRectangle(rect.Zoom(_regionView.CurrentZoom));

						ChooseFieldToMatch(regions, e.GetPosition(App.ControlTreeRoot.CurrentPage), text, rect);
					}
				}
			}

			// The clipping and word set are cleared on every path, including invalid rectangles.
			_pageClipping = Rect.Empty;
			_selectedWords.Clear();
		}

		/// <summary>
		/// When true, ChooseFieldToMatch returns without matching anything.
		/// </summary>
		public bool NeedCreateBlocking
		{
			get;
			set;
		}

		public void ChooseFieldToMatch(List<IRegionBorder> regions, Point popupPoint, string newText, Rect newRectangle)
		{
			if (NeedCreateBlocking || regions == null || regions.Count == 0)
				return;

			_newText = newText;
			_newRectangle = newRectangle;

			// One candidate is matched at once; several are sorted and offered in a popup, and the
			// match happens when RegionSelected fires.
			if (regions.Count == 1)
			{
				matchRegion(regions[0]);
			}
			else
			{
				var comparer = new RegionBorderComparer();
				regions.Sort(comparer);
				var popup = new MatchRegionPopup(regions);
				popup.RegionSelected += unmatchedRegionSelected;
				popup.Show(popupPoint);
			}
		}

		void selectWordsInSelection(Rect selection, bool wordInside)
		{
			// Words still under the selection are removed from the previous set so they are not
			// selected twice; whatever remains there is deselected afterwards. Example: previous
			// {A,B}, now under {B,C}: C is selected, B kept, A deselected.
			HashSet<PageWordControl> prevSelectedWords = _selectedWords;
			_selectedWords = new HashSet<PageWordControl>();

			// The selection is shifted by the canvas offset because this hit test works in host
			// coordinates.
			foreach (UIElement elem in System.Windows.Media.VisualTreeHelper.FindElementsInHostCoordinates(
				selection.Shift(_canvasOffset), _regionView.PageCanvas))
			{
				PageWordControl wordControl = elem as PageWordControl;
				if (wordControl != null)
				{
					if (wordInside)
					{
						Rect wordRect = new Rect(Canvas.GetLeft(wordControl), Canvas.GetTop(wordControl), wordControl.Width, wordControl.Height);
						if (!wordRect.IsInside(selection))
							continue;
					}
					if (!prevSelectedWords.Remove(wordControl))
						wordControl.Select();

					_selectedWords.Add(wordControl);
				}
			}

			foreach (PageWordControl wordControl in prevSelectedWords)
			{
				wordControl.Deselect();
			}
		}

		/// <summary>
		/// Returns Rect.Empty when no words are selected.
		/// </summary>
		Rect combineSelectedWords()
		{
			Rect newRect = Rect.Empty;
			foreach (PageWordControl wordControl in _selectedWords)
			{
				newRect = newRect.Combine(wordControl.Word.CircumscribedRectangle);
			}
			return newRect;
		}

		string makeTextOfSelectedWords()
		{
			// The word order passed on is the enumeration order of the hash set.
			var words = new PageWordControl[_selectedWords.Count];
			_selectedWords.CopyTo(words);
			return PageTextPresenter.MakeTextOfWordArray(words);
		}

		private void unmatchedRegionSelected(object sender, EventArgs e)
		{
			MatchRegionPopup popup = (MatchRegionPopup)sender;
			matchRegion(popup.Result);
		}

		private void matchRegion(IRegionBorder regionToMatch)
		{
			// The stored rectangle is in page units, so it is clipped to the unzoomed page; if
			// nothing is left, the user is told the field cannot be matched.
			var pageControlRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize); //current page area
			pageControlRect = pageControlRect.Inflate(-1);

			_newRectangle = _newRectangle.ClipWith(pageControlRect);

			if (_newRectangle.IsEmpty)
			{
				var information = new InformationChildWindow(string.Format(StrRes.CannotMatchField, regionToMatch.Field.DisplayName));
				information.Show();
				return;
			}

			// The operations run in order: deactivate the old region, set the text, match, then
			// activate the new region. They are added as one group, so a single undo reverts the
			// whole match.
			var operations = new List<IUndoableOperation>();
			operations.Add(new DeactivateRegionOperation(_regionView, _regionView.ActiveRegion));
			matchText(regionToMatch as TextRegionBorder, _newText, operations);
			regionToMatch.MatchRegion(new Rect[] { _newRectangle }, operations, _regionView.CurrentPageBorder.PageId);

			operations.Add(new ActivateRegionOperation(_regionView, regionToMatch));
			App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));

			// Moves to the next unmatched field, or failing that the previous one; table regions
			// never do this. The early return leaves ActiveRegion unchanged.
			if (App.CurrentUserSettings.GoToNextUnmatchedFieldOnMatch && !(regionToMatch is TableBorder))
			{
				DocumentField nextField = DocumentFieldSearcher.FindNextUnmatchedField(regionToMatch.Field);
				if (nextField == null)
					nextField = DocumentFieldSearcher.FindPrevUnmatchedField(regionToMatch.Field);
				if (nextField != null)
				{
					App.DocumentEditor.ActiveField = nextField;
					return;
				}
			}

			_regionView.ActiveRegion = regionToMatch;
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();

			if (regionToMatch is TableBorder)
				App.DocumentEditor.SelectedTool = TableTools.AddVerticalSeparator;
		}

		void matchText(TextRegionBorder textRegion, string newText, ICollection<IUndoableOperation> operations)
		{
			// Text is only set for text regions, with non-null text, on a page whose cached text
			// has words.
			if (textRegion == null || newText == null || _regionView.CurrentPageBorder.CachedText.WordCount == 0)
				return;
			operations.Add(textRegion.SetRegionText(newText));
			_regionView.RegionBorderPresenter.UpdateFieldTextFromRegions(textRegion.TextField, operations);
		}

		bool isUserAddingSelectionRectangleToRegion()
		{
			// Only Shift alone or Alt alone counts; combined modifiers return false.
			if ((Keyboard.Modifiers != ModifierKeys.Shift) && (Keyboard.Modifiers != ModifierKeys.Alt))
				return false;

			RegionBorder border = this._regionView.ActiveRegion as RegionBorder;

			if ((border == null) || (border is TableBorder) || !border.IsMatched)
				return false;

			var matchedField = border.Field;
			// A field without a template field is treated as Text.
			TemplateFieldType type = matchedField.TemplateField != null ? matchedField.TemplateField.Type : TemplateFieldType.Text;

			switch (type)
			{
				case TemplateFieldType.CheckmarkGroup:
				case TemplateFieldType.Currency:
				case TemplateFieldType.DateTime:
				case TemplateFieldType.Group:
				case TemplateFieldType.Numeric:
				case TemplateFieldType.Text:
					return true;
			}

			return false;
		}

		private void addRectangleToActiveRegion(Rect newRectangle)
		{
			IRegionBorder activeBorder = _regionView.ActiveRegion;

			IRegionBorder matchedAncestor = RegionBorderPresenter.FindMatchedAncestor(activeBorder);
			if ((matchedAncestor != null)
				&& (!FieldRegionHelper.IsRectangleInsideRegion(newRectangle.Inflate(1), matchedAncestor))) // 1px in border is ignored
				return;

			var rects = FieldRegionHelper.AddRectangleAndNormalize(_regionView.ActiveRegion.Rectangles, newRectangle);
			// A null result leaves the region unchanged and records no operation.
			if (rects == null)
				return;

			var operations = new List<IUndoableOperation>();
			activeBorder.MatchRegion(rects, operations);

			_regionView.RegionBorderPresenter.ChangeFieldTextFromCache(activeBorder as TextRegionBorder, _regionView.CurrentZoom, operations);

			App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));

			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		private void removeRectangleFromActiveRegion(Rect rectangle)
		{
			IRegionBorder activeBorder = _regionView.ActiveRegion;

			RegionBorderPresenter.FindMatchedAncestor(activeBorder);

			var rects = FieldRegionHelper.RemoveRectangleAndNormalize(_regionView.ActiveRegion.Rectangles, rectangle);
			if (rects == null)
				return;

			// Removing every rectangle deletes the active region instead of leaving it empty.
			if (rects.Count() == 0)
			{
				_regionView.RegionBorderPresenter.DeleteActiveRegion();
				return;
			}

			// The removal is refused if any matched descendant region would no longer lie within
			// the remaining rectangles.
			if (!testChildRegions(activeBorder, rects))
				return;

			var operations = new List<IUndoableOperation>();
			activeBorder.MatchRegion(rects, operations);

			_regionView.RegionBorderPresenter.ChangeFieldTextFromCache(activeBorder as TextRegionBorder, _regionView.CurrentZoom, operations);

			App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));

			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		/// <summary>
		/// Recurses through all descendants; unmatched children are not checked themselves, but
		/// their own children still are.
		/// </summary>
		bool testChildRegions(IRegionBorder parent, IEnumerable<Rect> newRectangles)
		{
			foreach (IRegionBorder child in parent.ChildBorders)
			{
				if (child.IsMatched)
				{
					foreach (Rect rect in child.Rectangles)
					{
						if (!FieldRegionHelper.IsRectangleInsideRectangles(rect, newRectangles))
							return false;
					}
				}
				if (!testChildRegions(child, newRectangles))
					return false;
			}

			return true;
		}
	}
}
