namespace Torlatix.WelleLia.WebStations.Verification {
    using System;
    
    
    public partial class DocumentEditorPage : System.Windows.Controls.UserControl {
        
        internal System.Windows.Controls.Grid RootGrid;
        
        internal System.Windows.Controls.Grid HeaderGrid;
        
        internal System.Windows.Controls.TextBlock ProjectTextBlock;
        
        internal System.Windows.Controls.TextBlock SelectProjectTextBlock;
        
        internal System.Windows.Controls.TextBlock UserTextBlock;
        
        internal System.Windows.Controls.TextBlock LogOffTextBlock;
        
        internal System.Windows.Controls.HyperlinkButton SettingsButton;
        
        internal System.Windows.Controls.Grid DocumentPanel;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton PrevErrorButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton NextErrorButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton PreviousDocumentButton;
        
        internal System.Windows.Controls.TextBlock DocumentNameTextBlock;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton NextDocumentButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton CloseButton;
        
        internal System.Windows.Controls.Grid ToolbarPanel;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton UndoButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton RedoButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton CheckRulesButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton ConfirmButton;
        
        internal System.Windows.Controls.Border TableExtraToolBar;
        
        internal System.Windows.Controls.Border CopyCellToolBar;
        
        internal System.Windows.Controls.Border CopyRowToolBar;
        
        internal System.Windows.Controls.Border TableToolBar;
        
        internal System.Windows.Controls.Border GroupToolBar;
        
        internal System.Windows.Controls.StackPanel UseForMatchingPanel;
        
        internal System.Windows.Controls.Border UseForTrainingButton;
        
        internal System.Windows.Controls.Image UseForTrainingButtonIcon;
        
        internal System.Windows.Controls.TextBlock UseForTrainingButtonText;
        
        internal System.Windows.Controls.Border UseForMatchingTipPanel;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton OptionsButton;
        
        internal Torlatix.WelleLia.WebStations.Verification.ToolbarButton LayoutButton;
        
        internal System.Windows.Controls.Grid ViewGrid;
        
        internal System.Windows.Controls.RowDefinition FirstViewRow;
        
        internal System.Windows.Controls.RowDefinition SecondViewRow;
        
        internal System.Windows.Controls.ColumnDefinition FirstViewColumn;
        
        internal System.Windows.Controls.ColumnDefinition SecondViewColumn;
        
        internal Torlatix.WelleLia.WebStations.Verification.FieldView FieldViewControl;
        
        internal Torlatix.WelleLia.WebStations.Verification.ErrorView ErrorViewControl;
        
        internal System.Windows.Controls.Grid RegionViewControlGrid;
        
        internal System.Windows.Controls.RowDefinition PoItemsRow;
        
        internal System.Windows.Controls.Border POItemsTitle;
        
        internal System.Windows.Controls.TextBlock POItemsTitleText;
        
        internal System.Windows.Controls.DataGrid POItemsGrid;
        
        internal System.Windows.Controls.GridSplitter POItemsSplitter;
        
        internal Torlatix.WelleLia.WebStations.Verification.RegionView RegionViewControl;
        
        internal System.Windows.Controls.GridSplitter VerticalSplitter;
        
        internal System.Windows.Controls.GridSplitter HorizontalSplitter;
        
        internal System.Windows.Controls.StackPanel TORLATIXFooter;
        
