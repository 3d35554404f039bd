/*
 * Rotates a list of pages one at a time by calling the host page's script function
 * CurrentBatch_RotatePage from a DispatcherTimer, and moves a progress bar after each page. Loaded
 * sets up the bar and hooks the timer and GotFocus, so the timer first starts when the window gets
 * focus. Each tick stops the timer, sends the first remaining id, removes it and restarts the
 * timer. The window closes when the list is empty or when a call fails.
 */
using System.Windows.Controls;
using System.Windows;
using System.Windows.Controls.Primitives;
using System.Collections.Generic;
using System;
using System.Windows.Threading;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.Scanning;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class PageProcessProgressChildWindow : ChildWindow
    {
        /// <summary>
        /// Count of ids at construction, used for the bar maximum and to tell the first call apart.
        /// </summary>
        int totalSize; 
        List<Int32> selIDs; //id выбранных страниц
        int angle; //угол поворота

        public PageProcessProgressChildWindow( List<Int32> _selIDs, int _angle )
        {
            // The caller's list itself is kept and emptied with RemoveAt as pages finish.
            selIDs = _selIDs;
            totalSize = selIDs.Count;
            angle = _angle;
            InitializeComponent();
            this.Loaded += new RoutedEventHandler( PageProcessProgressChildWindow_Loaded );
        }
       
        private DispatcherTimer timer = new DispatcherTimer(); 

        private void timer_Tick( object sender, EventArgs e )
        {
            timer.Stop();
            // The first tick waits the 100 ms set in Loaded; later ticks use 20 ms.
            timer.Interval = new TimeSpan(0,0,0,0, 20);
            if ( selIDs.Count > 0 )
            {
                try
                {
                    // The third argument is true only for the first page, while no id has been
                    // removed yet.
                    HtmlPage.Window.Invoke( "CurrentBatch_RotatePage", selIDs[0], angle, selIDs.Count == totalSize ); 
                }
                catch ( Exception error )
                {
                    // A failed call closes the window and leaves the failing id and those after it
                    // unprocessed.
                    this.Close();
                    App.ShowLastScanPluginError( error, false ); 
                    return;
                }              
                selIDs.RemoveAt( 0 );
                progressBar.Value += 1;
                // The arguments are pages done and pages left; for 5 pages after two calls they
                // are 2 and 3.
                progressTextBlock.Text = String.Format(StringRes.PageProcessProgress, progressBar.Value, totalSize - progressBar.Value); 
            }  
            //если все страницы обработаны
            if ( selIDs.Count == 0 )
            {
                this.Close();
                return;
            }

            timer.Start();
        }

        private void PageProcessProgressChildWindow_Loaded( object sender, RoutedEventArgs e )
        {
            this.HasCloseButton = false;
            this.progressBar.Minimum = 0;
            this.progressBar.Maximum = totalSize;
            this.progressBar.Value = 0;
            progressTextBlock.Text = String.Format(StringRes.PageProcessProgress, 0, totalSize);

            timer.Interval = new TimeSpan(0,0,0,0, 100);
            timer.Tick += new EventHandler( timer_Tick );
            // The timer is started on focus rather than here, so no page is sent before the window
            // has focus.
            this.GotFocus += new RoutedEventHandler( PageProcessProgressChildWindow_GotFocus );           
        }

        private void PageProcessProgressChildWindow_GotFocus( object sender, RoutedEventArgs e )
        {
            timer.Start();
        }
    }
}
