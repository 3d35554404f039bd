/*
 * Builds one labelled text box per registration parameter of a batch inside a scrollable stack and
 * exposes the boxes through ParamBoxes for the properties dialog to read back. Label and box pairs
 * are sorted with a comparer that orders embedded numbers by value, then added to the panel in
 * that order. When a box gets focus, the scroller moves just enough to keep the box and the label
 * above it in view.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Text.RegularExpressions;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
    public partial class BatchPropertiesRegParamsPage : UserControl
    {
        public BatchPropertiesRegParamsPage(Batch batch)
        {
            InitializeComponent();
            
            ScrollViewer scrollViewer = new ScrollViewer()
            {
                VerticalScrollBarVisibility = ScrollBarVisibility.Auto,
                IsTabStop = false,
                Background = new SolidColorBrush(Colors.Transparent)
            };
            StackPanel paramsView = new StackPanel() { Orientation = Orientation.Vertical };
            scrollViewer.Content = paramsView;
            LayoutRoot.Children.Add(scrollViewer);
            
            List<RegParamBlock> regParams = new List<RegParamBlock>();
            
            foreach (KeyValuePair<string, string> kvp in batch.RegParams)
            {
                TextBlock title = new TextBlock()
                {
                    Margin = new Thickness(10, 5, 10, 0),
                    Text = kvp.Key + ":"
                };

                TextBox edit = new TextBox()
                {
                    Text = kvp.Value,
                    FontSize = 12,
                    Margin = new Thickness(10, 0, 10, 0),
                    Tag = kvp.Key
                };
                edit.GotFocus += regParamEdit_GotFocus;

                regParams.Add(new RegParamBlock(title, edit));
                // ParamBoxes is filled in the order RegParams enumerates, not in the sorted
                // display order, so callers match boxes to keys through Tag.
                ParamBoxes.Add(edit);
            }

            RegParamBlockComparer comparer = new RegParamBlockComparer();
            regParams.Sort(comparer);

            foreach (RegParamBlock block in regParams)
            {
                paramsView.Children.Add(block.Title);
                paramsView.Children.Add(block.Edit);
            }
        }

        private void regParamEdit_GotFocus(object sender, RoutedEventArgs e)
        {
            TextBox tb = (TextBox)sender;

            // NOTE : тут предполагается, что спереди панели параметра идет его описание
            ScrollViewer scroller = (ScrollViewer)((tb.Parent as StackPanel).Parent);

            // The height of the panel's first child is taken as the label height, and the
            // rectangle is stretched upward by it so the label above the box is brought into view
            // too.
            double nameHeight = ((tb.Parent as StackPanel).Children.First() as TextBlock).ActualHeight;

            Rect tbRect = new Rect(0, -nameHeight, tb.ActualWidth, tb.ActualHeight + nameHeight);

            GeneralTransform transform = tb.TransformToVisual(scroller);
            tbRect = transform.TransformBounds(tbRect);

            // Keeps a 5-pixel margin. If the rectangle's top is at -20 relative to the scroller,
            // the offset drops by 25 so the top lands at 5; a bottom past the lower edge scrolls
            // down until it sits 5 pixels above the scroller's bottom.
            if (tbRect.Top < 5)
                scroller.ScrollToVerticalOffset(scroller.VerticalOffset + tbRect.Top - 5);
            else if (tbRect.Bottom > LayoutRoot.ActualHeight - 5)
                scroller.ScrollToVerticalOffset(scroller.VerticalOffset + tbRect.Bottom - scroller.ActualHeight + 5);
        }
        
        public List<TextBox> ParamBoxes = new List<TextBox>();

        private class RegParamBlock
        {
            public RegParamBlock(TextBlock title, TextBox edit)
            {
                Title = title;
                Edit = edit;
            }

            public TextBlock Title { get; set; }
            public TextBox Edit { get; set; }
        }

        private class RegParamBlockComparer : IComparer<RegParamBlock>
        {
            /// <summary>
            /// Equal titles compare as 0 up front. Otherwise the trailing colon is dropped and each
            /// title is split into runs of digits and non-digits, with empty pieces removed. For
            /// "Page2:" and "Page10:" the parts are "Page","2" and "Page","10", so 2 &lt; 10 puts
            /// Page2 first.
            /// </summary>
            public int Compare(RegParamBlock x, RegParamBlock y)
            {
                if (x.Title.Text == y.Title.Text) return 0;

                var split1 = new List<string>(Regex.Split(x.Title.Text.Substring(0, x.Title.Text.Length - 1), "([0-9]+)").Where(z => !String.IsNullOrEmpty(z)));
                var split2 = new List<string>(Regex.Split(y.Title.Text.Substring(0, y.Title.Text.Length - 1), "([0-9]+)").Where(z => !String.IsNullOrEmpty(z)));

                for (int i = 0; i < split1.Count && i < split2.Count; i++)
                {
                    //.Equals() compares per character, this compares by whole number
                    if (split1[i] != split2[i])
                    {
                        if (isDigit(split1[i][0]) && isDigit(split2[i][0]))
                        {
                            int n1;
                            int n2;
                            // A digit run too long for int fails to parse and falls back to a
                            // string comparison.
                            if (int.TryParse(split1[i], out n1) && int.TryParse(split2[i], out n2))
                            {
                                return (n1.CompareTo(n2));
                            }
                        }
                        return (split1[i].CompareTo(split2[i]));
                    }
                   
                }

                // When one title's parts are a prefix of the other's, the one with fewer parts
                // sorts first.
                return (split1.Count.CompareTo(split2.Count));
            }

            private bool isDigit(char c)
            {
                return (c >= '0' && c <= '9');
            }

        }

    }
}
