/*
 * Error dialog with an optional link that saves the application log to a file. On open, it moves
 * keyboard focus into the plugin and then to the OK button.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;



namespace Torlatix.WelleLia.WebStations.Scanning
{
public partial class UnexpectedErrorChildWindow : ChildWindow
{
	private bool _firstFocus = true;

	//========================================================================

	public UnexpectedErrorChildWindow(string title, string message)
	{
		InitializeComponent();
		// The log link is shown only when logging is enabled.
		SeeLogLink.Visibility = ApplicationLogger.IsLoggingEnabled ? Visibility.Visible : Visibility.Collapsed;
		Title = title;
		MessageTextBlock.Text = message;
		IsTabStop = true; //All keystrokes go to this UserControl
		this.Loaded += windowLoaded;
		this.GotFocus += windowGotFocus;
	}

	/// <summary>
	/// Uses the generic unexpected-error title and message from the string resources.
	/// </summary>
	public UnexpectedErrorChildWindow() : this(StringRes.UnexpectedErrorTitle, StringRes.UnexpectedErrorMessage) { }

	//========================================================================
	//
	// События.
	//
	//========================================================================

	private void seeLogClicked(object sender, RoutedEventArgs e)
	{
		SaveFileDialog dlg = new SaveFileDialog();
		dlg.Filter = StringRes.SaveLogFilter;
		if (dlg.ShowDialog() == true)
			using (var s = dlg.OpenFile())
				ApplicationLogger.SaveLogToFile(s);
	}

	/// <summary>
	/// Focus is deferred through the dispatcher so it runs after loading: first the browser plugin,
	/// then this window.
	/// </summary>
	private void windowLoaded(object sender, RoutedEventArgs e)
	{
		App.Dispatcher.BeginInvoke(
			delegate
			{
				HtmlPage.Plugin.Focus();
				this.Focus();
			});
	}

	private void okButtonClicked(object sender, RoutedEventArgs e)
	{
		this.DialogResult = true;
	}

	/// <summary>
	/// Only the first time the window gets focus is focus moved to OK. Later focus changes are left
	/// alone.
	/// </summary>
	private void windowGotFocus(object sender, RoutedEventArgs e)
	{
		if (_firstFocus)
		{
			_firstFocus = false;
			HtmlPage.Plugin.Focus();
			OkButton.Focus();
		}
	}
} // class UnexpectedErrorChildWindow : ChildWindow
} // namespace Torlatix.WelleLia.WebStations.Scanning
