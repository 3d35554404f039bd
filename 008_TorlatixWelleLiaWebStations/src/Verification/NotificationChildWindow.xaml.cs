/*
 * Shows a message in a child window that closes itself when its lifetime runs out or when Escape
 * is pressed. The timer starts only once the window has loaded, so the lifetime counts from when
 * the window is shown.
 */
using System;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class NotificationChildWindow : System.Windows.Controls.ChildWindow
    {
        DispatcherTimer _closeTimer = new DispatcherTimer();

        public NotificationChildWindow( string message, int lifetimeInMilliseconds )
        {
            InitializeComponent();
            MessageTextBlock.Text = message;
            _closeTimer.Interval = TimeSpan.FromMilliseconds( lifetimeInMilliseconds );
            _closeTimer.Tick += new EventHandler( closeTimerFired );
            this.Loaded += new RoutedEventHandler( windowLoaded );
            this.KeyDown += new KeyEventHandler( keyPressed );
        }

        void closeTimerFired( object sender, EventArgs e )
        {
            // Stopping the timer first keeps it from ticking again and calling Close a second
            // time.
            _closeTimer.Stop();
            Close();
        }

        void windowLoaded( object sender, EventArgs e )
        {
            _closeTimer.Start();
            // Focus is requested through the dispatcher so that the window gets keyboard input,
            // which keyPressed needs in order to see Escape.
            App.Dispatcher.BeginInvoke( () => { Focus(); } );
        }

        void keyPressed( object sender, KeyEventArgs e )
        {
            if( e.Key == Key.Escape ) {
                _closeTimer.Stop();
                Close();
            }
        }
    }
}
