/*
 * Dialog that shows the settings of an EmptyPageDetectionOptions object and writes the edited
 * values back into that same object when OK is pressed. Margins are stored in one unit and shown
 * in another through the factor 253/14400. Each count or percentage limit uses a negative value
 * for switched off, which maps to an unchecked box with its edit disabled. Every numeric edit
 * strips non-digit characters as the user types, and each checkbox handler enables or disables its
 * edits; the constructor calls those handlers once so the initial enabled state matches the loaded
 * values.
 */
using System.Windows.Controls;
using System.Windows;
using System;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class EmptyPageDetectionOptionsChildWindow: ChildWindow
	{
		/// <summary>
		/// The caller's object, changed in place only by okButtonClicked.
		/// </summary>
		EmptyPageDetectionOptions options;

		public EmptyPageDetectionOptionsChildWindow(EmptyPageDetectionOptions _options)
		{
			this.options = _options;

		    InitializeComponent();

            //отображаем текущее содержимое объекта "настройки для фильтра определения пустых страниц" в интерфейсе
            this.CropImageBordersCheck.IsChecked = !options.AutodetectKernelRect;
            // Example: a stored TopMargin of 1440 gives 253 * 1440 / 14400 = 25.3, shown as 25.
            this.TopCropEdit.Text = ((int)Math.Round(253 * options.TopMargin / 14400D)).ToString();
            this.BottomCropEdit.Text = ((int)Math.Round(253 * options.BottomMargin / 14400D)).ToString();
            this.LeftCropEdit.Text = ((int)Math.Round(253 * options.LeftMargin / 14400D)).ToString();
            this.RightCropEdit.Text = ((int)Math.Round(253 * options.RightMargin / 14400D)).ToString();


            // A negative limit means the check is off; the edit then shows 0 rather than the
            // negative value.
            this.NumberBlackSquaresCheck.IsChecked = ( options.MaxBlackSquaresCount >= 0 );
            this.NumberBlackSquaresEdit.Text = ( options.MaxBlackSquaresCount >= 0 ? options.MaxBlackSquaresCount : 0 ).ToString();

            this.NumberTextObjectsCheck.IsChecked = (options.MaxTextObjectsCount >= 0);
            this.NumberTextObjectsEdit.Text = ( options.MaxTextObjectsCount >= 0 ? options.MaxTextObjectsCount : 0 ).ToString();

            this.NumberBarcodesCheck.IsChecked = (options.MaxBarcodesCount >= 0);
            this.NumberBarcodesEdit.Text = ( options.MaxBarcodesCount >= 0 ? options.MaxBarcodesCount : 0 ).ToString();

            this.BlacknessPercentageCheck.IsChecked = (options.MaxBlacknessPercentage >= 0);
            this.BlacknessPercentageEdit.Text = ( options.MaxBlacknessPercentage >= 0 ? options.MaxBlacknessPercentage : 0 ).ToString();

            // The handlers are run directly so each edit's IsEnabled follows the checkbox states
            // set above.
            CropImageBordersCheck_Click( CropImageBordersCheck, new RoutedEventArgs() );
            NumberBlackSquaresCheck_Click( NumberBlackSquaresCheck, new RoutedEventArgs() );
            NumberTextObjectsCheck_Click( NumberTextObjectsCheck, new RoutedEventArgs() );
            NumberBarcodesCheck_Click( NumberBarcodesCheck, new RoutedEventArgs() );
            BlacknessPercentageCheck_Click( BlacknessPercentageCheck, new RoutedEventArgs() );
		}

        /// <summary>
        /// Writes every control back into options. Applying ! to the nullable IsChecked gives null
        /// for an indeterminate box, which ?? turns into false, so a checked or indeterminate box
        /// stores AutodetectKernelRect as false and only an unchecked one as true.
        /// </summary>
        private void okButtonClicked( object sender, RoutedEventArgs e )
        {
            //сохраняем значения в объект "настройки для фильтра определения пустых страниц"
            this.options.AutodetectKernelRect = !this.CropImageBordersCheck.IsChecked ?? false;
            // With autodetection on, all four margins are reset to 0 whatever the edits contain.
            if ( options.AutodetectKernelRect )
            {
                options.TopMargin = 0;
                options.BottomMargin = 0;
                options.LeftMargin = 0;
                options.RightMargin = 0;
            }
            else
            {
                int topValue = 0;
                // TryParse leaves 0 when the text is empty or too large for an int, so such an
                // edit stores a margin of 0.
                Int32.TryParse( this.TopCropEdit.Text, out topValue );
                // Inverse of the display factor: 25 becomes 14400 * 25 / 253 = 1422.9, stored as
                // 1423, so a stored 1440 does not come back unchanged after the dialog.
                options.TopMargin = (int)Math.Round(14400 * topValue / 253D);

                int bottomValue = 0;
                Int32.TryParse( this.BottomCropEdit.Text, out bottomValue );
                options.BottomMargin = (int)Math.Round(14400 * bottomValue / 253D);

                int leftValue = 0;
                Int32.TryParse( this.LeftCropEdit.Text, out leftValue );
                options.LeftMargin = (int)Math.Round(14400 * leftValue / 253D);

                int rightValue = 0;
                Int32.TryParse( this.RightCropEdit.Text, out rightValue );
                options.RightMargin = (int)Math.Round(14400 * rightValue / 253D);
            }

            // An unchecked box stores -1, the value the constructor reads as switched off; a
            // checked box stores the parsed count, or 0 for an empty edit.
            if ( !this.NumberBlackSquaresCheck.IsChecked ?? false )
            {
                options.MaxBlackSquaresCount = -1;
            }
            else
            {
                int blackSquaresValue = 0;
                Int32.TryParse( this.NumberBlackSquaresEdit.Text, out blackSquaresValue );
                options.MaxBlackSquaresCount = blackSquaresValue;
            }

            if ( !this.NumberTextObjectsCheck.IsChecked ?? false )
            {
                options.MaxTextObjectsCount = -1;
            }
            else
            {
                int textObjectsValue = 0;
                Int32.TryParse( this.NumberTextObjectsEdit.Text, out textObjectsValue );
                options.MaxTextObjectsCount = textObjectsValue;
            }

            if ( !this.NumberBarcodesCheck.IsChecked ?? false )
            {
                options.MaxBarcodesCount = -1;
            }
            else
            {
                int barcodesValue = 0;
                Int32.TryParse( this.NumberBarcodesEdit.Text, out barcodesValue );
                options.MaxBarcodesCount = barcodesValue;
            }

            if ( !this.BlacknessPercentageCheck.IsChecked ?? false )
            {
                options.MaxBlacknessPercentage = -1;
            }
            else
            {
                int blacknessValue = 0;
                Int32.TryParse( this.BlacknessPercentageEdit.Text, out blacknessValue );
                options.MaxBlacknessPercentage = blacknessValue;
            }
            // Setting DialogResult closes the child window.
            this.DialogResult = true;
        }

        private void cancelButtonClicked( object sender, RoutedEventArgs e )
        {
            this.DialogResult = true;
        }

        private void Edit_TextChanged( object sender, TextChangedEventArgs e )
        {
            TextBox editControl = (TextBox) sender;
            string text = editControl.Text;
            int selectionStart = editControl.SelectionStart;
            // Walks from the end so that removing a character does not shift the indices still to
            // be checked, and moves the caret left once for each removed character before it; for
            // example "1a2" with the caret at 3 becomes "12" with the caret at 2.
            for ( int i = text.Length - 1; i >= 0; i-- )
            {
                if ( ( text[i] < '0' ) || ( text[i] > '9' ) ) //если символ является нецифровым
                {
                    text = text.Remove( i, 1 );
                    if ( selectionStart > i )
                        selectionStart--;
                }
            }
            // If this assignment raises TextChanged again, that pass finds only digits and changes
            // nothing.
            editControl.Text = text;
            editControl.SelectionStart = selectionStart;
        }

        /// <summary>
        /// The four margin edits can be changed only while the crop box is checked; an
        /// indeterminate box counts as unchecked.
        /// </summary>
        private void CropImageBordersCheck_Click( object sender, RoutedEventArgs e )
        {
            bool bordersEnabled = CropImageBordersCheck.IsChecked ?? false;
            TopCropEdit.IsEnabled = bordersEnabled;            
            BottomCropEdit.IsEnabled = bordersEnabled;
            LeftCropEdit.IsEnabled = bordersEnabled;
            RightCropEdit.IsEnabled = bordersEnabled;
        }

        private void NumberBlackSquaresCheck_Click( object sender, RoutedEventArgs e )
        {
            NumberBlackSquaresEdit.IsEnabled = NumberBlackSquaresCheck.IsChecked ?? false;
        }

        private void NumberTextObjectsCheck_Click( object sender, RoutedEventArgs e )
        {
            NumberTextObjectsEdit.IsEnabled = NumberTextObjectsCheck.IsChecked ?? false;
        }

        private void NumberBarcodesCheck_Click( object sender, RoutedEventArgs e )
        {
            NumberBarcodesEdit.IsEnabled = NumberBarcodesCheck.IsChecked ?? false;
        }

        private void BlacknessPercentageCheck_Click( object sender, RoutedEventArgs e )
        {
            BlacknessPercentageEdit.IsEnabled = BlacknessPercentageCheck.IsChecked ?? false;
        }
	}
}
