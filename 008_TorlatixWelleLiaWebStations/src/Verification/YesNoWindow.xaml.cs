/*
 * A two-button confirmation child window with custom captions, message, title and default-focused
 * button. Both buttons close it with DialogResult true, so callers must read UserChoice to tell
 * Yes from No. Loaded handlers are deferred through the dispatcher so they run after layout: one
 * equalizes the button widths and the other focuses the default button.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class YesNoWindow : ChildWindow
	{
		/// <summary>
		/// Starts as No, so a dialog closed without pressing either button reports No.
		/// </summary>
		DialogButton _userChoice = DialogButton.No;
		DialogButton _defaultButton;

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

		/// <summary>
		/// Uses the standard Yes/No captions and the station name as the title.
		/// </summary>
		public YesNoWindow(string message, DialogButton defaultButton = DialogButton.Yes) :
			this(StrRes.YesButton,
				 StrRes.NoButton,
				 message,
				 StrRes.WebVerificationStation, defaultButton)
		{

		}

		public DialogButton UserChoice
		{
			get { return _userChoice; }
		}

		private void windowLoaded(object sender, RoutedEventArgs e)
		{
			// Deferred so that ActualWidth holds measured values. Both buttons take the wider
			// width; for example, 60 and 80 become 80 and 80.
			App.Dispatcher.BeginInvoke(() =>
			{
				YesButton.Width = Math.Max(YesButton.ActualWidth, NoButton.ActualWidth);
				NoButton.Width = Math.Max(YesButton.ActualWidth, NoButton.ActualWidth);
				this.Focus();
			});
		}

		/// <summary>
		/// Runs once per button's Loaded event, and each run applies the same default focus.
		/// </summary>
		private void buttonLoaded(object sender, RoutedEventArgs e)
		{
			App.Dispatcher.BeginInvoke(() =>
			{
				setDefaultFocus();
			});
		}

		private void setDefaultFocus()
		{
			switch (_defaultButton)
			{
				case DialogButton.Yes: YesButton.Focus(); break;
				case DialogButton.No: NoButton.Focus(); break;
				// Any value other than Yes or No fails the assertion.
				default: Assertions.OperationValid(false); break;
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
			// DialogResult is true here as well, so UserChoice is the only signal that No was
			// chosen.
			DialogResult = true;
		}
	}
}
