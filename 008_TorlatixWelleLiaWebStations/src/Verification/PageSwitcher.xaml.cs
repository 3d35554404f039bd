/*
 * A pager control that holds a page count and a current page and keeps three views of them in
 * step: a digits-only text box, a drop-down listing every page, and previous/next buttons that are
 * disabled at the ends. Both property setters act only when the value differs. Setting PageCount
 * rebuilds the list and forces the current page back to 1, so CurrentPageChanged (old value 0)
 * fires before PageCountChanged. Typed text is committed on Enter and restored on focus loss, Down
 * opens the list, and closing the list commits its selection.
 */
using System;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class PageSwitcher
    {
        #region Поля

        public const string DefaultPageCountFormat = "/{0}";

        private int _pageCount;
        private int _currentPage;
        /// <summary>
        /// Composite format in which {0} is the page count; with the default "/{0}" and 12 pages
        /// the label shows "/12".
        /// </summary>
        private string _pageCountFormat;

        #endregion

        #region Свойства

        public int PageCount
        {
            get { return _pageCount; }
            set
            {
                if (_pageCount != value) {
                    changePageCount(value);
                }
            }
        }

        public int CurrentPage
        {
            get { return _currentPage; }
            set
            {
                if (_currentPage != value) {
                    changeCurrentPage(value);
                }
            }
        }

        #endregion

        #region Конструкторы

        public PageSwitcher(string pageCountFormat)
        {
            InitializeComponent();
            Assertions.ArgumentValid(!string.IsNullOrEmpty(pageCountFormat));

            _pageCountFormat = pageCountFormat;
            // Registered with handledEventsToo set to true, so the key handler runs even when the
            // combo box has already handled the key.
            CurrentPageComboBox.AddHandler(KeyDownEvent, new KeyEventHandler(currentPageComboKeyPressed), true);
            // Zeroing the count first makes the assignment below differ from it, so
            // changePageCount runs and builds a one-item list with page 1 selected.
            _pageCount = 0;
            PageCount = 1;
        }

        public PageSwitcher()
            : this(DefaultPageCountFormat)
        {
        }

        #endregion

        #region Обработчики событий

        private void currentPageTextChanged(object sender, TextChangedEventArgs e)
        {
            // An empty box returns early so the user can clear it while typing;
            // setCurrentPageFromTextBox or focus loss then restores the number.
            if (string.IsNullOrEmpty(CurrentPageTextBox.Text)) {
                return;
            }

            int caretPosition = CurrentPageTextBox.SelectionStart;

            string currentText = CurrentPageTextBox.Text;
            StringBuilder newText = new StringBuilder(currentText.Length);
            foreach (char c in currentText) {
                if (char.IsDigit(c))
                    newText.Append(c);
            }
            // Writing Text raises this handler again, but the second pass finds only digits and
            // sets the same text. The caret is then put back at its old index.
            CurrentPageTextBox.Text = newText.ToString();
            CurrentPageTextBox.SelectionStart = caretPosition;
        }
        #endregion

        #region Функции

        private void changePageCount(int newValue)
        {
            Assertions.ArgumentValid(newValue > 0);

            // The old count is captured before the field is overwritten, e.g. 5 to 8 gives
            // OldValue 5 and NewValue 8.
            PageChangedEventArgs eventArgs = new PageChangedEventArgs(_pageCount, newValue);
            _pageCount = newValue;
            fillComboBox();

            PageCountTextBlock.Text = string.Format(_pageCountFormat, _pageCount);

            // Zeroing first guarantees the setter sees a change even if the page was already 1, so
            // CurrentPageChanged always fires here and reports OldValue 0.
            _currentPage = 0;
            CurrentPage = 1;
            if (PageCountChanged != null) {
                PageCountChanged(this, eventArgs);
            }
        }

        private void fillComboBox()
        {
            CurrentPageComboBox.Items.Clear();
            for (int i = 1; i <= _pageCount; i++) {
                ComboBoxItem pageItem = new ComboBoxItem();
                pageItem.Content = i;
                CurrentPageComboBox.Items.Add(pageItem);
            }
        }

        private void changeCurrentPage(int newValue)
        {
            // Pages are 1-based; any value outside 1..PageCount fails the assertion before any
            // state changes.
            Assertions.ArgumentValid(newValue > 0 && newValue <= _pageCount);

            PageChangedEventArgs eventArgs = new PageChangedEventArgs(_currentPage, newValue);
            _currentPage = newValue;

            showCurrentPageInTextBox();
            selectCurrentPageInComboBox();
            // Runs after the field is updated because it reads CurrentPage, which now returns the
            // new value.
            updateButtonAvailability();

            if (CurrentPageChanged != null) {
                CurrentPageChanged(this, eventArgs);
            }
        }

        private void showCurrentPageInTextBox()
        {
            CurrentPageTextBox.Text = _currentPage.ToString();
        }

        private void selectCurrentPageInComboBox()
        {
            // Combo items are zero-based, so page 1 is item 0.
            CurrentPageComboBox.SelectedIndex = _currentPage - 1;
        }

        private void updateButtonAvailability()
        {
            GoToPreviousPageButton.IsEnabled = CurrentPage > 1;
            GoToNextPageButton.IsEnabled = CurrentPage < PageCount;
        }

        private void currentPageComboClosed(object sender, EventArgs e)
        {
            // If the selection is unchanged the setter does nothing and no event is raised.
            CurrentPage = CurrentPageComboBox.SelectedIndex + 1;
            CurrentPageTextBox.Focus();
        }

        private void currentPageComboKeyPressed(object sender, KeyEventArgs e)
        {
            if (!CurrentPageComboBox.IsDropDownOpen) {
                // Re-selects the current page before opening, so the list highlights it rather
                // than an item left over from earlier browsing.
                selectCurrentPageInComboBox();
                CurrentPageComboBox.IsDropDownOpen = true;
            }
        }

        private void currentPageTextLostFocus(object sender, RoutedEventArgs e)
        {
            // Discards uncommitted typing by showing the committed page again.
            showCurrentPageInTextBox();
        }

        private void currentPageTextKeyPressed(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Down) {
                e.Handled = true;
                CurrentPageComboBox.Focus();
                CurrentPageComboBox.IsDropDownOpen = true;
            }
            else if (e.Key == Key.Enter) {
                e.Handled = true;
                setCurrentPageFromTextBox();
            }
        }

        private void setCurrentPageFromTextBox()
        {
            string enteredText = CurrentPageTextBox.Text;
            int pageNumber;
            // A leading zero such as "07", an out-of-range number such as 9 with 5 pages, or a
            // digit string too long for int fails the test and the committed page is shown again.
            if (!string.IsNullOrEmpty(enteredText) && enteredText[0] != '0' && int.TryParse(enteredText, out pageNumber) &&
                pageNumber > 0 && pageNumber <= PageCount) {
                CurrentPage = pageNumber;
            }
            else {
                showCurrentPageInTextBox();
            }
        }

        private void goToFirstClicked(object sender, RoutedEventArgs e)
        {
            CurrentPage = 1;
        }

        private void goToPreviousClicked(object sender, RoutedEventArgs e)
        {
            // Goes through the range-checked setter; the buttons are disabled at page 1 and at the
            // last page, so these steps stay in range.
            CurrentPage--;
        }

        private void goToNextClicked(object sender, RoutedEventArgs e)
        {
            CurrentPage++;
        }

        private void goToLastClicked(object sender, RoutedEventArgs e)
        {
            CurrentPage = PageCount;
        }

        #endregion

        #region Обработка событий

        public event EventHandler<PageChangedEventArgs> PageCountChanged;
        public event EventHandler<PageChangedEventArgs> CurrentPageChanged;
        #endregion
    }

    #region Вспомогательные классы

    /// <summary>
    /// Immutable old/new pair used for both the page count and the current page events.
    /// </summary>
    public class PageChangedEventArgs : EventArgs
    {
        private int _oldValue;
        private int _newValue;

        public int OldValue
        {
            get { return _oldValue; }
        }

        public int NewValue
        {
            get { return _newValue; }
        }

        public PageChangedEventArgs(int oldValue, int newValue)
        {
            _oldValue = oldValue;
            _newValue = newValue;
        }
    }

    #endregion
}
