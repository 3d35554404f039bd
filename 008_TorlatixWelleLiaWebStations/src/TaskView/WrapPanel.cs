/*
 * Lays out child elements in lines that wrap when the next child would cross the panel's edge.
 * ChildFlow picks the direction. Horizontal fills rows from left to right and wraps downward.
 * Vertical fills columns from top to bottom and wraps rightward. The measure pass sizes every
 * child and totals the line extents. The arrange pass repeats the same wrapping to place each
 * child. It also records each child's line and position as the attached ChildRow and ChildColumn
 * values. Every line after the first starts NonFirstLineIndent units in from the edge.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class WrapPanel : Panel
    {
        public static readonly DependencyProperty ChildFlowProperty = DependencyProperty.Register( "ChildFlow", typeof( Orientation ), typeof( WrapPanel ),
            new PropertyMetadata( Orientation.Horizontal ) );
        /// <summary>
        /// An offset added to the start of every wrapped line, but not to the first one. With 0,
        /// all lines start flush with the panel edge.
        /// </summary>
        public static readonly DependencyProperty NonFirstLineIndentProperty = DependencyProperty.Register( "NonFirstLineIndent", typeof( int ),
            typeof( WrapPanel ), new PropertyMetadata( 0 ) );

        /// <summary>
        /// These two attached values are outputs: arrangeHorizontally and arrangeVertically
        /// overwrite them for every child on each arrange pass. Other code can read a child's grid
        /// position from them, but values set by hand do not survive the next layout.
        /// </summary>
        public static readonly DependencyProperty ChildRowProperty = DependencyProperty.RegisterAttached( "ChildRow", typeof( int ), typeof( WrapPanel ),
            new PropertyMetadata( 0 ) );
        public static readonly DependencyProperty ChildColumnProperty = DependencyProperty.RegisterAttached( "ChildColumn", typeof( int ), typeof( WrapPanel ),
            new PropertyMetadata( 0 ) );

        public Orientation ChildFlow
        {
            get
            {
                return (Orientation) this.GetValue( ChildFlowProperty );
            }
            set
            {
                SetValue( ChildFlowProperty, value );
            }
        }

        public int NonFirstLineIndent
        {
            get
            {
                return (int) this.GetValue( NonFirstLineIndentProperty );
            }
            set
            {
                SetValue( NonFirstLineIndentProperty, value );
            }
        }

        public static int GetChildRow( UIElement element )
        {
            return (int) element.GetValue( ChildRowProperty );
        }

        public static void SetChildRow( UIElement element, int value )
        {
            element.SetValue( ChildRowProperty, value );
        }

        public static int GetChildColumn( UIElement element )
        {
            return (int) element.GetValue( ChildColumnProperty );
        }

        public static void SetChildColumn( UIElement element, int value )
        {
            element.SetValue( ChildColumnProperty, value );
        }

        protected override Size MeasureOverride( Size availablePanelSize )
        {
            if( this.ChildFlow == Orientation.Horizontal )
                return measureHorizontally( availablePanelSize );
            else
                return measureVertically( availablePanelSize );
        }

        protected override Size ArrangeOverride( Size panelSize )
        {
            if( this.ChildFlow == Orientation.Horizontal )
                return arrangeHorizontally( panelSize );
            else
                return arrangeVertically( panelSize );
        }

        /// <summary>
        /// Walks the children in order and keeps the running x on the current row and the tallest
        /// child in that row. When a row closes, its height is added to the total. The final row's
        /// height is added after the loop.
        /// </summary>
        private Size measureHorizontally( Size availablePanelSize )
        {
            double currentX = 0;
            double maxLineHeight = 0;
            double panelHeight = 0;

            foreach( UIElement panelChild in this.Children )
            {
                panelChild.Measure( availablePanelSize );
                currentX += panelChild.DesiredSize.Width;
                // The child is added first and then checked. If the row now crosses the edge, this
                // child starts a new row, and the completed row's height is banked.
                if( currentX > availablePanelSize.Width )
                {
                    panelHeight += maxLineHeight;
                    // The new row begins with the indent plus this child's width. The next
                    // overflow test therefore includes the indent.
                    currentX = panelChild.DesiredSize.Width + this.NonFirstLineIndent;
                    maxLineHeight = panelChild.DesiredSize.Height;
                }
                else
                {
                    maxLineHeight = Math.Max( panelChild.DesiredSize.Height, maxLineHeight );
                }
            }
            panelHeight += maxLineHeight;
            // The panel asks for the full available width. Only when that width is unbounded does
            // it report the running x of the last row instead.
            return new Size( double.IsInfinity( availablePanelSize.Width ) ? currentX : availablePanelSize.Width, panelHeight );
        }

        private Size measureVertically( Size availablePanelSize )
        {
            double currentY = 0;
            double maxLineWidth = 0;
            double panelWidth = 0;

            foreach( UIElement panelChild in this.Children )
            {
                panelChild.Measure( availablePanelSize );
                currentY += panelChild.DesiredSize.Height;
                if( currentY > availablePanelSize.Height )
                {
                    panelWidth += maxLineWidth;
                    currentY = panelChild.DesiredSize.Height + this.NonFirstLineIndent;
                    maxLineWidth = panelChild.DesiredSize.Width;
                }
                else
                {
                    maxLineWidth = Math.Max( panelChild.DesiredSize.Width, maxLineWidth );
                }
            }
            panelWidth += maxLineWidth;
            // Wrapping works the same way as in measureHorizontally, with the axes swapped. The
            // panel claims the whole available height and the summed column widths.
            return new Size( panelWidth, availablePanelSize.Height );
        }

        private Size arrangeHorizontally( Size panelSize )
        {
            double currentX = 0;
            double lineUpperBoundY = 0;
            double maxChildHeight = 0;
            int childRow = 0;
            // The column starts at -1 so that the first child not wrapped is numbered 0.
            int childColumn = -1;
            foreach( UIElement panelChild in this.Children )
            {
                Size childSize = panelChild.DesiredSize;
                double currentChildWidth = childSize.Width;
                double currentChildHeight = panelChild.DesiredSize.Height;
                // Example with a panel 100 wide, an indent of 10 and three children each 40 wide.
                // The first child goes at x 0, column 0. The second goes at x 40, column 1. For
                // the third, 80 + 40 = 120 > 100, so it moves to x 10 on row 1, column 0, and the
                // running x becomes 50.
                if( currentX + currentChildWidth > panelSize.Width )
                {
                    currentX = NonFirstLineIndent;
                    // The new row sits below the previous row's tallest child, so rows never
                    // overlap even when children have different heights.
                    lineUpperBoundY += maxChildHeight;
                    maxChildHeight = currentChildHeight;
                    childRow++;
                    childColumn = 0;
                }
                else
                {
                    maxChildHeight = Math.Max( currentChildHeight, maxChildHeight );
                    childColumn++;
                }
                // Each child is arranged at its own desired size, not stretched to the row height.
                panelChild.Arrange( new Rect( currentX, lineUpperBoundY, currentChildWidth, currentChildHeight ) );
                SetChildRow( panelChild, childRow );
                SetChildColumn( panelChild, childColumn );
                currentX += currentChildWidth;
            }
            // The full size offered is returned, so the panel occupies all of it whatever the
            // children use.
            return panelSize;
        }

        private Size arrangeVertically( Size panelSize )
        {
            double currentY = 0;
            double lineUpperBoundX = 0;
            double maxChildWidth = 0;
            // Here rows count positions down a column and columns count wrapped lines. Row starts
            // at -1 so the first child gets row 0.
            int childRow = -1;
            int childColumn = 0;
            foreach( UIElement panelChild in this.Children )
            {
                Size childSize = panelChild.DesiredSize;
                double currentChildWidth = childSize.Width;
                double currentChildHeight = panelChild.DesiredSize.Height;
                if( currentY + currentChildHeight > panelSize.Height )
                {
                    currentY = NonFirstLineIndent;
                    lineUpperBoundX += maxChildWidth;
                    maxChildWidth = currentChildWidth;
                    childColumn++;
                    childRow = 0;
                }
                else
                {
                    maxChildWidth = Math.Max( currentChildWidth, maxChildWidth );
                    childRow++;
                }
                panelChild.Arrange( new Rect( lineUpperBoundX, currentY, currentChildWidth, currentChildHeight ) );
                SetChildRow( panelChild, childRow );
                SetChildColumn( panelChild, childColumn );
                currentY += currentChildHeight;
            }
            return panelSize;
        }
    }
}
