/*
 * A list cell that shows a batch's priority icon, its name as a link and a one-line description.
 * Clicking the link first runs the page script `ScanPlugin_VerifyLicense`, then opens the batch
 * through browser page-script calls and switches the main page to the current batch view. A batch
 * with a negative ID takes a detour: a waiting window is shown, and a 500 ms timer tick turns the
 * batch's rescan task into a batch ID before opening it. The batch is kept in `Tag`, where the
 * click and tick handlers read it back.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Windows.Browser;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
{
	public partial class BatchNameColumnContent : UserControl
	{
		/// <summary>
		/// Opaque blue used for the name text when the link is enabled.
		/// </summary>
		static private Color activeLinkColor = Color.FromArgb(255, 0, 102, 204);

		/// <summary>
		/// One-shot timer: the click starts it only for a batch without an ID, and the tick stops
		/// it at once, so the rescan task is processed once per click.
		/// </summary>
		DispatcherTimer receiveTaskTimer = new DispatcherTimer();

		public BatchNameColumnContent( Batch batch )
		{
			InitializeComponent();
			// Both the click handler and the timer tick cast `Tag` back to `Batch`, so it must
			// stay a `Batch`.
			Tag = batch;

			// For `Normal` or an unlisted priority the path is an empty string.
			BitmapImage priorityIconSource = new BitmapImage( new Uri( getPriorityIconPath( batch.Priority ), UriKind.Relative ) );
			PriorityIcon.Source = priorityIconSource;
			ToolTipService.SetToolTip( PriorityIcon, getPriorityToolTip( batch.Priority ) );

			BatchLinkText.Text = batch.Name;
			// Only these four stages activate the link; in any other stage it stays disabled, with
			// default styling and no link tooltip.
			bool isBatchOpenable = batch.Stage == Batch.BatchStage.Rescan || batch.Stage == Batch.BatchStage.Ready || batch.Stage == Batch.BatchStage.Failed || batch.Stage == Batch.BatchStage.Uploaded;
			if ( isBatchOpenable )
			{
				BatchLinkText.TextDecorations = TextDecorations.Underline;
				BatchLinkText.Foreground = new SolidColorBrush( activeLinkColor );
				// A negative `RescanTaskID` means there is no rescan task, so the tooltip offers
				// to open the batch rather than the task.
				ToolTipService.SetToolTip( BatchLink, batch.RescanTaskID < 0 ? StringRes.OpenBatch : StringRes.OpenTask );
			}
			BatchLink.IsEnabled = isBatchOpenable;
			// Flattens the text to one line: CR becomes a space and LF is dropped, so "a\r\nb"
			// shows as "a b". The tooltip keeps the full comment.
			DescriptionText.Text = batch.Comment.Replace( "\r", " " ).Replace( "\n", "" );
			ToolTipService.SetToolTip( DescriptionText, batch.Comment );

			receiveTaskTimer.Interval = new TimeSpan( 0, 0, 0, 0, 500 );
			// The handler is attached once here, so restarting the timer on later clicks does not
			// add more handlers.
			receiveTaskTimer.Tick += new EventHandler( receiveTaskTimer_Tick );
		}

		string getPriorityIconPath( Batch.Priorities priority )
		{
			switch ( priority )
			{
				case Batch.Priorities.Lowest:
					return "../Images/PriorityLowest.png";
				case Batch.Priorities.Low:
					return "../Images/PriorityLow.png";
				case Batch.Priorities.Normal:
					return "";
				case Batch.Priorities.High:
					return "../Images/PriorityHigh.png";
				case Batch.Priorities.Highest:
					return "../Images/PriorityHighest.png";
				default:
					return "";
			}
		}

		private string getPriorityToolTip( Batch.Priorities priority )
		{
			switch ( priority )
			{
				case Batch.Priorities.Lowest:
					return StringRes.LowestPriority;
				case Batch.Priorities.Low:
					return StringRes.LowPriority;
				case Batch.Priorities.Normal:
					return StringRes.NormalPriority;
				case Batch.Priorities.High:
					return StringRes.HighPriority;
				case Batch.Priorities.Highest:
					return StringRes.HighestPriority;
				default:
					return "";
			}
		}

		/// <summary>
		/// A failed license check is reported, but the open still goes ahead.
		/// </summary>
		private void BatchLink_Click( object sender, RoutedEventArgs evt )
		{
			try
			{
				HtmlPage.Window.Invoke( "ScanPlugin_VerifyLicense" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
			Batch batch = (Batch) Tag;
			// A negative ID means the batch must first be created from its rescan task, which the
			// timer tick does.
			if ( batch.ID < 0 )
			{
				App.ShowWaitingWindow( StringRes.ReceivingTask );
				receiveTaskTimer.Start();
			}
			else
			{
				try
				{
					HtmlPage.Window.Invoke( "ScanPlugin_OpenBatch", batch.ID );
				}
				catch ( Exception exc )
				{
					App.ShowLastScanPluginError( exc, true );
				}
				(Application.Current.RootVisual as MainPage).ShowCurrentBatch();
			}
		}

		private void receiveTaskTimer_Tick( object sender, EventArgs evt )
		{
			// Stop first so a slow script call cannot cause a second tick.
			receiveTaskTimer.Stop();
			try
			{
				Batch batch = (Batch) Tag;
				// Page-script numbers arrive as `double` and are narrowed to `int`. Storing the ID
				// on the batch means a later click takes the direct open path.
				batch.ID = (int) (double) HtmlPage.Window.Invoke( "ScanPlugin_ProcessRescanTask", batch.RescanTaskID );
				HtmlPage.Window.Invoke( "ScanPlugin_OpenBatch", batch.ID );
			}
			catch ( Exception exc )
			{
				// On failure the waiting window is hidden before the error is shown. The hide
				// after the catch and `ShowCurrentBatch` still run afterwards.
				App.HideWaitingWindow();
				App.ShowLastScanPluginError( exc, true );
			}
			App.HideWaitingWindow();
			(Application.Current.RootVisual as MainPage).ShowCurrentBatch();
		}

		private void button_MouseEnter( object sender, MouseEventArgs e )
		{
			((Border) sender).Background = new SolidColorBrush( Color.FromArgb( 255, 176, 207, 233 ) ); // Used in ribbon
		}

		private void button_MouseLeave( object sender, MouseEventArgs e )
		{
			((Border) sender).Background = new SolidColorBrush( Colors.Transparent );
		}
	}
}
