/*
 * Shows a searchable grid of POItem entries and writes the chosen item's ItemId into a text field,
 * also switching an optional checkmark, recorded as one undoable group. Every search or checkbox
 * change rebuilds the visible list from the initial list through filterItem. The static Current
 * refers to the window from construction until a button handler or the Closed event clears it.
 * Select, double-click and reset all pass through applySelection before DialogResult closes the
 * window.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class LIMatchingChildWindow : ChildWindow
    {
        ObservableCollection<POItem> _curList = new ObservableCollection<POItem>();
        List<POItem> _initList;
        DocumentTextField _idField;
        DocumentCheckmark _validCheckmark;
        List<string> _usedIDs;

        public static LIMatchingChildWindow Current
        {
            get;
            private set;
        }

        public LIMatchingChildWindow(List<POItem> initList, DocumentTextField idField, DocumentCheckmark validCheckmark, List<string> usedIDs)
        {
            Current = this;
            InitializeComponent();
            _initList = initList;
            _idField = idField;
            _validCheckmark = validCheckmark;
            _usedIDs = usedIDs;
            Title = Torlatix.WelleLia.WebStations.Verification.Resources.StrRes.POItemsTitlePrefix;
            updateList();
            Closed += new EventHandler(window_Closed);
        }

        private void window_Closed(object sender, EventArgs e)
        {
            Current = null;
        }

        private void searchTextChanged(object sender, TextChangedEventArgs e)
        {
            updateList();
        }

        private void checkBoxClick(object sender, RoutedEventArgs e)
        {
            updateList();
        }

        /// <summary>
        /// Detaching ItemsSource before clearing and refilling the reused collection means the grid
        /// rebinds once to the filtered result rather than reacting to each added item.
        /// </summary>
        private void updateList()
        {
            POItemsGrid.ItemsSource = null;
            _curList.Clear();
            foreach (POItem item in _initList)
                if (!filterItem(item))
                    _curList.Add(item);
            POItemsGrid.ItemsSource = _curList;
        }

        /// <summary>
        /// Returns true when the item should be hidden. With ShowUnusedCheck on, items whose ItemId
        /// is in the used list are hidden first. Then non-empty search text keeps an item only if
        /// any of its eleven string columns contains the text, ignoring case, e.g. "ab" keeps an
        /// item whose Article is "XAB-1". Empty text keeps everything.
        /// </summary>
        private bool filterItem(POItem item)
        {
            // An indeterminate (null) checkbox state counts as unchecked.
            if ((ShowUnusedCheck.IsChecked ?? false) && _usedIDs.Contains(item.ItemId))
                return true;
            string text = SearchBox.Text;
            if (text.Length > 0)
            {
                if ((item.PONumber.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.ItemId.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.Article.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.Description.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.Quantity.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.UnitPrice.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.Discount.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.TaxSum.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.TotalPriceNetto.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.TotalPriceBrutto.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0) ||
                    (item.BUId.IndexOf(text, StringComparison.InvariantCultureIgnoreCase) >= 0))
                    return false;
                return true;
            }
            return false;
        }

        private void resetButtonClicked(object sender, RoutedEventArgs e)
        {
            Current = null;
            applySelection(true);
            DialogResult = true;
        }

        private void selectButtonClicked(object sender, RoutedEventArgs e)
        {
            Current = null;
            applySelection(false);
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            Current = null;
            DialogResult = false;
        }

        /// <summary>
        /// Reset writes an empty string and sets the checkmark to false; select writes the selected
        /// ItemId and sets it to true. The changes are collected so that a single undo reverts
        /// both, and nothing is added to the undo list when neither produced a change.
        /// </summary>
        private void applySelection(bool reset)
        {
            List<IUndoableOperation> operations = new List<IUndoableOperation>();
            // Select is reachable only with a row selected, because the button is enabled only
            // then and the double-click path checks SelectedIndex; reset needs no selection.
            string value = reset ? "" : ((POItem)POItemsGrid.SelectedItem).ItemId;
            // The array holds one false per character of the value, e.g. three for "A12". A null
            // result means no text operation is recorded.
            IUndoableOperation textOperation = _idField.SetText(value, Enumerable.Repeat(false, value.Length).ToArray(), false, false);
            if (textOperation != null)
                operations.Add(textOperation);
            bool checkmarkValue = !reset;
            if (_validCheckmark != null && _validCheckmark.Value != checkmarkValue)
            {
                // This branch runs only when the current value differs, so the previous value is
                // recorded as the opposite of the new one. The verified flag is kept unchanged on
                // both sides.
                operations.Add(new CheckmarkChangedOperation(_validCheckmark, !checkmarkValue, _validCheckmark.IsVerified, checkmarkValue, _validCheckmark.IsVerified));
                _validCheckmark.Value = checkmarkValue;
                App.DocumentEditor.FieldViewEditor.UpdateControlFromDocumentField(_validCheckmark);
            }
            if (operations.Count > 0)
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
        }

        private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            SelectButton.IsEnabled = POItemsGrid.SelectedIndex >= 0;
        }

        private DateTime _lastLeftButtonPressed = DateTime.MinValue;
        private Point _lastClickPoint = new Point();
        /// <summary>
        /// Detects a double-click by hand: two releases less than 300 ms apart, under 4 pixels
        /// apart on each axis, with a row selected, act like Select. For example, releases at
        /// (100,50) and (102,53) 200 ms apart trigger it, while (100,50) and (105,50) do not. The
        /// first release is compared with DateTime.MinValue and so never matches.
        /// </summary>
        private void mouseLeftButtonReleased(object sender, MouseButtonEventArgs e)
        {
            DateTime last2ndPressed = _lastLeftButtonPressed;
            _lastLeftButtonPressed = DateTime.Now;
            Point last2ndClickPoint = _lastClickPoint;
            _lastClickPoint = e.GetPosition(POItemsGrid);
            if ((_lastLeftButtonPressed - last2ndPressed) < TimeSpan.FromMilliseconds(300) &&
                Math.Abs(last2ndClickPoint.X - _lastClickPoint.X) < 4 && Math.Abs(last2ndClickPoint.Y - _lastClickPoint.Y) < 4 &&
                POItemsGrid.SelectedIndex >= 0)
            {
                DependencyObject parent = e.OriginalSource as DependencyObject;
                // Walks up the visual tree from the clicked element; a click outside any cell
                // reaches null and is ignored.
                while (!(parent is DataGridCell) && (parent != null))
                    parent = VisualTreeHelper.GetParent(parent);
                if (parent != null)
                {
                    selectButtonClicked(this.SelectButton, new RoutedEventArgs());
                }
            }
        }
    }
}
