/*
 * Lays children out left to right and starts a new row when the next child would reach the panel's
 * width, with each row as tall as its tallest child. Measure and arrange apply the same wrapping
 * rule to the children's desired sizes. The rows computed for the desired size are therefore the
 * rows placed, as long as the final width equals the available width.
 */
using System.Windows;
using System.Windows.Controls;
using System;

namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
{
    public class WrapPanel : Panel
    {
        /// <summary>
        /// Each child is measured with the whole available size, then rows are simulated; the
        /// desired width is the longest row and the height the sum of row heights. Example with
        /// width 100 and child widths 40, 40 and 30: 40 + 40 = 80 fits, 80 + 30 = 110 wraps, giving
        /// rows of 80 and 30 and a desired width of 80.
        /// </summary>
        protected override Size MeasureOverride(Size availableSize)
        {
            foreach ( UIElement element in Children )
                element.Measure( availableSize );

            double rowHeight = 0.0;
            double rowLength = 0.0;
            Size desiredSize = new Size( 0.0, 0.0 );

            for ( int i = 0; i < Children.Count; i++ )
            {
                // The test uses >=, so a child that would end exactly at the edge wraps; with
                // infinite width nothing wraps.
                if ( rowLength + Children[i].DesiredSize.Width >= availableSize.Width )
                {
                    desiredSize.Width = Math.Max( rowLength, desiredSize.Width );
                    desiredSize.Height += rowHeight;
                    rowLength = 0.0;
                    rowHeight = 0.0;
                }
                rowLength += Children[i].DesiredSize.Width;
                rowHeight = Math.Max( rowHeight, Children[i].DesiredSize.Height );
            }
            desiredSize.Width = Math.Max( rowLength, desiredSize.Width );
            desiredSize.Height += rowHeight;
            return desiredSize;
        }

        protected override Size ArrangeOverride(Size finalSize)
        {
            Point position = new Point( 0.0, 0.0 ); //начальная позиция для размещения
            double rowHeight = 0.0;
            
            for ( int i = 0; i < Children.Count; i++ )
            {
                // Same rule as in measuring, applied to finalSize; a child wider than the panel
                // still gets its full desired size, on a row of its own.
                if ( position.X + Children[i].DesiredSize.Width >= finalSize.Width )
                {
                    position.Y += rowHeight;
                    position.X = 0.0;
                    rowHeight = 0.0;
                }
                Children[i].Arrange( new Rect( position, Children[i].DesiredSize ) );
                position.X += Children[i].DesiredSize.Width;
                rowHeight = Math.Max( rowHeight, Children[i].DesiredSize.Height );
            }
            // Returns the size it was given rather than the space the rows take up.
            return finalSize;
        }
    }
}
