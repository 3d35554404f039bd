/*
 * Each of the three buttons stores a CancelPromptResult and sets DialogResult to true, so callers
 * must read Result rather than DialogResult to tell the choices apart.
 */
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public partial class CancelPromptChildWindow : ChildWindow
	{
		#region Private fields

		/// <summary>
		/// Stays DoNotCancel if the window closes without any of the three buttons.
		/// </summary>
		CancelPromptResult _result = CancelPromptResult.DoNotCancel;

		#endregion

		#region Constructors

		public CancelPromptChildWindow()
		{
			InitializeComponent();
		}

		#endregion

		#region Public properties

		public CancelPromptResult Result
		{
			get { return _result; }
		}

		#endregion

		private void _yesButton_Click(object sender, RoutedEventArgs e)
		{
			_result = CancelPromptResult.SaveChanges;
			this.DialogResult = true;
		}

		private void _noButton_Click(object sender, RoutedEventArgs e)
		{
			_result = CancelPromptResult.DoNotSaveChanges;
			this.DialogResult = true;
		}

        private void _doNotCancelButton_Click(object sender, RoutedEventArgs e)
        {
			_result = CancelPromptResult.DoNotCancel;
			this.DialogResult = true;
        }
	}
}
