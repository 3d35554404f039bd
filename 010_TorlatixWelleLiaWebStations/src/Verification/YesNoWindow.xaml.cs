/*
 * Shows a modal yes/no prompt whose captions, message and title come from the caller; the short
 * constructor fills in localized defaults. After loading, both buttons get the larger of their two
 * widths, and the button named by defaultButton takes focus. Either button closes the window with
 * DialogResult true, so callers read UserChoice. It stays No if the window closes any other way.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class YesNoWindow : ChildWindow
    {
		private DialogButton _defaultButton;
		private DialogButton _userChoice = DialogButton.No;

		public YesNoWindow(string yesTitle, string noTitle, string message, string title, DialogButton defaultButton = DialogButton.Yes)
		{
			InitializeComponent();

			Title = title;
			_defaultButton = defaultButton;

			MessageText.Text = message;
			YesButton.Content = yesTitle;
			NoButton.Content = noTitle;

			IsTabStop = true;

			Loaded += windowLoaded;
			YesButton.Loaded += buttonLoaded;
			NoButton.Loaded += buttonLoaded;
		}

	    public YesNoWindow(string message, DialogButton defaultButton = DialogButton.Yes)
			: this(StrRes.YesButton, StrRes.NoButton, message, StrRes.WebVerificationStation, defaultButton)
	    {
	    }

		public DialogButton UserChoice
		{
			get { return _userChoice; }
		}

		private void windowLoaded(object sender, RoutedEventArgs e)
		{
			// Deferred so ActualWidth reflects the finished layout of both buttons.
			Dispatcher.BeginInvoke(()=>
				{
					YesButton.Width = Math.Max(YesButton.ActualWidth, NoButton.ActualWidth);
					NoButton.Width = Math.Max(YesButton.ActualWidth, NoButton.ActualWidth);

					Focus();
				}
			);
		}

		private void buttonLoaded(object sender, RoutedEventArgs e)
		{
			// Each button's Loaded queues this, so the default focus is applied once per button.
			Dispatcher.BeginInvoke(()=> setDefaultFocus());
		}

		private void setDefaultFocus()
		{
			switch (_defaultButton)
			{
				case DialogButton.Yes:
					YesButton.Focus();
					break;
				case DialogButton.No:
					NoButton.Focus();
					break;
				default:
					// Any value other than Yes or No fails the assertion.
					Assertions.OperationValid(false);
					break;
			}
		}

		private void yesButtonClicked(object sender, RoutedEventArgs e)
		{
			_userChoice = DialogButton.Yes;
			DialogResult = true;
		}

		private void noButtonClicked(object sender, RoutedEventArgs e)
		{
			_userChoice = DialogButton.No;
			DialogResult = true;
		}
   }
}
