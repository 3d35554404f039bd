/*
 * A picture cell placed inside a table grid. AddControlToParentGrid creates, once, a white header
 * border and a Grid container that wraps ImageBorder, and inserts both into ParentGrid at
 * positions worked out from the cells already there. All header borders sit after the preceding
 * field items and all containers follow them, each group ordered by row and then column. Removal
 * takes both elements out, and the check for presence looks only at the border.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// TablePictureControl
    /// </summary>
    public class TablePictureControl : PictureControl
    {
        /// <summary>
        /// Created on first add and reused, so a later remove and re-add places the same elements.
        /// </summary>
        private Border headerBorder;
        private Grid container;
        private int _rowIndex;
        private int _cellIndex;

        /// <summary>
        /// Constructor
        /// </summary>
        public TablePictureControl(DocumentField field, FieldControl parent, int cellIndex,
            VerificationDocument document, int rowIndex) : base(field, parent, document, false)
        {
            _rowIndex = rowIndex;
            _cellIndex = cellIndex;
        }

        /// <summary>
        /// Intentionally empty override, so the base class's text sizing does nothing for table
        /// picture cells.
        /// </summary>
        public override void UpdateFieldTextSize()
        {
            
        }

        /// <summary>
        /// Adds cell control in a table
        /// </summary>
        public override void AddControlToParentGrid()
        {
            if (headerBorder == null)
            {
                headerBorder = new Border();
                headerBorder.Style = App.GetXamlStyle("TableCellBorderStyle");
                headerBorder.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            }

            if (container == null)
            {
                container = new Grid();
                container.Children.Add(this.ImageBorder);
            }

            //Adjusting position of inserted table cell border and its content
            //to the current select order of fields

            //Offset in previous fields
            int prevItemsCount = ((TemplateInstanceGroup)Field.Parent.Parent.TemplateField).InstanceTemplateField.Children.Count();
            //Offset due to compatibility with images placed before table
            int imagesCount = (ParentGrid.Children.Count - prevItemsCount) / 2;
            
            // Each picture cell adds two children, a border and a container, so halving the
            // children after the preceding items gives the cell count; the scan walks the border
            // group, counting cells in earlier rows and earlier columns of the same row. Example:
            // 3 preceding items, cells at (0,0) and (1,0), new cell at (0,1), giving columnOffset
            // 1. The container is inserted at 6 and the border at 4, and the border insert shifts
            // the container to 7, giving borders b00, new, b10, then containers c00, new, c10.
            int rowOffset = 0;
            int columnOffset = 0;

            //There are already images in a table
            if (imagesCount > 0)
            {
                
                for (int index = prevItemsCount; index < prevItemsCount + imagesCount; index++)
                {
                    int row = Grid.GetRow(ParentGrid.Children[index]);
                    if (row < _rowIndex)
                    {
                        rowOffset++;
                        continue;
                    }
                    // The scan stops at the first later row, which relies on the border group
                    // already being in row order.
                    if (row > _rowIndex) break;

                    if (Grid.GetColumn(ParentGrid.Children[index]) < _cellIndex)
                        columnOffset++;
                }
            }

            Grid.SetRow(container, _rowIndex);
            Grid.SetColumn(container, _cellIndex);
            // Math.Min keeps the insert index within the current child count.
            int containerPos = Math.Min(ParentGrid.Children.Count, imagesCount + columnOffset + rowOffset + prevItemsCount);
            ParentGrid.Children.Insert(containerPos, container);

            Grid.SetRow(headerBorder, _rowIndex);
            Grid.SetColumn(headerBorder, _cellIndex);
            int borderPos = Math.Min(ParentGrid.Children.Count, columnOffset + rowOffset + prevItemsCount);
            ParentGrid.Children.Insert(borderPos, headerBorder);

            ShowPicture();
        }

        public override bool IsControlOnParentGrid()
        {
            // Only the border is checked, since add and remove handle the border and the container
            // together.
            return headerBorder != null && ParentGrid.Children.Contains(headerBorder);
        }

        public override void RemoveControlFromParentGrid()
        {
            if (headerBorder != null && ParentGrid.Children.Contains(headerBorder))
            {
                ParentGrid.Children.Remove(headerBorder);
            }
            if (container != null && ParentGrid.Children.Contains(container))
            {
                ParentGrid.Children.Remove(container);
            }
        }

        public int RowIndex
        {
            get { return _rowIndex; }
            // A change takes effect only on the next AddControlToParentGrid.
            set { _rowIndex = value; }
        }

        public int ColumnIndex
        {
            get { return _cellIndex; }
            set { _cellIndex = value; }
        }
    }
}
