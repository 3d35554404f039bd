/*
 * Lets the user pick a PO item from a list and write its ItemId into a text field, or clear that
 * field, with the change recorded for undo. The constructor stores the full list, the fields and
 * the used IDs, publishes the instance in Current and fills the grid. Each search text change or
 * checkbox click rebuilds the visible list from the full list through filterItem. Select, reset
 * and a double click on a selected cell call applySelection, which sets the ID text and the
 * checkmark and pushes both changes as one undo group to the document editor. The button handlers
 * and the Closed handler all set Current back to null.
 */
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Collections.ObjectModel;
using System.Linq;
using System;
using System.Windows.Media;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class LIMatchingChildWindow : ChildWindow
    {
        /// <summary>
        /// Static reference to the shown instance of the LIMatchingChildWindow
        /// </summary>
        public static LIMatchingChildWindow Current { get; private set; }

        /// <summary>
        /// Full list from the caller; it is not modified here, so each filter pass can start again
        /// from all items.
        /// </summary>
        private List<POItem> _initList;
        /// <summary>
        /// Visible subset bound to the grid; updateList clears and refills this same collection.
        /// </summary>
        private ObservableCollection<POItem> _curList = new ObservableCollection<POItem>();

        private DocumentTextField _idField;
        private DocumentCheckmark _validCheckmark;
        /// <summary>
        /// IDs already in use; while the unused-only checkbox is set, items whose ItemId is in this
        /// list are hidden.
        /// </summary>
        private List<string> _usedIDs;

        /// <summary>
        /// Time and grid position of the previous left button release, used to detect a double
        /// click; MinValue means the first release never counts as one.
        /// </summary>
        DateTime _lastLeftButtonPressed = DateTime.MinValue;
        Point _lastClickPoint = new Point();

        public LIMatchingChildWindow(List<POItem> initList, DocumentTextField idField, DocumentCheckmark validCheckmark, List<string> usedIDs)
        {
            Current = this;
            InitializeComponent();
            _initList = initList;
            _idField = idField;
            _validCheckmark = validCheckmark;
            _usedIDs = usedIDs;
            Title = StrRes.POItemsTitlePrefix;
            // Fills the grid once at start, so it shows every item that passes the initial filter
            // before any input.
            updateList();
            Closed += new EventHandler(window_Closed);
        }

        private void window_Closed(object sender, EventArgs e)
        {
            LIMatchingChildWindow.Current = null;
        }
        private void searchTextChanged(object sender, TextChangedEventArgs e)
        {
            updateList();
        }
        private void checkBoxClick(object sender, RoutedEventArgs e)
        {
            updateList();
        }
        private void updateList()
        {
            // Detaches the grid while the shared collection is cleared and refilled, then binds it
            // again below.
            POItemsGrid.ItemsSource = null;
            _curList.Clear();
            foreach (POItem i in _initList)
            {
                // filterItem returns true to hide an item, so only items it keeps are added.
                if (!filterItem(i))
                    _curList.Add(i);
            }
            POItemsGrid.ItemsSource = _curList;
        }
        private bool filterItem(POItem item)
        {
            // The used-item check comes first, so a used item stays hidden even when it matches
            // the search.
            if (ShowUnusedCheck.IsChecked == true && _usedIDs.Contains(item.ItemId)) // when "unused only" mode selected
                return true; // always hide used items

            // Matching is a case-insensitive substring test on each listed column; e.g. search
            // "12" keeps an item whose Quantity is "120". An empty search keeps every item not
            // hidden above.
            string str = SearchBox.Text;
            if (str.Length > 0)
            {
                // filter by search text
                if (0 <= item.PONumber.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.ItemId.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.Article.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.Description.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.Quantity.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.UnitPrice.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.Discount.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.TaxSum.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.TotalPriceNetto.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.TotalPriceBrutto.IndexOf(str, StringComparison.InvariantCultureIgnoreCase) ||
                    0 <= item.BUId.IndexOf(str, StringComparison.InvariantCultureIgnoreCase)
                    )
                    return false; // not filtered out: item is matching

            }
            else  // no search
                return false; // not filtered out

            // Search text is given but no column contains it, so the item is hidden.
            return true;
        }

        /// <summary>
        /// Reset writes an empty ID and sets the checkmark to false.
        /// </summary>
        private void resetButtonClicked(object sender, RoutedEventArgs e)
        {
            LIMatchingChildWindow.Current = null;
            applySelection(true);
            DialogResult = true;
        }
        /// <summary>
        /// Needs a selected row, since applySelection casts SelectedItem; the button is enabled
        /// only while a row is selected.
        /// </summary>
        private void selectButtonClicked(object sender, RoutedEventArgs e)
        {
            LIMatchingChildWindow.Current = null;
            applySelection(false);
            DialogResult = true;
        }
        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            LIMatchingChildWindow.Current = null;
            DialogResult = false;
        }

        /// <summary>
        /// Collects each change as an undoable operation and registers them as one group, so a
        /// single undo reverts the ID and the checkmark together.
        /// </summary>
        private void applySelection(bool reset)
        {
            List<IUndoableOperation> operations = new List<IUndoableOperation>();

            // empty ID if reset
            string newText = reset ? "" : ((POItem)POItemsGrid.SelectedItem).ItemId;

            // apply ID text to fields
            IUndoableOperation _operation = _idField.SetText(newText, Enumerable.ToArray(Enumerable.Repeat(false, newText.Length)), false, false);

            // SetText receives one false flag per character of the new text, e.g. four for "A123";
            // when it returns null, no operation is recorded for the ID.
            if (_operation != null)
                operations.Add(_operation);

            // set checkmark depens on reset
            bool newCheckmarkValue = !reset;
            var field = this._validCheckmark;

            // The checkmark may be null; it is changed only when its value differs, so selecting
            // while it is already checked adds nothing for it.
            if (field != null && field.Value != newCheckmarkValue)
            {
                // Records old and new value with the verified state left as it is, before the
                // value itself is set.
                operations.Add(new CheckmarkChangedOperation(
                    field, !newCheckmarkValue, field.IsVerified, newCheckmarkValue, field.IsVerified));

                field.Value = newCheckmarkValue;
                // Refreshes the field view control so it shows the new checkmark value.
                App.DocumentEditor.FieldViewEditor.UpdateControlFromDocumentField(field);
            }

            // Nothing is registered when neither field changed.
            if (operations.Count > 0)
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
        }

        private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Select stays disabled with no row selected, which keeps applySelection from reading
            // a null SelectedItem.
            SelectButton.IsEnabled = POItemsGrid.SelectedIndex >= 0;
        }

        /// <summary>
        /// Detects a double click from two releases: less than 300 ms apart, less than 4 units
        /// apart on both axes, with a row selected. E.g. releases at 100 ms and 350 ms at (50,20)
        /// and (52,21) count.
        /// </summary>
        void mouseLeftButtonReleased(object sender, MouseButtonEventArgs e)
        {
            DateTime lastLBP = _lastLeftButtonPressed;
            _lastLeftButtonPressed = DateTime.Now;
            Point lastClickPoint = _lastClickPoint;
            _lastClickPoint = e.GetPosition(POItemsGrid);
            if ((_lastLeftButtonPressed - lastLBP) < TimeSpan.FromMilliseconds(300) &&
                Math.Abs(lastClickPoint.X - _lastClickPoint.X) < 4 && Math.Abs(lastClickPoint.Y - _lastClickPoint.Y) < 4 &&
                POItemsGrid.SelectedIndex >= 0)
            {
                // double click
                DependencyObject dep = (DependencyObject)e.OriginalSource;

                // Walks up the visual tree from the clicked element; only a release inside a
                // DataGridCell selects, so double clicks elsewhere in the grid do nothing.
                while ((dep != null) && !(dep is DataGridCell))
                    dep = VisualTreeHelper.GetParent(dep);

                if (dep != null)
                    // clicked on selected cell
                    selectButtonClicked(SelectButton, new RoutedEventArgs());
            }
        }
    }
}
