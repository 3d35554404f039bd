/*
 * Shows a drop-down list of suggestions under an anchor element and reports which one the user
 * picked. Show rebuilds the items on every call: suggestions that start with the field text
 * (ignoring case) come first in bold, then the rest, each group keeping its original order, and
 * each item's Tag holds its position in the original sequence. The popup is placed below the
 * anchor, then adjusted after layout so it stays inside the root grid. A mouse click on an item,
 * or Enter on the focused item, hides the popup and raises SuggestClicked with the text and
 * original index; any other key just hides it.
 */
using System;
using System.Windows;
using Torlatix.WelleLia.WebStations.TaskView;
using System.Collections.Generic;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using System.Windows.Media.Effects;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class SuggestClickedEventArgs : EventArgs
    {
        private string _suggestText;
        /// <summary>
        /// Position in the original suggestion sequence, not the row in the list box.
        /// </summary>
        private int _suggestIndex;

        public SuggestClickedEventArgs(string suggestText, int suggestIndex)
        {
            Assertions.ArgumentNotNull(suggestText != null);
            _suggestText = suggestText;
            Assertions.ArgumentValid(suggestIndex >= 0);
            _suggestIndex = suggestIndex;
        }

        public string SuggestText
        {
            get { return _suggestText; }
        }

        public int SuggestIndex
        {
            get { return _suggestIndex; }
        }
    }

    public class SuggestPopup
    {
        private Popup _popup = new Popup();
        private ListBox _listBox = new ListBox();
        /// <summary>
        /// Enumerated three times per Show, so the Tag indexes match only if each pass yields the
        /// same sequence.
        /// </summary>
        private IEnumerable<string> _suggests;

        public SuggestPopup(IEnumerable<string> suggests)
        {
            _popup.Style = App.GetXamlStyle("SuggestPopupStyle");
            DropShadowEffect effect = new DropShadowEffect();
            effect.ShadowDepth = 3;
            effect.Color = Color.FromArgb(255, 126, 141, 155);
            _listBox.Effect = effect;
            _popup.Child = _listBox;
            _listBox.Style = App.GetXamlStyle("SuggestPopupListBoxStyle");
            _listBox.KeyDown += new KeyEventHandler(keyPressed);
            _listBox.SizeChanged += new SizeChangedEventHandler(listBoxSizeChanged);
            _suggests = suggests;
        }

        public event EventHandler<SuggestClickedEventArgs> SuggestClicked;

        public void Show(FrameworkElement anchor, string fieldText)
        {
            _listBox.Items.Clear();
            List<int> suggestsStartsWith = new List<int>();
            int suggestIndex = 0;
            // With empty field text nothing counts as a prefix match, so every suggestion is
            // listed unbolded in original order.
            if(fieldText.Length > 0)
            {
                foreach (string suggest in _suggests)
                {
                    // For example, with field text "ab" and suggestions ["Abc", "x", "ab"],
                    // indexes 0 and 2 match, giving the rows Abc (bold, Tag 0), ab (bold, Tag 2),
                    // x (Tag 1).
                    if (fieldText.Length <= suggest.Length && suggest.StartsWith(fieldText, StringComparison.OrdinalIgnoreCase))
                    {
                        suggestsStartsWith.Add(suggestIndex);
                    }
                    suggestIndex++;
                }
            }

            // Stays 0 when no suggestion equals the field text, so the first row is selected.
            int fieldTextIndex = 0;
            if (suggestsStartsWith.Count > 0)
            {
                suggestIndex = 0;
                foreach (string suggest in _suggests)
                {
                    if (suggestsStartsWith.IndexOf(suggestIndex) >= 0)
                    {
                        ListBoxItem suggestItem = new ListBoxItem();
                        suggestItem.Tag = suggestIndex;
                        suggestItem.Content = suggest;
                        suggestItem.FontWeight=FontWeights.Bold;
                        // Passing true as the last argument makes the handler run even when the
                        // list box item has already handled the mouse-down event.
                        suggestItem.AddHandler(ListBoxItem.MouseLeftButtonDownEvent, new MouseButtonEventHandler(suggestClicked), true);
                        _listBox.Items.Add(suggestItem);
                        // This exact match is case-sensitive, unlike the prefix test; in the
                        // example above "ab" matches row 1.
                        if (suggest == fieldText)
                            fieldTextIndex = _listBox.Items.Count - 1;
                    }
                    suggestIndex++;
                }
            }
            suggestIndex = 0;
            foreach (string suggest in _suggests)
            {
                if (suggestsStartsWith.IndexOf(suggestIndex) < 0)
                {
                    ListBoxItem suggestItem = new ListBoxItem();
                    suggestItem.Tag = suggestIndex;
                    suggestItem.Content = suggest;
                    suggestItem.AddHandler(ListBoxItem.MouseLeftButtonDownEvent, new MouseButtonEventHandler(suggestClicked), true);
                    _listBox.Items.Add(suggestItem);
                    if (suggest == fieldText)
                        fieldTextIndex = _listBox.Items.Count - 1;
                }
                suggestIndex++;
            }
            _listBox.MinWidth = anchor.ActualWidth;
            // Offsets are measured in DocumentEditor coordinates, placing the popup's top-left
            // corner at the anchor's bottom-left corner.
            GeneralTransform anchor2Root = anchor.TransformToVisual(App.DocumentEditor);
            _popup.HorizontalOffset = anchor2Root.Transform(new Point(0, 0)).X;
            _popup.VerticalOffset = anchor2Root.Transform(new Point(0, 0)).Y + anchor.ActualHeight;
            _listBox.SelectedIndex = fieldTextIndex;
            _popup.IsOpen = true;

            // Deferred so that the items have been laid out and have real ActualWidth and
            // ActualHeight values once the popup is open.
            App.Dispatcher.BeginInvoke(
                delegate
                {
                    double max = 0;
                    foreach (ListBoxItem item in _listBox.Items)
                    {
                        if (item.ActualWidth > 0)
                            max = Math.Max(max, item.ActualWidth);
                    }
                    // The width becomes the larger of the anchor width and the widest item plus a
                    // fixed 21 units, and MaxWidth is pinned to it, so the list has one fixed
                    // width.
                    _listBox.MinWidth = Math.Max(_listBox.MinWidth, max + 1 + 20);
                    _listBox.MaxWidth = _listBox.MinWidth;
                    if (App.ControlTreeRoot.RootGrid.ActualWidth < _popup.HorizontalOffset + _listBox.MaxWidth)
                    {
                        // For example, a root width of 800, an offset of 700 and a list width of
                        // 200 move the offset to 600; it never goes below 0.
                        _popup.HorizontalOffset = Math.Max(0, App.ControlTreeRoot.RootGrid.ActualWidth - _listBox.MaxWidth);
                    }
                    if (App.ControlTreeRoot.RootGrid.ActualHeight < _popup.VerticalOffset + _listBox.ActualHeight)
                    {
                        // Subtracting both heights moves the popup so its bottom sits at the
                        // anchor's top edge, showing the list above the field instead of below it.
                        _popup.VerticalOffset -= anchor.ActualHeight + _listBox.ActualHeight;
                    }
                    _listBox.ScrollIntoView(_listBox.SelectedItem);
                }
            );
        }

        public void Hide()
        {
            _popup.IsOpen = false;
        }

        public Popup Popup
        {
            get { return _popup; }
        }

        private void listBoxSizeChanged(object sender, SizeChangedEventArgs e)
        {
            // On every resize the list takes focus, passing through index 0 and then restoring the
            // saved index, so the earlier selection is kept.
            int selItem = _listBox.SelectedIndex;
            _listBox.SelectedIndex = 0;
            _listBox.Focus();
            _listBox.SelectedIndex = selItem;
        }

        private void raiseSuggestClicked(ListBoxItem item)
        {
            // A null item, for example when focus is not on a list box item, raises nothing.
            if (item != null)
            {
                if (SuggestClicked != null)
                    SuggestClicked(this, new SuggestClickedEventArgs(item.Content.ToString(), (int)item.Tag));
            }
        }

        private void suggestClicked(object sender, MouseButtonEventArgs e)
        {
            e.Handled = true;
            Hide();
            raiseSuggestClicked(sender as ListBoxItem);
        }

        private void keyPressed(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Enter)
            {
                // Enter uses the focused item rather than SelectedItem, then hides the popup
                // before raising the event.
                ListBoxItem item = FocusManager.GetFocusedElement() as ListBoxItem;
                Hide();
                raiseSuggestClicked(item);
            }
            else
            {
                // Every other key, including the arrow keys, closes the popup without choosing a
                // suggestion.
                Hide();
            }
        }
    }
}
