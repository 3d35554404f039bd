using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Child window used to display notification messages
	/// </summary>	
	public partial class NotificationChildWindow
	{
		DispatcherTimer _closeTimer = new DispatcherTimer();

		public NotificationChildWindow(string message,int lifetimeInMilliseconds)
		{
			InitializeComponent();

			MessageTextBlock.Text = message;
			// The countdown only starts when the window has loaded, so the lifetime is counted
			// from display, not from construction.
			_closeTimer.Interval = TimeSpan.FromMilliseconds(lifetimeInMilliseconds);
			_closeTimer.Tick +=closeTimerFired;
			Loaded += windowLoaded;
			KeyDown+=keyPressed;
		}

		private void closeTimerFired(object sender,EventArgs e)
		{
			_closeTimer.Stop();
			Close();
		}

		private void windowLoaded(object sender, EventArgs e)
		{
			_closeTimer.Start();
			// Deferred so the window can take focus after loading, which lets Escape reach
			// keyPressed.
			Dispatcher.BeginInvoke(()=>Focus());
		}

	    private void keyPressed(object sender, KeyEventArgs e)
	    {
            // Escape closes the window before the timer does; the timer is stopped here.
            if (e.Key == Key.Escape)
            {
                _closeTimer.Stop();
                Close();
            }
	    }
	}
}
