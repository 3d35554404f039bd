/*
 * Places a checkmark group, shown through a combo box, in one cell of a table grid. The base focus
 * border is wrapped in a private Grid and paired with a white cell Border, both set to this
 * control's row and column. ParentGrid.Children is kept as template column elements, then cell
 * borders by row and column, then containers in the same order, and AddControlToParentGrid
 * computes both insertion points from that layout. RemoveControlFromParentGrid removes both;
 * IsControlOnParentGrid checks the border.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class TableCheckmarkGroupControl : CheckmarkGroupControl
    {
		private Border headerBorder;
		private Grid container;
		
		private int _rowIndex;
		private int _cellIndex;

        public TableCheckmarkGroupControl(DocumentField field, int cellIndex, FieldControl parent, int rowIndex)
            : base(field, parent, false, false, -1, false, null)
		{
			_rowIndex = rowIndex;
			_cellIndex = cellIndex;
		}

        public override void UpdateFieldTextSize()
        {
            // The combo box font follows the owning table; the cast needs Parent to be a
            // TableControl.
            SetControlFontSize(ValueComboBox, ((TableControl) Parent).FontDescription);
        }
		
		public override void AddControlToParentGrid()
		{
			if (headerBorder == null) 
			{
				headerBorder = new Border();
				headerBorder.Style = App.GetXamlStyle("TableCellBorderStyle");
				headerBorder.Background = new SolidColorBrush(Colors.White);
			}
			if (container == null)
			{
				container = new Grid();
				container.Children.Add(FocusBorder);
			}
			
			int templateColumnCount = Field.Parent.Parent.TemplateField.InstanceTemplateField.Children.Count();
			// Children past the template elements are counted as border/container pairs. For 2
			// template elements and 8 children, (8 - 2) / 2 = 3 borders occupy indexes 2 to 4.
			int cellHeaderCount = (ParentGrid.Children.Count - templateColumnCount)/2;
			int cellHeaderCountBeforeThisColumn = 0;
			int cellHeaderCountBeforeThisRow = 0;
			
			if (cellHeaderCount > 0)
			{
				// Counts borders in rows above this one and, within this row, in lower columns;
				// the first border of a later row ends the scan.
				for (int i = templateColumnCount; i < templateColumnCount + cellHeaderCount; i++)
				{
					int childRow = Grid.GetRow(ParentGrid.Children[i]);
					if (childRow < _rowIndex)
					{
						cellHeaderCountBeforeThisRow++;
						continue;
					}
					if (childRow > _rowIndex)
      						break;
					if (Grid.GetColumn(ParentGrid.Children[i]) < _cellIndex)
						cellHeaderCountBeforeThisColumn++;
				}
			}
            			
			Grid.SetRow(container, _rowIndex);
            Grid.SetColumn(container, _cellIndex);
			// The container goes after all borders and after the containers of cells ahead of it,
			// and Math.Min stops Insert going past the end. Because the border is inserted
			// afterwards at a lower index, the container moves one place right.
			int indexContainer = Math.Min(ParentGrid.Children.Count, cellHeaderCount + cellHeaderCountBeforeThisColumn + cellHeaderCountBeforeThisRow + templateColumnCount);
			ParentGrid.Children.Insert(indexContainer, container);
			
			Grid.SetRow(headerBorder, _rowIndex);
			Grid.SetColumn(headerBorder, _cellIndex);
			int indexBorder = Math.Min(ParentGrid.Children.Count, cellHeaderCountBeforeThisColumn + cellHeaderCountBeforeThisRow + templateColumnCount);
			ParentGrid.Children.Insert(indexBorder, headerBorder);
		}
		
		public override bool IsControlOnParentGrid()
		{
			return headerBorder != null && ParentGrid.Children.Contains(headerBorder);
		}
		
		public override void RemoveControlFromParentGrid()
		{
			if (headerBorder != null && ParentGrid.Children.Contains(headerBorder))
				ParentGrid.Children.Remove(headerBorder);
			if (container != null && ParentGrid.Children.Contains(container))
				ParentGrid.Children.Remove(container);
		}
		
		/// <summary>
		/// Only the stored index changes here; elements on the grid keep their Grid.Row and
		/// Grid.Column until they are added again.
		/// </summary>
		public int RowIndex
      		{
      			get { return _rowIndex; }
      			set { _rowIndex = value;}
      		}
      		
      		public int ColumnIndex
      		{
      			get { return _cellIndex; }
      			set { _cellIndex = value;}
      		}
	}
}
