/*
 * Loads the control's XAML markup and binds each named element in it to the matching internal
 * field, so the code-behind half of DocumentControl can reach the border, selection checkbox,
 * title and error-count text blocks, icons and the page thumbnail panel directly. The
 * _contentLoaded flag makes InitializeComponent run its body only once; later calls return at
 * once. All these fields stay null until InitializeComponent has run, which is why the
 * DocumentControl constructor calls it before touching any of them.
 */
#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.TaskView {
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    
    
    public partial class DocumentControl : System.Windows.Controls.UserControl {
        
        internal System.Windows.Controls.Border FocusBorder;
        
        internal System.Windows.Controls.CheckBox SelectionCheckBox;
        
        internal System.Windows.Controls.TextBlock IndexTextBlock;
        
        internal System.Windows.Controls.TextBlock TemplateNameTextBlock;
        
        internal System.Windows.Controls.ToolTip TemplateToolTip;
        
        internal System.Windows.Controls.TextBlock ToolTipTextBlock;
        
        internal System.Windows.Controls.TextBlock ChangedTextBlock;
        
        internal System.Windows.Controls.Image AssemblingErrorImage;
        
        internal System.Windows.Controls.TextBlock AssemblingErrorTextBlock;
        
        internal System.Windows.Controls.Image RuleErrorImage;
        
        internal System.Windows.Controls.TextBlock RuleErrorTextBlock;
        
        internal System.Windows.Controls.Image FormatErrorImage;
        
        internal System.Windows.Controls.TextBlock FormatErrorTextBlock;
        
        internal System.Windows.Controls.Image UnmatchedErrorImage;
        
        internal System.Windows.Controls.TextBlock UnmatchedErrorTextBlock;
        
        internal System.Windows.Controls.Image UncertaintyImage;
        
        internal System.Windows.Controls.TextBlock UncertaintyTextBlock;
        
        internal System.Windows.Controls.TextBlock AssemblingErrorsTextBlock;
        
        internal Torlatix.WelleLia.WebStations.TaskView.WrapPanel PageThumbnailPanel;
        
        /// <summary>
        /// Set to true before LoadComponent runs, so even when loading throws, a repeated
        /// InitializeComponent call returns early instead of loading the markup a second time.
        /// </summary>
        private bool _contentLoaded;
        
        /// <summary>
        /// InitializeComponent
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Windows.Application.LoadComponent(this, new System.Uri("/DocumentEditor;component/TaskView/DocumentControl.xaml", System.UriKind.Relative));
            this.FocusBorder = ((System.Windows.Controls.Border)(this.FindName("FocusBorder")));
            this.SelectionCheckBox = ((System.Windows.Controls.CheckBox)(this.FindName("SelectionCheckBox")));
            this.IndexTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("IndexTextBlock")));
            this.TemplateNameTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("TemplateNameTextBlock")));
            this.TemplateToolTip = ((System.Windows.Controls.ToolTip)(this.FindName("TemplateToolTip")));
            this.ToolTipTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("ToolTipTextBlock")));
            this.ChangedTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("ChangedTextBlock")));
            this.AssemblingErrorImage = ((System.Windows.Controls.Image)(this.FindName("AssemblingErrorImage")));
            this.AssemblingErrorTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("AssemblingErrorTextBlock")));
            this.RuleErrorImage = ((System.Windows.Controls.Image)(this.FindName("RuleErrorImage")));
            this.RuleErrorTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("RuleErrorTextBlock")));
            this.FormatErrorImage = ((System.Windows.Controls.Image)(this.FindName("FormatErrorImage")));
            this.FormatErrorTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("FormatErrorTextBlock")));
            this.UnmatchedErrorImage = ((System.Windows.Controls.Image)(this.FindName("UnmatchedErrorImage")));
            this.UnmatchedErrorTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("UnmatchedErrorTextBlock")));
            this.UncertaintyImage = ((System.Windows.Controls.Image)(this.FindName("UncertaintyImage")));
            this.UncertaintyTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("UncertaintyTextBlock")));
            this.AssemblingErrorsTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("AssemblingErrorsTextBlock")));
            this.PageThumbnailPanel = ((Torlatix.WelleLia.WebStations.TaskView.WrapPanel)(this.FindName("PageThumbnailPanel")));
        }
    }
}

#pragma warning restore 1591
