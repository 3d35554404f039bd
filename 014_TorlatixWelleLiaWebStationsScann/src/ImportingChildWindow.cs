/*
 * Loads the import dialog's XAML layout into this partial class and looks up its named message
 * text block and OK button, so the other half of the class can use them.
 */
#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.Scanning {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Media.Animation;
    
    
    public partial class ImportingChildWindow : System.Windows.Controls.ChildWindow {
        
        internal System.Windows.Controls.TextBlock _messageTextBlock;
        
        internal System.Windows.Controls.Button OkButton;
        
        /// <summary>
        /// Makes InitializeComponent run only once; a second call returns before it reloads the
        /// layout or looks the fields up again.
        /// </summary>
        private bool _contentLoaded;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Windows.Application.LoadComponent(this, new System.Uri("/Scanning;component/Dialogs/ImportingChildWindow.xaml", System.UriKind.Relative));
            this._messageTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("_messageTextBlock")));
            this.OkButton = ((System.Windows.Controls.Button)(this.FindName("OkButton")));
        }
    }
}

#pragma warning restore 1591
