/*
 * Dialog reporting a page error from a stored exception. The full error description is filled in
 * on Loaded, and clicking the text toggles whether it is shown. Reload closes with DialogResult
 * false and cancel with true, so the caller tells the two apart by DialogResult.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public partial class PageErrorChildWindow : ChildWindow
    {
        private Exception _error;

        public PageErrorChildWindow(Exception error)
        {
            InitializeComponent();

            // The exception is required because the Loaded handler formats it.
            Assertions.ArgumentNotNull(error != null);

            _error = error;
        }

        private void ChildWindow_Loaded(object sender, RoutedEventArgs e)
        {
            detailsTextBlock.Text = Tools.GetFullErrorDescription(_error);
        }

        private void TextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Each click flips the details between collapsed and visible.
            detailsTextBlock.Visibility = (detailsTextBlock.Visibility == Visibility.Collapsed) ?
                                            Visibility.Visible : Visibility.Collapsed;
        }

        private void reloadButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }

        private void cancelButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }
    }
}