        private bool _contentLoaded;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public void InitializeComponent() {
            if (_contentLoaded) {
                return;
            }
            _contentLoaded = true;
            System.Windows.Application.LoadComponent(this, new System.Uri("/DocumentEditor;component/DocumentEditorPage.xaml", System.UriKind.Relative));
            this.RootGrid = ((System.Windows.Controls.Grid)(this.FindName("RootGrid")));
            this.HeaderGrid = ((System.Windows.Controls.Grid)(this.FindName("HeaderGrid")));
            this.ProjectTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("ProjectTextBlock")));
            this.SelectProjectTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("SelectProjectTextBlock")));
            this.UserTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("UserTextBlock")));
            this.LogOffTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("LogOffTextBlock")));
            this.SettingsButton = ((System.Windows.Controls.HyperlinkButton)(this.FindName("SettingsButton")));
            this.DocumentPanel = ((System.Windows.Controls.Grid)(this.FindName("DocumentPanel")));
            this.PrevErrorButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("PrevErrorButton")));
            this.NextErrorButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("NextErrorButton")));
            this.PreviousDocumentButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("PreviousDocumentButton")));
            this.DocumentNameTextBlock = ((System.Windows.Controls.TextBlock)(this.FindName("DocumentNameTextBlock")));
            this.NextDocumentButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("NextDocumentButton")));
            this.CloseButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("CloseButton")));
            this.ToolbarPanel = ((System.Windows.Controls.Grid)(this.FindName("ToolbarPanel")));
            this.UndoButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("UndoButton")));
            this.RedoButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("RedoButton")));
            this.CheckRulesButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("CheckRulesButton")));
            this.ConfirmButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("ConfirmButton")));
            this.TableExtraToolBar = ((System.Windows.Controls.Border)(this.FindName("TableExtraToolBar")));
            this.CopyCellToolBar = ((System.Windows.Controls.Border)(this.FindName("CopyCellToolBar")));
            this.CopyRowToolBar = ((System.Windows.Controls.Border)(this.FindName("CopyRowToolBar")));
            this.TableToolBar = ((System.Windows.Controls.Border)(this.FindName("TableToolBar")));
            this.GroupToolBar = ((System.Windows.Controls.Border)(this.FindName("GroupToolBar")));
            this.UseForMatchingPanel = ((System.Windows.Controls.StackPanel)(this.FindName("UseForMatchingPanel")));
            this.UseForTrainingButton = ((System.Windows.Controls.Border)(this.FindName("UseForTrainingButton")));
            this.UseForTrainingButtonIcon = ((System.Windows.Controls.Image)(this.FindName("UseForTrainingButtonIcon")));
            this.UseForTrainingButtonText = ((System.Windows.Controls.TextBlock)(this.FindName("UseForTrainingButtonText")));
            this.UseForMatchingTipPanel = ((System.Windows.Controls.Border)(this.FindName("UseForMatchingTipPanel")));
            this.OptionsButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("OptionsButton")));
            this.LayoutButton = ((Torlatix.WelleLia.WebStations.Verification.ToolbarButton)(this.FindName("LayoutButton")));
            this.ViewGrid = ((System.Windows.Controls.Grid)(this.FindName("ViewGrid")));
            this.FirstViewRow = ((System.Windows.Controls.RowDefinition)(this.FindName("FirstViewRow")));
            this.SecondViewRow = ((System.Windows.Controls.RowDefinition)(this.FindName("SecondViewRow")));
            this.FirstViewColumn = ((System.Windows.Controls.ColumnDefinition)(this.FindName("FirstViewColumn")));
            this.SecondViewColumn = ((System.Windows.Controls.ColumnDefinition)(this.FindName("SecondViewColumn")));
            this.FieldViewControl = ((Torlatix.WelleLia.WebStations.Verification.FieldView)(this.FindName("FieldViewControl")));
            this.ErrorViewControl = ((Torlatix.WelleLia.WebStations.Verification.ErrorView)(this.FindName("ErrorViewControl")));
            this.RegionViewControlGrid = ((System.Windows.Controls.Grid)(this.FindName("RegionViewControlGrid")));
            this.PoItemsRow = ((System.Windows.Controls.RowDefinition)(this.FindName("PoItemsRow")));
            this.POItemsTitle = ((System.Windows.Controls.Border)(this.FindName("POItemsTitle")));
            this.POItemsTitleText = ((System.Windows.Controls.TextBlock)(this.FindName("POItemsTitleText")));
            this.POItemsGrid = ((System.Windows.Controls.DataGrid)(this.FindName("POItemsGrid")));
            this.POItemsSplitter = ((System.Windows.Controls.GridSplitter)(this.FindName("POItemsSplitter")));
            this.RegionViewControl = ((Torlatix.WelleLia.WebStations.Verification.RegionView)(this.FindName("RegionViewControl")));
            this.VerticalSplitter = ((System.Windows.Controls.GridSplitter)(this.FindName("VerticalSplitter")));
            this.HorizontalSplitter = ((System.Windows.Controls.GridSplitter)(this.FindName("HorizontalSplitter")));
            this.TORLATIXFooter = ((System.Windows.Controls.StackPanel)(this.FindName("TORLATIXFooter")));
        }
    }
}
