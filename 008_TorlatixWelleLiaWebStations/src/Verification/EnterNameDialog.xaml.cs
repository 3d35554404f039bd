/*
 * A modal child window that asks for a name, showing a prompt and an initial value. The OK button
 * stays enabled only while the text holds a non-whitespace character. The caller reads
 * DialogResult and Name after the dialog closes.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class EnterNameDialog : ChildWindow
	{
		public EnterNameDialog(string prompt, string initialName)
		{
			InitializeComponent();

			PromptText.Text = prompt;
			PromptText.Loaded += promptTextLoaded;

			NameBox.Text = initialName;
			NameBox.TextChanged += nameChanged;

			// The initial text is set before the handler subscribes, so the check is run once by
			// hand to set the OK state for the initial name.
			nameChanged(this, null);
		}

		/// <summary>
		/// With an empty initial name, OK starts disabled.
		/// </summary>
		public EnterNameDialog() : this(StrRes.PromptComment, string.Empty)
		{

		}

		public string Name
		{
			get { return NameBox.Text; }
		}

		/// <summary>
		/// Focuses the window first and then the text box, once the prompt has loaded, so typing
		/// goes straight into the name.
		/// </summary>
		private void promptTextLoaded(object sender, RoutedEventArgs e)
		{
			Focus();
			NameBox.Focus();
		}

		private void nameChanged(object sender, TextChangedEventArgs e)
		{
			OkButton.IsEnabled = !string.IsNullOrWhiteSpace(NameBox.Text);
		}

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			DialogResult = true;
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			DialogResult = false;
		}
	}
}
