/*
 * Builds and maintains the tree of region borders that the region view draws over document pages,
 * and lets the user add, drag, unmatch and delete them. Page borders are created first, one per
 * page. Each field's borders then hang under a border of an ancestor on the same page. The borders
 * of every field are kept in the view's FieldBorderMapping, which the other methods read and
 * rewrite. Dragging is a three-call sequence (StartDragging, ChangeSelectionRectangle,
 * FinishDragging) that shares the start point, the shift bounds and the preview polygons. Document
 * changes are gathered as undoable operations and pushed as one group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Shapes;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// The only state held here is the drag state; all borders live in the RegionView given to the
	/// constructor.
	/// </summary>
	public class RegionBorderPresenter
	{
		public RegionBorderPresenter(RegionView regionView)
		{
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
		}

		/// <summary>
		/// Page borders must exist first, because sections look up their parents in PageBorders by
		/// page id. The root's descendants start with no parent borders, so only fields under a
		/// section with pages can get borders.
		/// </summary>
		public void CreateRegionBorders(VerificationDocument document)
		{
			Assertions.ArgumentNotNull(document != null);
			createPageBorders(document);
			createBordersForFields(document.Root.Descendants, new IRegionBorder[0]);
		}

		/// <summary>
		/// Clears every mapped border and empties the mapping. Page borders reachable through a
		/// section's entry are cleared too, but the PageBorders collection itself is not emptied.
		/// </summary>
		public void ClearRegionBorders()
		{
			foreach (IRegionBorder[] borders in _regionView.FieldBorderMapping.Values)
			{
				foreach (IRegionBorder border in borders)
					border.Clear();
			}
			_regionView.FieldBorderMapping.Clear();
		}

		/// <summary>
		/// Climbs from the instance's parent, skipping a fake-table parent. The first mapped
		/// ancestor supplies the parent borders. Climbing continues until some ancestor has a
		/// matched RegionBorder on the current page, whose z-index is taken. The new borders are
		/// drawn two above it (5 gives 7), or at 1 when none is found or it is 0. Nothing is
		/// created without a mapped ancestor.
		/// </summary>
		public void AddInstanceBorders(DocumentField instance)
		{
			Assertions.ArgumentNotNull(instance != null);
			IEnumerable<IRegionBorder> parentBorders = null;
			int zIndex = -1;
			DocumentField parent = instance.Parent;
			if (parent != null && parent.IsFakeTable)
				parent = parent.Parent;
			for (; parent != null && zIndex < 0; parent = parent.Parent)
			{
				if (_regionView.FieldBorderMapping.ContainsKey(parent))
				{
					if (parentBorders == null)
						parentBorders = _regionView.FieldBorderMapping[parent];
					foreach (IRegionBorder border in _regionView.FieldBorderMapping[parent])
					{
						if (border is RegionBorder && border.IsMatched && border.PageId == _regionView.CurrentPageBorder.PageId)
						{
							zIndex = ((RegionBorder)border).NormalZIndex;
							break;
						}
					}
				}
			}
			if (parentBorders != null && parentBorders.Count() > 0)
			{
				createBordersForFields(new[] { instance }, parentBorders);
				addRegionsToCanvasForField(instance, zIndex > 0 ? zIndex + 2 : 1);
			}
		}

		public void RemoveInstanceBorders(DocumentField instance)
		{
			Assertions.ArgumentNotNull(instance != null);
			removeBordersForField(instance);
		}

		/// <summary>
		/// Creates the border for the region at regionIndex in field.Regions. Without given
		/// parentBorders, the nearest mapped ancestor that is not a fake table supplies them, and
		/// one must exist. Tables get TableBorder, text fields TextRegionBorder, and all other
		/// fields a plain RegionBorder.
		/// </summary>
		public IRegionBorder AddRegionBorder(DocumentField field, int regionIndex, IEnumerable<IRegionBorder> parentBorders = null)
		{
			Assertions.ArgumentNotNull(field != null);
			if (parentBorders == null)
			{
				for (DocumentField ancestorField = field.Parent; ancestorField != null; ancestorField = ancestorField.Parent)
				{
					if (!ancestorField.IsFakeTable && _regionView.FieldBorderMapping.ContainsKey(ancestorField))
					{
						parentBorders = _regionView.FieldBorderMapping[ancestorField];
						break;
					}
				}
				Assertions.ArgumentNotNull(parentBorders != null);
			}
			RegionBorder newBorder;
			if (!(field is DocumentTable))
			{
				if (field is DocumentTextField)
					newBorder = new TextRegionBorder((DocumentTextField)field, field.Regions[regionIndex], regionIndex, findParentBorder(parentBorders, field.Regions[regionIndex], field), _regionView);
				else
					newBorder = new RegionBorder(field, field.Regions[regionIndex], regionIndex, findParentBorder(parentBorders, field.Regions[regionIndex], field), _regionView);
			}
			else
			{
				newBorder = new TableBorder(field, field.Regions[regionIndex], regionIndex, findParentBorder(parentBorders, field.Regions[regionIndex], field), _regionView);
			}
			IRegionBorder border = newBorder;
			// The mapping stores arrays, so the entry is copied to a list, extended, and stored
			// back as a new array.
			var newBorders = _regionView.FieldBorderMapping.ContainsKey(field) ? _regionView.FieldBorderMapping[field].ToList() : new List<IRegionBorder>();
			newBorders.Add(border);
			if (_regionView.FieldBorderMapping.ContainsKey(field))
				_regionView.FieldBorderMapping[field] = newBorders.ToArray();
			else
				_regionView.FieldBorderMapping.Add(field, newBorders.ToArray());
			return border;
		}

		/// <summary>
		/// Appends an unmatched region with an empty id and no rectangles on the page of the first
		/// parent border, then builds its border at the last index. The empty id also lets
		/// isProperRegion accept the region when borders are rebuilt.
		/// </summary>
		public IRegionBorder AddFieldBorder(DocumentField field)
		{
			Assertions.ArgumentNotNull(field != null);
			IEnumerable<IRegionBorder> parentBorders = null;
			for (DocumentField ancestorField = field.Parent; ancestorField != null; ancestorField = ancestorField.Parent)
			{
				if (!ancestorField.IsFakeTable && _regionView.FieldBorderMapping.ContainsKey(ancestorField))
				{
					parentBorders = _regionView.FieldBorderMapping[ancestorField];
					break;
				}
			}
			Assertions.ArgumentNotNull(parentBorders != null);
			int pageId = parentBorders.First().PageId;
			field.Regions.Add(field is DocumentTable ? 
				new TableFieldRegion(String.Empty, pageId, FieldRegionStatus.Unmatched, false, new Rect[0], new TableColumn[0], new int[0]) :
				new FieldRegion(String.Empty, pageId, FieldRegionStatus.Unmatched, false, new Rect[0]));
			return AddRegionBorder(field, field.Regions.Count() - 1, parentBorders);
		}

		/// <summary>
		/// Only unmatched borders are accepted. An active border hands activation to the top of its
		/// parent chain. The border leaves its field's entry, and the entry is removed when it held
		/// only this border. The border is then unlinked from its parent's children and cleared;
		/// the field's regions stay as they are.
		/// </summary>
		public void RemoveRegionBorder(IRegionBorder border)
		{
			Assertions.ArgumentNotNull(border != null);
			Assertions.ArgumentNotNull(!border.IsMatched);
			if (_regionView.ActiveRegion == border)
			{
				IRegionBorder parent = border;
				while (parent.ParentBorder != null)
					parent = parent.ParentBorder;
				_regionView.ActiveRegion = parent;
			}
			var brothers = _regionView.FieldBorderMapping[border.Field].Where(region => region != border);
			if (brothers.Count() > 0)
				_regionView.FieldBorderMapping[border.Field] = brothers.ToArray();
			else
				_regionView.FieldBorderMapping.Remove(border.Field);
			border.ParentBorder.ChildBorders.Remove(border);
			border.Clear();
			_regionView.UpdateActiveRegion();
		}

		/// <summary>
		/// Removes the border first, then the region at the border's RegionIndex from the field's
		/// region list.
		/// </summary>
		public void RemoveFieldBorder(IRegionBorder border)
		{
			Assertions.ArgumentNotNull(border != null);
			Assertions.ArgumentNotNull(!border.IsMatched);
			RemoveRegionBorder(border);
			border.Field.Regions.RemoveAt(border.RegionIndex);
		}

		/// <summary>
		/// Needs a current page border. Its matched descendants go onto the canvas from z-index 1
		/// upward, two higher per level, so a page's children sit at 1 and their children at 3.
		/// </summary>
		public void ShowRegionBorders()
		{
			Assertions.ArgumentNotNull(_regionView.CurrentPageBorder != null);
			showChildRegions(_regionView.CurrentPageBorder, 1);
		}

		/// <summary>
		/// Returns early with no active region or when the border declines to scroll. An empty
		/// rectangle scrolls to the top and centres horizontally at half the scroll bar maximum, so
		/// a maximum of 800 gives 400.
		/// </summary>
		public void ScrollToActiveRegion()
		{
			Rect coordinates;
			if (_regionView.ActiveRegion == null || !_regionView.ActiveRegion.IsScrollingAllowed(_regionView.PageCanvas, out coordinates))
				return;
			const int padding = 25;
			if (coordinates.IsEmpty)
			{
				_regionView.MainScroll.ScrollToVerticalOffset(0);
				var halfMaximum = _regionView.HorizontalScrollBar.Maximum;
				if (halfMaximum > 0)
				{
					_regionView.MainScroll.ScrollToHorizontalOffset(halfMaximum / 2);
					_regionView.HorizontalScrollBar.Value = halfMaximum / 2;
				}
			}
			else if (!isRectangleVisible(coordinates, padding))
			{
				_regionView.MainScroll.ScrollToVerticalOffset(coordinates.Top - padding);
				if (_regionView.HorizontalScrollBar.IsEnabled)
				{
					_regionView.MainScroll.ScrollToHorizontalOffset(coordinates.Left - padding);
					_regionView.HorizontalScrollBar.Value = coordinates.Left - padding;
				}
			}
		}

		/// <summary>
		/// Does nothing when layout edits are not allowed or the active field is a matched cell;
		/// otherwise an active region is required. The activation step reads ActiveRegion after
		/// deletion, which may by then have moved up the chain.
		/// </summary>
		public void DeleteActiveRegion()
		{
			if (!App.CanModifyDocumentLayout)
				return;
			IRegionBorder parent = _regionView.ActiveRegion;
			if (parent.Field.IsMatchedCell)
				return;
			Assertions.OperationValid(parent.CanBeDeleted);
			_regionView.HandlePresenter.HideHandles();
			var operations = new List<IUndoableOperation>();
			operations.Add(new DeactivateRegionOperation(_regionView, parent));
			deleteRegionAndDescendants(parent, operations);
			operations.Add(new ActivateRegionOperation(_regionView, _regionView.ActiveRegion));
			App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}

		/// <summary>
		/// Rebuilds a text field's text from the non-empty texts of its borders, in mapping order,
		/// joined by one separator character, with a false flag per character. Region texts "A", ""
		/// and "B" give A, separator, B, which is three characters and three flags. With no borders
		/// the text is set empty. The cast relies on text fields only ever getting
		/// TextRegionBorder.
		/// </summary>
		public void UpdateFieldTextFromRegions(DocumentTextField textField, ICollection<IUndoableOperation> operations)
		{
			Assertions.ArgumentNotNull(textField != null);
			// IsFieldTextSetting is true only while SetText runs here.
			IsFieldTextSetting = true;
			IUndoableOperation operation;
			IRegionBorder[] borders;
			if (!_regionView.FieldBorderMapping.TryGetValue(textField, out borders) || borders.Length == 0)
			{
				operation = textField.SetText(string.Empty, new bool[0], textField.IsVerified, false);
			}
			else
			{
				var texts = borders.Select(border => ((TextRegionBorder)border).RegionText).Where(text => !String.IsNullOrEmpty(text));
				// The same character that createTextsForRegions splits on.
				string partition = new string('\xE019', 1);
				string text = String.Join(partition, texts);
				operation = textField.SetText(text, Enumerable.Repeat(false, text.Length).ToArray(), textField.IsVerified, false);
			}

			IsFieldTextSetting = false;
			if (operation != null)
				operations.Add(operation);
		}

		public bool IsFieldTextSetting { get; private set; }

		/// <summary>
		/// Callers pass an 'as' cast, so non-text borders arrive as null and are skipped; so is a
		/// page with no cached words. Otherwise the region text is rebuilt from the words it covers
		/// at this zoom, and then the whole field text.
		/// </summary>
		public void ChangeFieldTextFromCache(TextRegionBorder textRegion, double zoom, ICollection<IUndoableOperation> operations)
		{
			if (textRegion == null || _regionView.CurrentPageBorder.CachedText.WordCount == 0)
				return;
			string text = _regionView.PageTextPresenter.MakeTextOfWordsInRegion(textRegion, zoom);
			operations.Add(textRegion.SetRegionText(text));
			_regionView.RegionBorderPresenter.UpdateFieldTextFromRegions(textRegion.TextField, operations);
		}

		private void createPageBorders(VerificationDocument document)
		{
			// Page borders are numbered 1, 2 and so on, in PageInformations order, from the
			// collection's current count.
			foreach (PageInformation pageInfo in document.PageInformations)
				_regionView.PageBorders.Add(pageInfo.Id, new PageBorder(pageInfo, _regionView.PageBorders.Count + 1));
		}

		/// <summary>
		/// Invisible fields and their subtrees are skipped. Instance groups, groups with
		/// MaxRegionsCount 0, and rows of fake tables are transparent: their descendants attach
		/// straight to the same parent borders. Sections take page borders as their parents.
		/// </summary>
		private void createBordersForFields(IEnumerable<DocumentField> fields, IEnumerable<IRegionBorder> parentBorders)
		{
			foreach (DocumentField field in fields)
			{
				if (!field.IsVisible)
					continue;
				DocumentTable table = field as DocumentTable;
				if (table != null)
					createBordersForTable(table, parentBorders);
				else if (field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.InstanceGroup)
					createBordersForFields(field.Descendants, parentBorders);
				else if (field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.Group && field.TemplateField.MaxRegionsCount == 0)
					createBordersForFields(field.Descendants, parentBorders);
				else if (field is DocumentTableRow && field.Parent.IsFakeTable)
					createBordersForFields(field.Descendants, parentBorders);
				else if (field is DocumentSection)
					createBordersForSection((DocumentSection)field);
				else
					createBordersForField(field, parentBorders);
			}
		}

		/// <summary>
		/// A section's entry is the page borders of its pages, so its descendants attach to pages.
		/// A section without pages is not mapped, and its subtree gets no borders.
		/// </summary>
		private void createBordersForSection(DocumentSection section)
		{
			IRegionBorder[] parentBorders;
			if (section.HasPages)
			{
				parentBorders = section.PageIds.Select(id => _regionView.PageBorders[id]).ToArray();
				_regionView.FieldBorderMapping.Add(section, parentBorders);
			}
			else
			{
				parentBorders = new IRegionBorder[0];
			}
			if (parentBorders.Count() > 0)
				createBordersForFields(section.Descendants, parentBorders);
		}

		/// <summary>
		/// Accepts matched regions, regions with an empty id (as AddFieldBorder makes) and new
		/// table regions; no other region gets a border.
		/// </summary>
		private bool isProperRegion(FieldRegion region)
		{
			return region.IsMatched || region.Id.Length == 0 || TableFieldRegion.IsNewTableRegion(region);
		}

		/// <summary>
		/// regionIndex counts skipped regions too, so each border keeps its region's position in
		/// table.Regions. A real table's descendants are not visited in this method.
		/// </summary>
		private void createBordersForTable(DocumentTable table, IEnumerable<IRegionBorder> parentBorders)
		{
			var tableBorders = new List<IRegionBorder>();
			int regionIndex = 0;
			foreach (FieldRegion region in table.Regions)
			{
				if (isProperRegion(region) && findParentBorder(parentBorders, region, table) != null)
					tableBorders.Add(new TableBorder(table, region, regionIndex, findParentBorder(parentBorders, region, table), _regionView));
				regionIndex++;
			}
			if (tableBorders.Count() > 0)
				_regionView.FieldBorderMapping.Add(table, tableBorders.ToArray());

			// Cells of a fake table attach to the table's parent borders, not to the table's own.
			if (table.IsFakeTable)
			{
				// This loop should not iterate twice, as a fake table can contain
				// either fake rows inside, or cells, if the table is not refined.
				foreach (DocumentField row in table.Descendants)
					createBordersForFields(row.Descendants, parentBorders);
			}
		}

		/// <summary>
		/// Cells in rows of a fake table get a border for every region that has a parent border,
		/// proper or not. A field is mapped, and its descendants built with its borders as parents,
		/// only if it got at least one border; otherwise its subtree is skipped.
		/// </summary>
		private void createBordersForField(DocumentField field, IEnumerable<IRegionBorder> parentBorders)
		{
			var borders = new List<IRegionBorder>();
			int regionIndex = 0;
			foreach (FieldRegion region in field.Regions)
			{
				if (isProperRegion(region) || field.IsCell && field.Parent.Parent.IsFakeTable)
				{
					if (findParentBorder(parentBorders, region, field) != null)
					{
						DocumentTextField textField = field as DocumentTextField;
						if (textField != null)
							borders.Add(new TextRegionBorder(textField, region, regionIndex, findParentBorder(parentBorders, region, field), _regionView));
						else
							borders.Add(new RegionBorder(field, region, regionIndex, findParentBorder(parentBorders, region, field), _regionView));
					}
				}
				regionIndex++;
			}
			if (borders.Count() > 0)
			{
				_regionView.FieldBorderMapping.Add(field, borders.ToArray());
				createBordersForFields(field.Descendants, borders);
			}
		}

		/// <summary>
		/// Descendants go first. Then each border of the field that is matched and on the current
		/// page leaves the canvas; every border is unlinked from its parent and cleared, and the
		/// entry is dropped. Unmapped fields still have their descendants visited.
		/// </summary>
		private void removeBordersForField(DocumentField field)
		{
			foreach (DocumentField child in field.Descendants)
				removeBordersForField(child);
			if (_regionView.FieldBorderMapping.ContainsKey(field))
			{
				foreach (IRegionBorder border in _regionView.FieldBorderMapping[field])
				{
					if (border.IsMatched && border.PageId == _regionView.CurrentPageBorder.PageId)
						border.RemoveFromCanvas(_regionView.PageCanvas);
					border.ParentBorder.ChildBorders.Remove(border);
					border.Clear();
				}
				_regionView.FieldBorderMapping.Remove(field);
			}
		}

		/// <summary>
		/// Adds the matched, current-page borders at zIndex and recurses with two more per level,
		/// the same layering as showChildRegions.
		/// </summary>
		private void addRegionsToCanvasForField(DocumentField field, int zIndex)
		{
			if (_regionView.FieldBorderMapping.ContainsKey(field))
			{
				foreach (IRegionBorder border in _regionView.FieldBorderMapping[field])
				{
					if (border.IsMatched && border.PageId == _regionView.CurrentPageBorder.PageId)
						border.AddToCanvas(_regionView.PageCanvas, zIndex);
				}
			}
			foreach (DocumentField child in field.Descendants)
				addRegionsToCanvasForField(child, zIndex + 2);
		}

		/// <summary>
		/// First fixes a negative page id from the field. A matched region takes the first
		/// same-page candidate that has no parent border or is matched and contains the region, and
		/// gets null if none qualifies. An unmatched region takes the last same-page candidate, or
		/// null if there is none.
		/// </summary>
		private static IRegionBorder findParentBorder(IEnumerable<IRegionBorder> parentBorders, FieldRegion region, DocumentField field)
		{
			if (region.PageId < 0)
				region.UpdatePageId(field);
			IRegionBorder unmatchedBorder = null;
			foreach (IRegionBorder parentBorder in parentBorders)
			{
				if (parentBorder.PageId == region.PageId)
				{
					if (region.IsMatched)
					{
						if (parentBorder.ParentBorder != null && (!parentBorder.IsMatched || !FieldRegionHelper.IsRegionInsideRegion(region, parentBorder)))
							continue;
						return parentBorder;
					}
					unmatchedBorder = parentBorder;
				}
			}
			return unmatchedBorder;
		}

		/// <summary>
		/// Splits the field text on the separator and assigns the pieces by position; surplus
		/// pieces or borders are ignored, so three pieces and two borders set only two.
		/// </summary>
		private void createTextsForRegions(DocumentTextField textField, TextRegionBorder[] borders)
		{
			if (string.IsNullOrEmpty(textField.Text) || borders.Length == 0)
				return;
			string[] regionTexts = textField.Text.Split('\xE019');
			for (int i = 0; i < Math.Min(regionTexts.Length, borders.Length); i++)
				borders[i].RegionText = regionTexts[i];
		}

		/// <summary>
		/// Unmatched borders are not drawn, but their children still are.
		/// </summary>
		private void showChildRegions(IRegionBorder parentBorder, int zIndex)
		{
			foreach (IRegionBorder childBorder in parentBorder.ChildBorders)
			{
				if (childBorder.IsMatched)
					childBorder.AddToCanvas(_regionView.PageCanvas, zIndex);
				showChildRegions(childBorder, zIndex + 2);
			}
		}

		/// <summary>
		/// The rectangle must lie inside the viewport shrunk by padding on each side. With offset
		/// 100, width 600 and padding 25, Left must be at least 125 and Right at most 675.
		/// </summary>
		private bool isRectangleVisible(Rect coordinates, int padding)
		{
			var scroll = _regionView.MainScroll;
			return scroll.HorizontalOffset + padding <= coordinates.Left &&
				coordinates.Right <= scroll.HorizontalOffset + scroll.ViewportWidth - padding &&
				scroll.VerticalOffset + padding <= coordinates.Top &&
				coordinates.Bottom <= scroll.VerticalOffset + scroll.ViewportHeight - padding;
		}

		#region Dragging the active region

		public bool IsDragging
		{
			get { return _isDragging; }
		}

		/// <summary>
		/// _shiftRectangle holds the range of zoomed mouse offsets that keep the border inside its
		/// ancestor rectangle, or the whole page when there is none, after Inflate(-1). Its corner
		/// is the ancestor's top-left minus the border's, and its size is the spare room, never
		/// negative. At zoom 1, with an ancestor at Left 10, Width 100 and a border at Left 30,
		/// Width 30, X is -20 and Width 70, so shifts run from -20 to 50.
		/// </summary>
		public void StartDragging(IRegionBorder regionBorder, MouseButtonEventArgs e)
		{
			if (!App.CanModifyDocumentLayout)
				return;
			Assertions.ArgumentNotNull(regionBorder != null);
			_isDragging = true;
			_startPoint = e.GetPosition(_regionView.PageCanvas);
			double zoom = _regionView.CurrentZoom;
			_initialBorderPoints = regionBorder.GetBorderPoints().ZoomPoints(zoom);
			Rect ancestorRect = regionBorder.FindAncestorRectangle();
			if (ancestorRect.IsEmpty)
			{
				ancestorRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
			}
			Rect outerRect = ancestorRect;
			ancestorRect = ancestorRect.Inflate(-1).Zoom(zoom);
			Rect commonRect = regionBorder.CommonRectangle.Zoom(zoom);
			_shiftRectangle = new Rect(
				ancestorRect.Left - commonRect.Left,
				ancestorRect.Top - commonRect.Top,
				Math.Max(0, ancestorRect.Width - commonRect.Width),
				Math.Max(0, ancestorRect.Height - commonRect.Height));
			// FinishDragging rounds shift divided by zoom, so these loops move the bounds inward
			// one zoomed unit at a time until each rounded bound keeps the border inside the outer
			// rectangle.
			while (regionBorder.CommonRectangle.Left + Math.Round(_shiftRectangle.Left / zoom) < outerRect.Left)
				_shiftRectangle.X += 1;
			while (regionBorder.CommonRectangle.Top + Math.Round(_shiftRectangle.Top / zoom) < outerRect.Top)
				_shiftRectangle.Y += 1;
			while (regionBorder.CommonRectangle.Right + Math.Round(_shiftRectangle.Right / zoom) > outerRect.Right)
				_shiftRectangle.Width -= 1;
			while (regionBorder.CommonRectangle.Bottom + Math.Round(_shiftRectangle.Bottom / zoom) > outerRect.Bottom)
				_shiftRectangle.Height -= 1;
			_regionView.ShowSelectionPolygon(_initialBorderPoints);
			_regionView.ActiveRegion = regionBorder;
			_childSelections.Clear();
			_childInitialPoints.Clear();
			showChildSelectionsForBorder(regionBorder, zoom);
		}

		/// <summary>
		/// Clamps the mouse offset into _shiftRectangle and moves the outline and the child
		/// previews by it; it is valid only during a drag.
		/// </summary>
		public void ChangeSelectionRectangle(MouseEventArgs e)
		{
			Point point = e.GetPosition(_regionView.PageCanvas);
			Point shift = new Point(point.X - _startPoint.X, point.Y - _startPoint.Y);
			shift = _shiftRectangle.FindNearestPoint(shift);
			var currentPoints = _initialBorderPoints.ShiftPoints(shift);
			_regionView.ShowSelectionPolygon(currentPoints);
			moveChildSelections(shift);
		}

		/// <summary>
		/// Drag state and previews are reset before any check, so every early return leaves no drag
		/// in progress. The clamped shift becomes page units by dividing by zoom and rounding: 30
		/// at zoom 1.5 gives 20.
		/// </summary>
		public void FinishDragging(MouseButtonEventArgs e)
		{
			_isDragging = false;
			_regionView.HideSelectionPolygon();
			hideChildSelections();
			Point point = e.GetPosition(_regionView.PageCanvas);
			Point shift = new Point(point.X - _startPoint.X, point.Y - _startPoint.Y);
			shift = _shiftRectangle.FindNearestPoint(shift);
			double zoom = _regionView.CurrentZoom;
			Point unzoomedShift = new Point(Math.Round(shift.X / zoom), Math.Round(shift.Y / zoom));
			_initialBorderPoints = null;
			_shiftRectangle = Rect.Empty;
			// A move below one unit, either on screen or after rounding, changes nothing.
			if (Math.Abs(shift.X) < 1 && Math.Abs(shift.Y) < 1 ||
				Math.Abs(unzoomedShift.X) < 1 && Math.Abs(unzoomedShift.Y) < 1)
				return;
			var rects = _regionView.ActiveRegion.Rectangles.Select(rectangle => rectangle.Shift(unzoomedShift));
			// The moved rectangles must fit in the nearest matched ancestor, or inside the page
			// when there is none; otherwise the move is dropped.
			IRegionBorder ancestor = FindMatchedAncestor(_regionView.ActiveRegion);
			if (ancestor != null)
			{
				foreach (var rect in rects)
				{
					if (!FieldRegionHelper.IsRectangleInsideRegion(rect, ancestor))
						return;
				}
			}
			else
			{
				foreach (var rect in rects)
				{
					if (rect.Left < 0 || rect.Top < 0 || rect.Right > _regionView.CurrentPageSize.Width || rect.Bottom > _regionView.CurrentPageSize.Height)
						return;
				}
			}
			// Rematching, refreshing text from cached words and shifting the matched descendants
			// by the same page offset form one undo group; the handles then follow the active
			// border.
			var operations = new List<IUndoableOperation>();
			_regionView.ActiveRegion.MatchRegion(rects, operations);
			_regionView.RegionBorderPresenter.ChangeFieldTextFromCache(_regionView.ActiveRegion as TextRegionBorder, zoom, operations);
			shiftChildren(_regionView.ActiveRegion, unzoomedShift, zoom, operations);
			App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		/// <summary>
		/// Each matched descendant gets a dashed black polygon at z-index 5000. Its zoomed points
		/// are stored at the same list index, which moveChildSelections relies on.
		/// </summary>
		private void showChildSelectionsForBorder(IRegionBorder parent, double zoom)
		{
			foreach (IRegionBorder child in parent.ChildBorders)
			{
				if (child.IsMatched)
				{
					Polygon region = new Polygon();
					region.Stroke = ColorTools.BlackBrush;
					region.StrokeThickness = 1;
					region.StrokeDashArray.Add(4);
					region.StrokeDashArray.Add(4);
					var childPoints = child.GetBorderPoints().ZoomPoints(zoom);
					RegionBorder.SetPolygonPoints(region, childPoints, false);
					Canvas.SetZIndex(region, 5000);
					_childSelections.Add(region);
					_childInitialPoints.Add(childPoints);
					_regionView.PageCanvas.Children.Add(region);
				}
				showChildSelectionsForBorder(child, zoom);
			}
		}

		private void setRectangleCoordinates(Rectangle rectangle, Rect coordinates)
		{
			Canvas.SetLeft(rectangle, coordinates.Left);
			Canvas.SetTop(rectangle, coordinates.Top);
			rectangle.Width = coordinates.Width;
			rectangle.Height = coordinates.Height;
		}

		private void moveChildSelections(Point shift)
		{
			for (int i = 0; i < _childSelections.Count; i++)
			{
				var childCurrentPoints = _childInitialPoints[i].ShiftPoints(shift);
				RegionBorder.SetPolygonPoints(_childSelections[i], childCurrentPoints, false);
			}
		}

		private void hideChildSelections()
		{
			foreach (Polygon region in _childSelections)
				_regionView.PageCanvas.Children.Remove(region);
			_childSelections.Clear();
			_childInitialPoints.Clear();
		}

		/// <summary>
		/// Unmatched children are not moved, but their matched descendants are.
		/// </summary>
		private void shiftChildren(IRegionBorder parentBorder, Point unzoomedShift, double zoom, ICollection<IUndoableOperation> operations)
		{
			foreach (IRegionBorder childBorder in parentBorder.ChildBorders)
			{
				if (childBorder.IsMatched)
				{
					var rects = childBorder.Rectangles.Select(rectangle => rectangle.Shift(unzoomedShift));
					childBorder.MatchRegion(rects, operations);
					_regionView.RegionBorderPresenter.ChangeFieldTextFromCache(childBorder as TextRegionBorder, zoom, operations);
				}
				shiftChildren(childBorder, unzoomedShift, zoom, operations);
			}
		}

		#endregion

		#region Commands

		/// <summary>
		/// Matched cells are left alone. Each border is deleted with its descendants, and the field
		/// text is not rebuilt per border.
		/// </summary>
		public void UnmatchFieldRegions(DocumentTextField textField, ICollection<IUndoableOperation> operations)
		{
			Assertions.ArgumentNotNull(textField != null);
			if (textField.IsMatchedCell)
				return;
			IRegionBorder[] borders;
			if (_regionView.FieldBorderMapping.TryGetValue(textField, out borders))
			{
				if (borders.Length == 0)
					return;
				foreach (IRegionBorder border in borders)
					deleteRegionAndDescendants(border, operations, false);
			}
		}

		#endregion

		#region Region deleting

		/// <summary>
		/// Unmatching first satisfies RemoveRegionBorder's requirement, and a text border's text is
		/// cleared. For non-cell mapped fields, a fresh empty border is added before the original
		/// is removed, so the field keeps a border. Cell borders are only unmatched.
		/// </summary>
		private void deleteRegionAndDescendants(IRegionBorder parent, ICollection<IUndoableOperation> operations, bool updateFieldText = true)
		{
			if (_regionView.ActiveRegion == parent)
			{
				IRegionBorder grandParent = parent;
				while (grandParent.ParentBorder != null)
					grandParent = grandParent.ParentBorder;
				_regionView.ActiveRegion = grandParent;
			}
			bool parentIsMatched = parent.IsMatched;
			if (parentIsMatched)
			{
				parent.UnmatchRegion(operations);
				// The recognition server matches the size of the field to the size of the region.
				// If we just unmatch the text field's region, it will not fit into that area.
				// Therefore its old text should be cleared.
				TextRegionBorder textBorder = parent as TextRegionBorder;
				if (textBorder != null)
				{
					operations.Add(textBorder.SetRegionText(String.Empty));
					if (updateFieldText)
						UpdateFieldTextFromRegions(textBorder.TextField, operations);
				}
			}
			if (!parent.Field.IsCell && _regionView.FieldBorderMapping.ContainsKey(parent.Field))
				operations.Add(new AddRegionOperation(_regionView.RegionBorderPresenter.AddFieldBorder(parent.Field), _regionView));
			// Copied because removing a child edits parent.ChildBorders during the loop.
			IRegionBorder[] childBorders = parent.ChildBorders.ToArray();
			foreach (IRegionBorder child in childBorders)
				deleteRegionAndDescendants(child, operations, updateFieldText);
			if (!parent.Field.IsCell && _regionView.FieldBorderMapping.ContainsKey(parent.Field))
			{
				operations.Add(new RemoveRegionBorderOperation(parent, _regionView));
				_regionView.RegionBorderPresenter.RemoveRegionBorder(parent);
			}
		}

		#endregion

		#region Fields

		private RegionView _regionView;
		private Point _startPoint = new Point(0, 0);
		private bool _isDragging = false;
		/// <summary>
		/// Allowed zoomed drag offsets; Empty outside a drag.
		/// </summary>
		private Rect _shiftRectangle = Rect.Empty;
		private IEnumerable<Point> _initialBorderPoints;
		/// <summary>
		/// Parallel to _childInitialPoints: index i of both lists belongs to the same descendant
		/// preview.
		/// </summary>
		private List<Polygon> _childSelections = new List<Polygon>();
		private List<IEnumerable<Point>> _childInitialPoints = new List<IEnumerable<Point>>();

		#endregion

		#region Static

		/// <summary>
		/// Starts at the border's parent. Returns the first matched ancestor whose field is null or
		/// not a fake table; reaching a page border or the top gives null.
		/// </summary>
		public static IRegionBorder FindMatchedAncestor(IRegionBorder border)
		{
			IRegionBorder ancestor = border;
			while (ancestor != null)
			{
				ancestor = ancestor.ParentBorder;
				if (ancestor is PageBorder)
					return null;
				if (ancestor != null && ancestor.IsMatched && (ancestor.Field == null || !ancestor.Field.IsFakeTable))
					return ancestor;
			}
			return null;
		}

		#endregion
	}
}
