/*
 * Places a checkmark field in one cell of a table grid by wrapping the base control's focus border
 * in its own Grid and pairing it with a white cell Border at the same row and column.
 * ParentGrid.Children keeps a set order: template column elements first, then cell borders by row
 * then column, then the containers in the same order. AddControlToParentGrid derives both
 * insertion indexes from that order, RemoveControlFromParentGrid takes both elements out, and
 * IsControlOnParentGrid looks at the border only.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class TableCheckmarkControl : CheckmarkControl
    {
		private Border headerBorder;
		private Grid container;
		
		private int _rowIndex;
		private int _cellIndex;

        public TableCheckmarkControl(DocumentField field, int cellIndex, FieldControl parent, int rowIndex)
            : base(field, parent, false, false, null)
		{
			_rowIndex = rowIndex;
			_cellIndex = cellIndex;
		}

        public override void UpdateFieldTextSize()
        {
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
				container.Children.Add(_focusBorder);
				_focusBorder.HorizontalAlignment = HorizontalAlignment.Center;
				_focusBorder.VerticalAlignment = VerticalAlignment.Top;
			}
			
			int templateColumnCount = Field.Parent.Parent.TemplateField.InstanceTemplateField.Children.Count();
			// Every child after the template column elements is taken as half of a
			// border/container pair. With 3 template elements and 11 children, (11 - 3) / 2 = 4
			// borders sit at indexes 3 to 6.
			int cellHeaderCount = (ParentGrid.Children.Count - templateColumnCount)/2;
			int cellHeaderCountBeforeThisColumn = 0;
			int cellHeaderCountBeforeThisRow = 0;
			
			if (cellHeaderCount > 0)
			{
				// The borders are in row order, so the scan counts those in earlier rows and those
				// in this row with a smaller column, and stops at the first later row.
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
			// Container slot is template count plus all borders plus the cells ahead of this one;
			// Math.Min keeps Insert in range. With two cells ahead, the container goes to 9, then
			// the border at 3 + 2 = 5 pushes it to 10.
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
		/// Setting RowIndex or ColumnIndex does not move elements already placed; the new value is
		/// used on the next AddControlToParentGrid.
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
