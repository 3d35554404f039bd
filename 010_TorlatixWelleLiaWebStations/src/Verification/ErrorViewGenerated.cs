/*
 * Declares the named elements of the ErrorView layout and loads that layout from its component
 * resource. InitializeComponent looks up each element by name with FindName and stores it in the
 * field that the other part of the class uses.
 */
using System;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    // original file: ErrorView/ErrorView.xaml
	public partial class ErrorView : UserControl
	{
        /// <summary>
        /// Each field stays null until InitializeComponent runs. If a name is missing from the
        /// layout, FindName returns null and casting null succeeds, so that field stays null.
        /// </summary>
        internal System.Windows.Controls.Grid ErrorViewGrid;
        internal System.Windows.Controls.ScrollViewer ErrorViewScroll;
        internal System.Windows.Controls.StackPanel ErrorsPanel;
        internal System.Windows.Controls.Primitives.ScrollBar ErrorViewScrollBar;
        internal System.Windows.Controls.Primitives.ToggleButton UnmatchedErrorToggleButton;
        internal System.Windows.Controls.Border UnmatchedErrorBorder;
        internal System.Windows.Controls.TextBlock UnmatchedErrorCountTextBlock;
        internal System.Windows.Controls.Primitives.ToggleButton AssemblingErrorToggleButton;
        internal System.Windows.Controls.Border AssemblingErrorBorder;
        internal System.Windows.Controls.TextBlock AssemblingErrorCountTextBlock;
        internal System.Windows.Controls.Primitives.ToggleButton FormatErrorToggleButton;
        internal System.Windows.Controls.Border FormatErrorBorder;
        internal System.Windows.Controls.TextBlock FormatErrorCountTextBlock;
        internal System.Windows.Controls.Primitives.ToggleButton RuleErrorToggleButton;
        internal System.Windows.Controls.Border RuleErrorBorder;
        internal System.Windows.Controls.TextBlock RuleErrorCountTextBlock;
        /// <summary>
        /// The flag is set before LoadComponent, so a second call returns at once, even if the
        /// first call failed partway.
        /// </summary>
        private bool _contentLoaded;

		[System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Windows.Application.LoadComponent(this, new System.Uri("/DocumentEditor;component/ErrorView/ErrorView.xaml", System.UriKind.Relative));
            this.ErrorViewGrid = ((System.Windows.Controls.Grid)(this.FindName("ErrorViewGrid")));
            this.ErrorViewScroll = ((System.Windows.Controls.ScrollViewer)(this.FindName("ErrorViewScroll")));
            this.ErrorsPanel = ((System.Windows.Controls.StackPanel)(this.FindName("ErrorsPanel")));
            this.ErrorViewScrollBar = ((System.Windows.Controls.Primitives.ScrollBar)(this.FindName("ErrorViewScrollBar")));
            this.UnmatchedErrorToggleButton = ((System.Windows.Controls.Primitives.ToggleButton)(this.FindName("UnmatchedErrorToggleButton")));
            this.UnmatchedErrorBorder = ((System.Windows.Controls.Border)(this.FindName("UnmatchedErrorBorder")));
            this.UnmatchedErrorCountTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("UnmatchedErrorCountTextBlock")));
            this.AssemblingErrorToggleButton = ((System.Windows.Controls.Primitives.ToggleButton)(this.FindName("AssemblingErrorToggleButton")));
            this.AssemblingErrorBorder = ((System.Windows.Controls.Border)(this.FindName("AssemblingErrorBorder")));
            this.AssemblingErrorCountTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("AssemblingErrorCountTextBlock")));
            this.FormatErrorToggleButton = ((System.Windows.Controls.Primitives.ToggleButton)(this.FindName("FormatErrorToggleButton")));
            this.FormatErrorBorder = ((System.Windows.Controls.Border)(this.FindName("FormatErrorBorder")));
            this.FormatErrorCountTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("FormatErrorCountTextBlock")));
            this.RuleErrorToggleButton = ((System.Windows.Controls.Primitives.ToggleButton)(this.FindName("RuleErrorToggleButton")));
            this.RuleErrorBorder = ((System.Windows.Controls.Border)(this.FindName("RuleErrorBorder")));
            this.RuleErrorCountTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("RuleErrorCountTextBlock")));
        }
	}
}
