/*
 * A draggable line for one row or column boundary of a table region. With the DeleteSeparator tool
 * a click removes the separator. Otherwise a drag moves it through DocumentTable.MoveSeparator in
 * document units, redrawing neighbouring cells as it goes. On release, the total shift and the
 * matching cell value updates are recorded together as one undoable group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Shapes;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class TableSeparator : UserControl
	{
		/// <summary>
		/// Offset from the control edge to the line; the hit area is 2 * (halfWidth + 1) = 6 pixels
		/// thick.
		/// </summary>
		private const int halfWidth = 2;
		private const int activeWidth = 2;
		private const int passiveWidth = 1;
		private bool isHorizontal;
		/// <summary>
		/// Row separator index for horizontal lines, column index for vertical ones; -1 until set
		/// by the constructor.
		/// </summary>
		private int index = -1;
		/// <summary>
		/// Separator position in document units when the drag began, used on release to work out
		/// the total shift.
		/// </summary>
		private int initPos = -1;
		private bool isDragging = false;
		private Point initDragPos = new Point();
		private TableBorder _tableBorder;
		private RegionView _regionView;
		public TableSeparator(TableBorder tableBorder, RegionView regionView, int index_, bool isHorizontal_, double x, double y, int zIndex, double lenght)
		{
			_regionView = regionView;
			_tableBorder = tableBorder;
			index = index_;
			isHorizontal = isHorizontal_;
			InitializeComponent();
			Back.MouseEnter += new MouseEventHandler(mouseEnter);
			Back.MouseLeave += new MouseEventHandler(mouseLeave);
			Back.MouseLeftButtonDown += new MouseButtonEventHandler(mouseLeftButtonDown);
			Back.MouseMove += new MouseEventHandler(mouseMove);
			Back.MouseLeftButtonUp += new MouseButtonEventHandler(mouseLeftButtonUp);
			SetValue(Canvas.ZIndexProperty, zIndex);
			Line.Background = App.GetXamlBrush("TableBorderColor");
			Back.Cursor = isHorizontal ? Cursors.SizeNS : Cursors.SizeWE;
			SetPos(x, y, lenght);
		}
		public void SetPos(double x, double y, double lenght)
		{
			if (isHorizontal)
				y -= halfWidth;
			else
				x -= halfWidth;
			SetValue(Canvas.LeftProperty, x);
			SetValue(Canvas.TopProperty, y);
			Width = isHorizontal ? lenght : 2 * (halfWidth + 1);
			Height = !isHorizontal ? lenght : 2 * (halfWidth + 1);
			Line.Width = isHorizontal ? lenght : 1;
			Line.Height = !isHorizontal ? lenght : 1;
		}
		/// <summary>
		/// Thickens the line to 2 pixels while hovered or dragged and thins it back to 1; only the
		/// dimension across the line changes.
		/// </summary>
		private void setActivity(bool active)
		{
			if (isHorizontal)
				Line.Height = active ? activeWidth : passiveWidth;
			else
				Line.Width = active ? activeWidth : passiveWidth;
		}
		private void mouseEnter(object sender, MouseEventArgs e)
		{
			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				Line.Background = App.GetXamlBrush("TableUnmatchingAreaColor");
				Back.Cursor = Cursors.Eraser;
			}
			setActivity(true);
		}
		/// <summary>
		/// While a drag is in progress the line stays thick even if the pointer leaves it.
		/// </summary>
		private void mouseLeave(object sender, MouseEventArgs e)
		{
			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				Line.Background = App.GetXamlBrush("TableBorderColor");
				Back.Cursor = isHorizontal ? Cursors.SizeNS : Cursors.SizeWE;
			}
			if (!isDragging)
				setActivity(false);
		}
		/// <summary>
		/// The DeleteSeparator tool removes the separator and refreshes the border at once, with no
		/// drag. Otherwise capture starts, and the start point and start position are kept for
		/// mouseMove and mouseLeftButtonUp.
		/// </summary>
		private void mouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			if (isDragging)
				return;
			e.Handled = true;
			if (App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
			{
				DocumentTable table = (DocumentTable)_tableBorder.Field;
				if (isHorizontal)
					table.RemoveHorizontalSeparator(_tableBorder, index);
				else
					table.RemoveVerticalSeparator(_tableBorder, index);
				_tableBorder.UpdateControlCoordinatesFromDocumentField();
				return;
			}
			Back.CaptureMouse();
			isDragging = true;
			initDragPos = e.GetPosition(this);
			initPos = getCurSeparatorPos();
			setActivity(true);
		}
		/// <summary>
		/// The shift recorded is the current position minus initPos in document units. The cell
		/// update gets the row index for horizontal lines and the column index for vertical ones,
		/// with -1 for the other.
		/// </summary>
		private void mouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			if (isDragging)
			{
				DocumentTable table = (DocumentTable)_tableBorder.Field;
				List<IUndoableOperation> list = new List<IUndoableOperation>();
				list.Add(new MoveTableSeparatorOperation(table, isHorizontal, index, getCurSeparatorPos() - initPos, false, _tableBorder));

				if (isHorizontal)
					table.UpdateMatchedCellValues(_tableBorder, false, list, index, -1);
				else
					table.UpdateMatchedCellValues(_tableBorder, false, list, -1, index);
				App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(list.ToArray()));
				isDragging = false;
				Back.ReleaseMouseCapture();
				setActivity(false);
			}
		}
		/// <summary>
		/// Hovering without a drag only thickens the line.
		/// </summary>
		private void mouseMove(object sender, MouseEventArgs e)
		{
			if (!isDragging)
			{
				setActivity(true);
				return;
			}
			double scale = _regionView.CurrentZoom;
			Point curPos = e.GetPosition(this);
			DocumentTable table = (DocumentTable)_tableBorder.Field;
			// The mouse offset is converted to document units by dividing by zoom. For example, at
			// zoom 2 a 14-pixel move asks for a shift of 7. The returned position is scaled back
			// to place the control.
			int res = table.MoveSeparator(_tableBorder, isHorizontal, index, Math.Round(((isHorizontal ? curPos.Y - initDragPos.Y : curPos.X - initDragPos.X) / scale)));
			SetValue(isHorizontal ? Canvas.TopProperty : Canvas.LeftProperty, Math.Round(scale * res) - halfWidth);
			// Both neighbours of the separator change size, so cell lines at index and index + 1
			// are redrawn, and column titles too for vertical lines.
			_tableBorder.UpdateCellLine(isHorizontal, index);
			_tableBorder.UpdateCellLine(isHorizontal, index + 1);
			if (!isHorizontal)
			{
				_tableBorder.UpdateColumnTitle(index);
				_tableBorder.UpdateColumnTitle(index + 1);
			}
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}
		/// <summary>
		/// A vertical separator is the right edge of column index; a horizontal one is read
		/// straight from HorzSeparators.
		/// </summary>
		private int getCurSeparatorPos()
		{
			TableFieldRegion tableRegion = _tableBorder.TableRegion;
			if (!isHorizontal)
				return tableRegion.Columns[index].RightPos;
			else
				return (tableRegion.HorzSeparators[index]);
		}
	}
}
