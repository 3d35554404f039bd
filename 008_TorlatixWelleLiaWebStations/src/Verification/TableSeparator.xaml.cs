/*
 * Draggable line marking one row or column boundary of a table region. The hit area is 4 pixels
 * across and centred on the boundary, while the visible line is 1 pixel thick, or 2 while the
 * pointer is over it or dragging. With the delete tool a click removes the separator. Otherwise a
 * drag moves it live through DocumentTable.MoveSeparator and refreshes the neighbouring cell lines
 * and column titles. On release the drag is recorded as one undoable group holding the move and
 * the matched-cell updates.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class TableSeparator : UserControl
	{
		/// <summary>
		/// Half the hit-area thickness; SetPos shifts the control back by this much so the boundary
		/// sits in its middle.
		/// </summary>
		private const int halfWidth = 2;
		private const int activeWidth = 2;
		private const int passiveWidth = 1;

		/// <summary>
		/// For a horizontal separator this indexes HorzSeparators; for a vertical one it indexes
		/// the column whose right edge it is.
		/// </summary>
		private int index = -1;
		private bool isHorizontal = false;
		private bool isDragging = false;

		private TableBorder _tableBorder;
		private RegionView _regionView;

		/// <summary>
		/// Separator position, in document units, at the moment the drag began; the undo operation
		/// records the difference from it.
		/// </summary>
		private int initPos = -1;
		private Point initDragPos = new Point();

		public TableSeparator(TableBorder tableBorder, RegionView regionView, int _index, bool _isHorizontal,
			double x, double y, int zIndex, double lenght)
		{
			_regionView = regionView;
			_tableBorder = tableBorder;
			index = _index;
			isHorizontal = _isHorizontal;
			InitializeComponent();
			Back.MouseEnter += new MouseEventHandler(mouseEnter);
			Back.MouseLeave += new MouseEventHandler(mouseLeave);
			Back.MouseLeftButtonDown += new MouseButtonEventHandler(mouseLeftButtonDown);
			Back.MouseMove +=new MouseEventHandler(mouseMove);
			Back.MouseLeftButtonUp += new MouseButtonEventHandler(mouseLeftButtonUp);
			SetValue(Canvas.ZIndexProperty, zIndex);
			Line.Background = App.GetXamlBrush("TableBorderColor");
			Back.Cursor = isHorizontal ? Cursors.SizeNS : Cursors.SizeWE;
			SetPos(x, y, lenght);
		}

		/// <summary>
		/// Coordinates are the boundary position in control space; for example, a horizontal
		/// separator at y 100 gets Top 98 and Height 4, with Width set to the given length.
		/// </summary>
		public void SetPos(double x, double y, double lenght)
		{
            if (isHorizontal)
            {
                y -= halfWidth;
            }
            else
            {
                x -= halfWidth;
            }

			SetValue(Canvas.LeftProperty, x);
			SetValue(Canvas.TopProperty, y);
			Width = isHorizontal ? lenght : halfWidth * 2;
			Height = isHorizontal ? halfWidth * 2 : lenght;
			Line.Width = isHorizontal ? lenght : passiveWidth;
			Line.Height = isHorizontal ? passiveWidth : lenght;
		}

		private void setActivity(bool active)
		{
			if (isHorizontal)
			{
				Line.Height = active ? activeWidth : passiveWidth;
			}
			else
			{
				Line.Width = active ? activeWidth : passiveWidth;
			}
		}

		private void mouseEnter(object sender, MouseEventArgs e)
		{
			// With the delete tool the line turns to the unmatching-area colour and an eraser
			// cursor is shown as a hint that a click removes it.
			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				Line.Background = App.GetXamlBrush("TableUnmatchingAreaColor");
				Back.Cursor = Cursors.Eraser;
			}
			setActivity(true);
		}

		private void mouseLeave(object sender, MouseEventArgs e)
		{
			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				Line.Background = App.GetXamlBrush("TableBorderColor");
				Back.Cursor = isHorizontal ? Cursors.SizeNS : Cursors.SizeWE;
			}

			// While dragging, mouse capture keeps events coming after the pointer leaves, so the
			// line stays thick until release.
			if (!isDragging)
			{
				setActivity(false);
			}
		}

		private void mouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
            if (isDragging)
            {
                return;
            }

			// Marked handled so the press does not also reach the controls underneath.
			e.Handled = true;

			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				DocumentTable tableField = (DocumentTable)_tableBorder.Field;
				if (isHorizontal)
				{
					// The removal goes through the table field, and then the border redraws all
					// its controls from the updated field.
					tableField.RemoveHorizontalSeparator(_tableBorder, index);
				}
				else
				{
					tableField.RemoveVerticalSeparator(_tableBorder, index);
				}
				_tableBorder.UpdateControlCoordinatesFromDocumentField();
			}
			else
			{
				// Capturing the mouse keeps move and release events arriving here even when the
				// pointer leaves the thin hit area.
				Back.CaptureMouse();
				isDragging = true;
				initDragPos = e.GetPosition(this);
				initPos = getCurSeparatorPos();
				setActivity(true);
			}
		}

		private void mouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			if (isDragging)
			{
				DocumentTable tableField = (DocumentTable)_tableBorder.Field;
				List<IUndoableOperation> operations = new List<IUndoableOperation>();
				// The offset is the separator's final position minus initPos, both read from the
				// table region in document units.
				operations.Add(new MoveTableSeparatorOperation(tableField, isHorizontal, index,
					getCurSeparatorPos() - initPos, false, _tableBorder));
				if (isHorizontal)
				{
					// Only the moved row or column index is passed, with -1 for the other axis.
					tableField.UpdateMatchedCellValues(_tableBorder, false, operations, index, -1);
				}
				else
				{
					tableField.UpdateMatchedCellValues(_tableBorder, false, operations, -1, index);
				}

				// The move and the cell updates go in as one group, so one undo reverts both
				// together.
				App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
				isDragging = false;
				Back.ReleaseMouseCapture();
				new Rect(0, 0, Back.ActualWidth, Back.ActualHeight);
				setActivity(false);
			}
		}

		private void mouseMove(object sender, MouseEventArgs e)
		{
			if (isDragging)
			{
				double zoom = _regionView.CurrentZoom;
				Point curPos = e.GetPosition(this);
				DocumentTable tableField = (DocumentTable)_tableBorder.Field;
				// The pointer offset is divided by the zoom and rounded, so at zoom 2 a 10-pixel
				// drag asks for a move of 5 units; the returned position places the control, for
				// example 105 gives 2*105-2 = 208.
				int newPos = tableField.MoveSeparator(_tableBorder, isHorizontal, index,
					Math.Round((isHorizontal ? curPos.Y - initDragPos.Y : curPos.X - initDragPos.X) / zoom));
				
				// update control position
				SetValue(isHorizontal ? Canvas.TopProperty : Canvas.LeftProperty, Math.Round(zoom * newPos) - halfWidth);

				// update cell line
				_tableBorder.UpdateCellLine(isHorizontal, index);
				// The lines on both sides of the boundary, index and index + 1, are redrawn
				// because the move changes both.
				_tableBorder.UpdateCellLine(isHorizontal, index + 1);

				// update column title
				if (!isHorizontal)
				{
					// Vertical moves resize two columns, so the titles of both are updated.
					_tableBorder.UpdateColumnTitle(index);
					_tableBorder.UpdateColumnTitle(index + 1);
				}
			}
			else
			{
				// Without a drag, any movement over the control keeps the line thick, in case
				// MouseEnter was missed.
				setActivity(true);
			}
			// Runs on every move, dragging or not, so the resize handles follow the active border.
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		private int getCurSeparatorPos()
		{
			TableFieldRegion region = _tableBorder.TableRegion;
			// Positions come back truncated to int, so fractional positions lose their fraction
			// before the offset is computed.
			return isHorizontal ? (int)region.HorzSeparators[index] : (int)region.Columns[index].RightPos;
		}
	}
}
