/*
 * Lets the user type a custom paper height and width in millimetres or inches and returns them in
 * SelectedRect, whose units are thousandths of an inch. The constructor fills the boxes from the
 * current rectangle, and unitsCheck converts the typed text when the unit changes. okButtonClicked
 * checks both sizes against the maximum, then shifts the rectangle so it stays inside it. The unit
 * choice is kept in a static field, so later windows open in the last unit picked.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Scanning {
    public partial class CustomPaperSizeChildWindow : ChildWindow
    {
        /// <summary>
        /// Changed only by okButtonClicked after both sizes pass, so on cancel it still equals the
        /// rectangle given to the constructor.
        /// </summary>
        private Rect selectedRect;
        public Rect SelectedRect {
            get { return selectedRect; }
        }

        private double millimetersInInch = 25.4;
        private Size maxSize;
        private static bool isInches = false;

        private TextBox toFocus;
        
        public CustomPaperSizeChildWindow(Rect curRect, Size _maxSize) {
            selectedRect = curRect;
            maxSize = _maxSize;

            InitializeComponent();
            MilliButton.IsChecked = !isInches;
            InchButton.IsChecked = isInches;

            // Rect values are thousandths of an inch: a height of 11000 shows as 11 inches or
            // 279.4 mm.
            HeightBox.Text = (isInches ? Math.Round(curRect.Height / 1000, 3) : Math.Round(millimetersInInch * curRect.Height / 1000, 1)).ToString();
            WidthBox.Text = (isInches ? Math.Round(curRect.Width / 1000, 3) : Math.Round(millimetersInInch * curRect.Width / 1000, 1)).ToString();
        }

        private void okButtonClicked(object sender, RoutedEventArgs e) {
            double value = 0;
            if (!double.TryParse(HeightBox.Text, out value)) {
                value = 0;
            }
            // Converts back to thousandths of an inch: 210 mm gives 1000 * 210 / 25.4 = 8267.7,
            // rounded to 8268. Text that fails to parse becomes 0 and is then rejected.
            int height = (int)Math.Round(isInches ? 1000 * value : 1000 * value / millimetersInInch);
            if (height <= 0 || height > maxSize.Height) {
                double maxH = isInches ? Math.Round(maxSize.Height / 1000, 3) : Math.Round(millimetersInInch * maxSize.Height / 1000, 1);
                toFocus = HeightBox;
                MessageBoxChildWindow msgWindow = new MessageBoxChildWindow(StringRes.ScanHeightRestriction + maxH.ToString() + (isInches ? StringRes.Inches : StringRes.MM), false, false);
                // The offending box gets focus only after the message is closed; see
                // errorWindowClosed.
                msgWindow.Closed += new EventHandler(errorWindowClosed);
                msgWindow.Show();
                return;
            }

            value = 0;
            if (!double.TryParse(WidthBox.Text, out value)) {
                value = 0;
            }
            int width = (int)Math.Round(isInches ? 1000 * value : 1000 * value / millimetersInInch);
            if (width <= 0 || width > maxSize.Width) {
                double maxW = isInches ? Math.Round(maxSize.Width / 1000, 3) : Math.Round(millimetersInInch * maxSize.Width / 1000, 1);
                toFocus = WidthBox;
                MessageBoxChildWindow msgWindow = new MessageBoxChildWindow(StringRes.ScanWidthRestriction + maxW.ToString() + (isInches ? StringRes.Inches : StringRes.MM), false, false);
                msgWindow.Closed += new EventHandler(errorWindowClosed);
                msgWindow.Show();
                return;
            }

            selectedRect.Height = height;
            // Moves the top edge up by the overflow so the rectangle keeps its new height inside
            // the maximum: Y 1000, height 11000 and maximum 11690 give Y 690.
            if (selectedRect.Y + selectedRect.Height > maxSize.Height) {
                selectedRect.Y -= selectedRect.Y + selectedRect.Height - maxSize.Height;
            }

            selectedRect.Width = width;
            if (selectedRect.X + selectedRect.Width > maxSize.Width) {
                selectedRect.X -= selectedRect.X + selectedRect.Width - maxSize.Width;
            }
            
            this.DialogResult = true;
        }

        private void errorWindowClosed(object sender, EventArgs e) {
            if (toFocus != null) {
                toFocus.Focus();
                toFocus = null;
            }
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e) {
            this.DialogResult = true;
        }

        private void unitsCheck(object sender, RoutedEventArgs e) {
            isInches = InchButton.IsChecked == true;
            double value = 0;
            if (double.TryParse(HeightBox.Text, out value)) {
                // isInches already holds the new unit, so the old text is converted from the other
                // unit: 210 mm becomes 8.268 inches. Unparseable text is cleared.
                HeightBox.Text = (isInches ? Math.Round(value / millimetersInInch, 3) : Math.Round(value * millimetersInInch, 1)).ToString();
            }
            else {
                HeightBox.Text = "";
            }

            value = 0;
            if (double.TryParse(WidthBox.Text, out value)) {
                WidthBox.Text = (isInches ? Math.Round(value / millimetersInInch, 3) : Math.Round(value * millimetersInInch, 1)).ToString();
            }
            else {
                WidthBox.Text = "";
            }
        }
    }
}
