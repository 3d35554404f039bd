/*
 * Builds a WPF Grid from an XML layout element. Auto-sized columns and rows are declared from the
 * element's counts, then each GridPanelRow child and each GridPanelCell inside it is walked in
 * document order. Each cell's first child element is turned into a control by
 * createChildControlForLayoutItem and placed at the current row and column indexes.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
        public partial class FieldView : UserControl
        {
            private FrameworkElement createGridControlForLayoutItem(XElement item, DocumentField parentField)
            {
                var panel = new Grid();
                panel.Style = App.GetXamlStyle("ChildGridZeroMarginStyle");                    
                var columnsCount = item.SafeKeyIntValue("columnsCount");
                var rowsCount = item.SafeKeyIntValue("rowsCount");
                int i = -1;
                // Every column and row starts as Auto, so it sizes to its content; the RowHeight
                // and ColumnWidth attributes can only raise the minimum.
                for (i = 0; i < columnsCount; i++)
                {
                    var visual = new ColumnDefinition();
                    visual.Width = GridLength.Auto;
                    panel.ColumnDefinitions.Add(visual);
                }
                for (i = 0; i < rowsCount; i++)
                {
                    var visual = new RowDefinition();
                    visual.Height = GridLength.Auto;
                    panel.RowDefinitions.Add(visual);
                }
                // From here on i counts GridPanelRow elements only, so other child elements do not
                // shift the row index.
                i = 0;
                foreach (var row in item.SafeChildren())
                {
                    if (row.Name.LocalName == "GridPanelRow")
                    {
                        int rowspan = row.SafeKeyIntValue("rowspan");
                        int rowheight = row.SafeKeyIntValue("RowHeight");
                        if (rowheight > 0)
                            panel.RowDefinitions[i].MinHeight = modifyLayoutDimension(rowheight, true);
                        // j restarts for each row and advances only on GridPanelCell elements,
                        // including empty cells, so an empty cell still takes up its column
                        // position.
                        int j = 0;
                        foreach (var column in row.SafeChildren())
                        {
                            if (column.Name.LocalName == "GridPanelCell")
                            {
                                int columnwidth = column.SafeKeyIntValue("ColumnWidth");
                                if (columnwidth > 0)
                                    panel.ColumnDefinitions[j].MinWidth = modifyLayoutDimension(columnwidth, false);
                                if (column.HasElements)
                                {
                                    var visual = createChildControlForLayoutItem(column.SafeChildren().First(), parentField);
                                    if (visual != null)
                                    {
                                        int colspan = column.SafeKeyIntValue("colspan");
                                        visual.SetValue(Grid.RowProperty, i);
                                        visual.SetValue(Grid.ColumnProperty, j);
                                        if (rowspan > 0)
                                            visual.SetValue(Grid.RowSpanProperty, rowspan + 1);
                                        if (colspan > 0)
                                            visual.SetValue(Grid.ColumnSpanProperty, colspan + 1);
                                        panel.Children.Add(visual);
                                    }
                                }
                                j++;
                            }
                        }
                        i++;
                    }
                }
                // A grid in which no cell produced a control yields null rather than an empty
                // panel.
                if (panel.Children.Count > 0)
                    return panel;
                else
                    return null;
            }
        }
    }
