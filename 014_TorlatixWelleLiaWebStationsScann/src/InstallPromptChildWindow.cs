/*
 * Loads the install prompt's XAML layout and binds its named text blocks, hyperlink buttons and
 * buttons to fields for the rest of the class.
 */
#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.Scanning {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Media.Animation;
    
    
    public partial class InstallPromptChildWindow : System.Windows.Controls.ChildWindow {
        
        internal System.Windows.Controls.TextBlock _messageTextBlock;
        
        internal System.Windows.Controls.HyperlinkButton InstallButton;
        
        internal System.Windows.Controls.TextBlock BatchLinkText;
        
        internal System.Windows.Controls.TextBlock _subTextBlock;
        
        internal System.Windows.Controls.HyperlinkButton SwitchButton;
        
        internal System.Windows.Controls.TextBlock SwitchText;
        
        internal System.Windows.Controls.Button RefreshButton;
        
        internal System.Windows.Controls.Button ReturnButton;
        
        /// <summary>
        /// Set on the first InitializeComponent call so that later calls return without loading the
        /// layout again.
        /// </summary>
        private bool _contentLoaded;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Windows.Application.LoadComponent(this, new System.Uri("/Scanning;component/Dialogs/InstallPromptChildWindow.xaml", System.UriKind.Relative));
            this._messageTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("_messageTextBlock")));
            this.InstallButton = ((System.Windows.Controls.HyperlinkButton)(this.FindName("InstallButton")));
            this.BatchLinkText = ((System.Windows.Controls.TextBlock)(this.FindName("BatchLinkText")));
            this._subTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("_subTextBlock")));
            this.SwitchButton = ((System.Windows.Controls.HyperlinkButton)(this.FindName("SwitchButton")));
            this.SwitchText = ((System.Windows.Controls.TextBlock)(this.FindName("SwitchText")));
            this.RefreshButton = ((System.Windows.Controls.Button)(this.FindName("RefreshButton")));
            this.ReturnButton = ((System.Windows.Controls.Button)(this.FindName("ReturnButton")));
        }
    }
}

#pragma warning restore 1591
