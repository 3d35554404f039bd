/*
 * Shows a document field as a grid table and lets the user hide columns for that table. Grid row 0
 * holds one header per template child column, and each later grid row shows one descendant of the
 * field. The set of hidden column ids is loaded from isolated storage in the constructor. It is
 * toggled from a right-click popup menu, saved back, and applied by UpdateColumnVisibility, which
 * keeps a user-hidden column shown while any of its text cells holds text. Add and delete events
 * from the field shift grid rows and the RowIndex of child controls so that grid row stays equal
 * to descendant index plus one.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.IsolatedStorage;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Documents;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Grid columns follow the order of the template's children, invisible children included, so a
    /// column index means the same position in ChildGrid.ColumnDefinitions, in the menu's Tag
    /// values and in columnsContainer.Children.ToArray().
    /// </summary>
    public class TableControl : GroupControl
    {
        /// <summary>
        /// Ids of template child fields the user chose to hide; a hidden column is still shown if
        /// one of its text cells has text.
        /// </summary>
        public readonly HashSet<int> HideableColumnIds = new HashSet<int>();
        public readonly ControlFontDesc FontDescription;

        /// <summary>
        /// Header text blocks, kept so UpdateFieldTextSize can reapply the font to every header.
        /// </summary>
        private List<TextBlock> _columnHeaders = new List<TextBlock>();
        /// <summary>
        /// Header cell borders, recoloured together for focus and hover.
        /// </summary>
        private List<Border> _headerBorders = new List<Border>();
        /// <summary>
        /// One shared timer for the delayed scroll in UpdateColumnVisibility; each call attaches a
        /// handler that removes itself when the timer fires.
        /// </summary>
        private System.Windows.Threading.DispatcherTimer _scrollTimer = new System.Windows.Threading.DispatcherTimer();

        public TableControl( DocumentField field, FieldControl parent, bool skipControlAdding = false, string title = null, bool bigTitle = false, ControlFontDesc fontDescription = null, HashSet<int> hideableColumnIds = null, VerificationDocument _document = null )
            : base( field, parent, skipControlAdding, title, bigTitle, true, false, _document )
        {
            FontDescription = fontDescription;

            // These subscriptions keep the grid rows in step with the field's descendants; Clear
            // removes them again.
            field.DescendantDeleting += new EventHandler<DescedantEventArgs>( tableDescendantDeleting );
            field.DescendantAdded += new EventHandler<DescedantEventArgs>( tableDescendantAdded );

            // A passed set replaces the default one by reference, so later loads and toggles
            // change the caller's set as well.
            if ( hideableColumnIds != null )
                HideableColumnIds = hideableColumnIds;
            
            try
            {
                using ( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    VerificationDocument document = Field.Root.Document;
                    // The file name joins "tbhc_", the formatted project/template/version name and
                    // the field id chain, so each table in each template version keeps its own
                    // hidden-column list; switchColumnVisibility builds the same name when saving.
                    string filename = VerificationDocumentLoader.combinePath( NonLocalizedStrings.TemplateDirectory,
                        document.Information.DatabaseGuid,
                        "tbhc_" + string.Format( NonLocalizedStrings.TemplateNameFormat, document.Information.ProjectId,
                            document.Template.Id, document.Template.Version ) + generateFieldIdSuffix( Field ) );

                    if ( storage.FileExists( filename ) )
                    {
                        using ( IsolatedStorageFileStream stream = storage.OpenFile( filename, FileMode.Open, FileAccess.Read ) )
                        using ( StreamReader reader = new StreamReader( stream ) )
                        {
                            // Only the first line is read: the ids joined with ';' by
                            // switchColumnVisibility.
                            string idListString = reader.ReadLine();
                            reader.Close();

                            // Stored ids replace any passed or default ids rather than adding to
                            // them.
                            HideableColumnIds.Clear();
                            // Empty pieces, such as those from a trailing ';', are skipped. A
                            // non-numeric piece makes int.Parse throw, and an empty file makes
                            // ReadLine return null; either case lands in the catch below after the
                            // set was already cleared.
                            string[] ids = idListString.Split( new char[] { ';' } );
                            foreach ( string stringId in ids )
                                if ( stringId.Length > 0 )
                                    HideableColumnIds.Add( int.Parse( stringId ) );
                        }
                    }
                }
            }
            catch ( Exception ex )
            {
                ApplicationLogger.WriteExceptionToLog( ex );
            }

            // A right-click on the table's title opens the same column menu as a right-click on a
            // column header.
            GroupNamePanel.MouseRightButtonDown += new MouseButtonEventHandler( mouseRightButtonDown );
        }

        /// <summary>
        /// Builds "_id" segments from the topmost ancestor below the root down to this field. For
        /// example, field 7 whose parent 3 sits directly under the DocumentRoot gives "_3_7", and a
        /// field with no parent or a root parent gives "_7".
        /// </summary>
        private static string generateFieldIdSuffix( DocumentField field )
        {
            return ( field.Parent == null || ( field.Parent is DocumentRoot ) ? "" : generateFieldIdSuffix( field.Parent ) ) + "_" + field.Id.ToString();
        }

        /// <summary>
        /// Builds a popup menu with one row per visible template column: a checkbox that is checked
        /// when the column is not hidden, and a clickable caption, both over a white frame that
        /// highlights on hover. The table becomes the active field first.
        /// </summary>
        void mouseRightButtonDown( object sender, MouseButtonEventArgs e )
        {
            App.DocumentEditor.ActiveField = Field;

            Grid menuGrid = new Grid();

            menuGrid.ColumnDefinitions.Add( new ColumnDefinition() );
            menuGrid.ColumnDefinitions.Last().MinWidth = 18;
            menuGrid.ColumnDefinitions.Last().Width = GridLength.Auto;

            menuGrid.ColumnDefinitions.Add( new ColumnDefinition() );
            menuGrid.ColumnDefinitions.Last().Width = GridLength.Auto;

            TemplateFieldBase columnsContainer = Field.TemplateField;
            if ( columnsContainer.Type == TemplateFieldType.InstanceGroup )
                columnsContainer = ( columnsContainer as TemplateInstanceGroup ).InstanceTemplateField;

            // columnIndex is advanced for every child, shown or not, so the Tag matches the
            // position used by switchColumnVisibility and the grid columns. For example, if child
            // 1 is invisible, child 2 gets Tag 2 and not 1.
            int columnIndex = 0;
            foreach ( TemplateFieldBase childField in columnsContainer.Children )
            {
                if( childField.IsVisible )
                {
                    menuGrid.RowDefinitions.Add( new RowDefinition() );
                    menuGrid.RowDefinitions.Last().Height = GridLength.Auto;

                    Border frame = new Border();
                    frame.Background = ColorTools.WhiteBrush;
                    frame.Cursor = System.Windows.Input.Cursors.Hand;
                    frame.MouseEnter += new MouseEventHandler( frame_MouseEnter );
                    frame.MouseLeave += new MouseEventHandler( frame_MouseLeave );
                    frame.MouseLeftButtonUp += new MouseButtonEventHandler( frame_MouseLeftButtonUp );
                    // The frame carries the column index; the checkbox and caption carry the
                    // frame, and the handlers follow that link to find the index.
                    frame.Tag = columnIndex;
                    Grid.SetRow( frame, menuGrid.RowDefinitions.Count - 1 );
                    Grid.SetColumnSpan( frame, 2 );
                    menuGrid.Children.Add( frame );

                    CheckBox visibilityButton = new CheckBox();
                    visibilityButton.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                    visibilityButton.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                    visibilityButton.IsChecked = !HideableColumnIds.Contains( childField.Id );
                    visibilityButton.Margin = new Thickness( 1 );
                    visibilityButton.Cursor = System.Windows.Input.Cursors.Hand;
                    visibilityButton.MouseEnter += new MouseEventHandler( frame_MouseEnter );
                    visibilityButton.MouseLeave += new MouseEventHandler( frame_MouseLeave );
                    visibilityButton.Click += new RoutedEventHandler( button_Click );
                    visibilityButton.Tag = frame;
                    Grid.SetRow( visibilityButton, menuGrid.RowDefinitions.Count - 1 );
                    Grid.SetColumn( visibilityButton, 0 );
                    menuGrid.Children.Add( visibilityButton );

                    TextBlock fieldName = new TextBlock();
                    fieldName.Foreground = ColorTools.BlackBrush;
                    fieldName.Margin = new Thickness( 3 );
                    fieldName.Text = childField.DisplayName;

                    HyperlinkButton caption = new HyperlinkButton();
                    caption.IsTabStop = false;
                    caption.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    caption.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                    caption.Content = fieldName;
                    caption.MouseEnter += new MouseEventHandler( frame_MouseEnter );
                    caption.MouseLeave += new MouseEventHandler( frame_MouseLeave );
                    caption.Tag = frame;
                    caption.Click += new RoutedEventHandler( button_Click );
                    Grid.SetRow( caption, menuGrid.RowDefinitions.Count - 1 );
                    Grid.SetColumn( caption, 1 );
                    menuGrid.Children.Add( caption );
                }

                columnIndex++;
            }

            ScrollViewer root = new ScrollViewer();
            // The menu scrolls once it is taller than 150 units.
            root.MaxHeight = 150;
            root.BorderBrush = ColorTools.BlackBrush;
            root.BorderThickness = new Thickness( 1 );
            root.Background = ColorTools.WhiteBrush;
            root.Padding = new Thickness( 0 );
            root.Margin = new Thickness( 0 );
            root.Content = menuGrid;

            Popup popup = new Popup() { Tag = true, Child = root };
            Point mousePosition = e.GetPosition( App.ControlTreeRoot.CurrentPage );
            App.ControlTreeRoot.ShowPopupMenu( popup, mousePosition, PopupPlacement.Auto, false );

            // Marks the right-click handled so it goes no further up the element tree.
            e.Handled = true;
        }

        /// <summary>
        /// Used by the checkbox and the caption: reads the index from the frame in their Tag,
        /// closes the menu, then toggles the column.
        /// </summary>
        void button_Click( object sender, RoutedEventArgs e )
        {
            int columnIndex = ( int )( ( sender as FrameworkElement ).Tag as Border ).Tag;
            App.ControlTreeRoot.HideCurrentMenu();
            switchColumnVisibility( columnIndex );
        }

        /// <summary>
        /// A click on the frame itself toggles the column but leaves the menu open.
        /// </summary>
        void frame_MouseLeftButtonUp( object sender, MouseButtonEventArgs e )
        {
            int columnIndex = ( int )( sender as Border ).Tag;
            switchColumnVisibility( columnIndex );
        }

        /// <summary>
        /// Flips the column's id in HideableColumnIds, saves the whole set under the same file name
        /// the constructor reads, and then reapplies visibility for that one column. A failure
        /// while saving is logged, and the change still applies for this session.
        /// </summary>
        void switchColumnVisibility( int index )
        {
            TemplateFieldBase columnsContainer = Field.TemplateField;
            if ( columnsContainer.Type == TemplateFieldType.InstanceGroup )
                columnsContainer = ( columnsContainer as TemplateInstanceGroup ).InstanceTemplateField;
            TemplateFieldBase[] childFields = columnsContainer.Children.ToArray();
            int childId = childFields[ index ].Id;

            if ( HideableColumnIds.Contains( childId ) )
                HideableColumnIds.Remove( childId );
            else
                HideableColumnIds.Add( childId );

            try
            {
                using ( IsolatedStorageFile storage = IsolatedStorageFile.GetUserStoreForApplication() )
                {
                    string dirName = NonLocalizedStrings.TemplateDirectory;
                    // The template directory is created before writing, because OpenFile cannot
                    // create missing directories.
                    if ( !storage.DirectoryExists( dirName ) )
                        storage.CreateDirectory( dirName );

                    VerificationDocument document = Field.Root.Document;

                    string filename = VerificationDocumentLoader.combinePath( dirName,
                        document.Information.DatabaseGuid,
                        "tbhc_" + string.Format( NonLocalizedStrings.TemplateNameFormat, document.Information.ProjectId,
                            document.Template.Id, document.Template.Version ) + generateFieldIdSuffix( Field ) );
                    // The ids are joined with ';' on one line, which the constructor splits on
                    // ';'.
                    string idListString = string.Join( ";", HideableColumnIds.ToArray() );

                    // FileMode.Create overwrites any earlier list, so the file always holds the
                    // full current set.
                    using ( IsolatedStorageFileStream stream = storage.OpenFile( filename, FileMode.Create, FileAccess.Write ) )
                    using ( StreamWriter writer = new StreamWriter( stream ) )
                        writer.WriteLine( idListString );
                }
            }
            catch ( Exception ex )
            {
                ApplicationLogger.WriteExceptionToLog( ex );
            }

            UpdateColumnVisibility( index );
        }

        /// <summary>
        /// The sender is the frame itself, or a checkbox or caption whose Tag is the frame; either
        /// way the frame's background is reset to white.
        /// </summary>
        void frame_MouseLeave( object sender, MouseEventArgs e )
        {
            FrameworkElement element = sender as FrameworkElement;
            Border frame = element.Tag is Border ? element.Tag as Border : element as Border;
            frame.Background = ColorTools.WhiteBrush;
        }

        /// <summary>
        /// Resolves the frame the same way as frame_MouseLeave and highlights it, so hovering over
        /// any part of a menu row highlights the whole row.
        /// </summary>
        void frame_MouseEnter( object sender, MouseEventArgs e )
        {
            FrameworkElement element = sender as FrameworkElement;
            Border frame = element.Tag is Border ? element.Tag as Border : element as Border;
            frame.Background = App.GetXamlBrush( "SettingsButtonBrush" );
        }

        /// <summary>
        /// Detaches the descendant handlers added in the constructor. Removing a new delegate works
        /// because delegates compare equal by target and method.
        /// </summary>
        public void Clear()
        {
            Field.DescendantDeleting -= new EventHandler<DescedantEventArgs>( tableDescendantDeleting );
            Field.DescendantAdded -= new EventHandler<DescedantEventArgs>( tableDescendantAdded );
        }

        /// <summary>
        /// Text sizes and column visibility are applied before the table is placed. Unless
        /// SkipControlAdding is set, the title panel, the bordered grid and the optional add button
        /// are added to the parent grid in that order.
        /// </summary>
        public override void AddControlToParentGrid()
        {
            UpdateFieldTextSize();
            foreach ( FieldControl lineItem in Children )
                lineItem.UpdateFieldTextSize();

            for ( int i = 0; i < ChildGrid.ColumnDefinitions.Count; i++ )
                UpdateColumnVisibility( i );

            if ( !SkipControlAdding )
            {
                FieldControl.AddTwoColumnRowToGrid( GroupNamePanel, ParentGrid, -1 );
                FieldControl.AddTwoColumnRowToGrid( new Border() { Style = App.GetXamlStyle( "TableBorderStyle" ), Child = ChildGrid }, ParentGrid, -1 );
                if ( AddNewItemButton != null )
                    FieldControl.AddTwoColumnRowToGrid( AddNewItemButton, ParentGrid, -1 );
            }
        }

        /// <summary>
        /// The header borders take the focus colour along with the base focus behaviour.
        /// </summary>
        public override void Focus()
        {
            base.Focus();

            foreach ( Border header in _headerBorders )
                header.Background = App.GetXamlBrush( "FocusBorderBrush" );
        }

        public override void FocusLost()
        {
            base.FocusLost();

            foreach ( Border header in _headerBorders )
                header.Background = ColorTools.TransparentBrush;
        }

        /// <summary>
        /// Headers are not child field controls, so their font is set here from FontDescription.
        /// </summary>
        public override void UpdateFieldTextSize()
        {
            base.UpdateFieldTextSize();

            foreach ( TextBlock header in _columnHeaders )
                FieldControl.SetControlFontSize( header, FontDescription, false );
        }

        public void AddRowDefition( RowDefinition row )
        {
            ChildGrid.RowDefinitions.Add( row );
        }

        /// <summary>
        /// Starts with a single Auto-height header row and adds one Auto-width column per template
        /// child. For an instance group, the columns come from its instance template's children.
        /// </summary>
        protected override Grid CreateChildGrid()
        {
            Grid grid = new Grid();
            grid.Loaded += new RoutedEventHandler( grid_Loaded );
            grid.Style = App.GetXamlStyle( "TableGridStyle" );
            grid.RowDefinitions.Add( new RowDefinition() { Height = GridLength.Auto } );

            TemplateFieldBase tableTemplate = Field.TemplateField;
            if ( tableTemplate.Type == TemplateFieldType.InstanceGroup )
                tableTemplate = ( tableTemplate as TemplateInstanceGroup ).InstanceTemplateField;

            foreach ( TemplateFieldBase columnTemplate in tableTemplate.Children )
                createColumnHeader( columnTemplate, grid );

            return grid;
        }

        /// <summary>
        /// Runs only when the table has an image. The grid's parent is the Border made in
        /// AddControlToParentGrid, and it is left-aligned here. The image border shows only while
        /// the table is expanded and findFirstMatchedRegion finds a region.
        /// </summary>
        void grid_Loaded( object sender, RoutedEventArgs e )
        {
            if ( image != null )
            {
                ( ChildGrid.Parent as Border ).HorizontalAlignment = HorizontalAlignment.Left;
                imageBorder.Visibility = IsExpanded && findFirstMatchedRegion() != null ? Visibility.Visible : Visibility.Collapsed;
                showPicture();
            }
        }

        /// <summary>
        /// Places the header in row 0 of the column just added. Right-click opens the column menu,
        /// and left-click makes the table active.
        /// </summary>
        private void createColumnHeader( TemplateFieldBase columnTemplate, Grid grid )
        {
            grid.ColumnDefinitions.Add( new ColumnDefinition() { Width = GridLength.Auto } );

            TextBlock title = new TextBlock();
            title.Style = App.GetXamlStyle( "TableHeaderStyle" );
            title.Text = columnTemplate.DisplayName;
            _columnHeaders.Add( title );

            Border border = new Border();
            border.Style = App.GetXamlStyle( "TableCellBorderStyle" );
            border.Child = title;

            Grid.SetRow( border, 0 );
            Grid.SetColumn( border, grid.ColumnDefinitions.Count - 1 );

            border.MouseRightButtonDown += new MouseButtonEventHandler( mouseRightButtonDown );
            border.MouseLeftButtonDown += new MouseButtonEventHandler( headerClicked );
            border.MouseEnter += new MouseEventHandler( headerMouseOver );
            border.MouseLeave += new MouseEventHandler( headerMouseLeft );
            _headerBorders.Add( border );

            grid.Children.Add( border );
        }

        void headerClicked( object sender, MouseButtonEventArgs e )
        {
            App.DocumentEditor.ActiveField = Field;
            // Marked handled so the click does not reach elements further up the tree.
            e.Handled = true;
        }

        /// <summary>
        /// Hover colouring is skipped while the table is the active field so it does not overwrite
        /// the focus colour set by Focus.
        /// </summary>
        void headerMouseOver( object sender, MouseEventArgs e )
        {
            if ( Field != App.DocumentEditor.ActiveField )
                foreach ( Border header in _headerBorders )
                    header.Background = App.GetXamlBrush( "HighlightBorderBrush" );
        }

        void headerMouseLeft( object sender, MouseEventArgs e )
        {
            if ( Field != App.DocumentEditor.ActiveField )
                foreach ( Border header in _headerBorders )
                    header.Background = ColorTools.TransparentBrush;
        }

        /// <summary>
        /// A descendant was inserted at e.Index, and its grid row is e.Index + 1 because row 0 is
        /// the header. Grid elements at data index e.Index or later move down one row; for example,
        /// inserting at 1 moves an element from grid row 3 (data index 2) to row 4. The header row
        /// gives -1 and never moves.
        /// </summary>
        void tableDescendantAdded( object sender, DescedantEventArgs e )
        {
            RowDefinition newRow = new RowDefinition();
            newRow.Height = GridLength.Auto;
            ChildGrid.RowDefinitions.Insert( e.Index + 1, newRow );

            foreach ( UIElement element in ChildGrid.Children )
            {
                int rowIndex = Grid.GetRow( element ) - 1;
                if ( rowIndex >= e.Index )
                    Grid.SetRow( element, rowIndex + 2 );
            }

            // Existing controls whose row now has index e.Index or above keep their RowIndex in
            // step with the shifted grid rows. This relies on the new descendant having no
            // controls yet.
            for ( int i = Children.Count - 1; i >= 0; i-- )
            {
                if ( Children[ i ].Field.Parent.GetIndex() >= e.Index )
                {
                    if ( Children[ i ] is TableCellControl )
                        ( Children[ i ] as TableCellControl ).RowIndex++;
                    else if ( Children[ i ] is TableCheckmarkControl )
                        ( Children[ i ] as TableCheckmarkControl ).RowIndex++;
                    else if ( Children[ i ] is TableCheckmarkGroupControl )
                        ( Children[ i ] as TableCheckmarkGroupControl ).RowIndex++;
                    else if ( Children[ i ] is TablePictureControl )
                        ( Children[ i ] as TablePictureControl ).RowIndex++;
                }
            }

            int j = 0;
            List<FieldControl> rowFieldControls = new List<FieldControl>();
            // Cells are created in column order, each shown or hidden through needColumnVisibility
            // for its column.
            foreach ( DocumentField cellField in Field.GetDescendant( e.Index ).Descendants )
            {
                FieldControl cellControl = App.DocumentEditor.FieldViewEditor.CreateTableCell( cellField, e.Index + 1, j, this, needColumnVisibility( j ) );
                if ( cellControl != null )
                    rowFieldControls.Add( cellControl );
                j++;
            }

            FieldView.AddLookupToLIRow( rowFieldControls, Field.GetDescendant( e.Index ), null );
        }

        /// <summary>
        /// Runs before descendant e.Index is removed. Elements in its grid row (e.Index + 1) are
        /// removed, and elements below move up one row; the loop walks backwards so RemoveAt does
        /// not skip children.
        /// </summary>
        void tableDescendantDeleting( object sender, DescedantEventArgs e )
        {
            for ( int i = ChildGrid.Children.Count - 1; i >= 0; i-- )
            {
                int rowIndex = Grid.GetRow( ChildGrid.Children[ i ] ) - 1;

                if ( rowIndex == e.Index )
                    ChildGrid.Children.RemoveAt( i );
                else if ( rowIndex > e.Index )
                    Grid.SetRow( ChildGrid.Children[ i ], rowIndex );
            }

            ChildGrid.RowDefinitions.RemoveAt( e.Index + 1 );

            // Controls of the deleted row are dropped, and the table takes over as active field if
            // one of them was active. Controls in later rows get their RowIndex lowered by one.
            for ( int i = Children.Count - 1; i >= 0; i-- )
            {
                if ( Children[ i ].Field.Parent.GetIndex() == e.Index )
                {
                    if ( App.DocumentEditor.ActiveField == Children[ i ].Field )
                        App.DocumentEditor.ActiveField = Field;
                    App.DocumentEditor.FieldViewEditor.RemoveFieldControl( Children[ i ] );
                    Children.RemoveAt( i );
                }
                else if ( Children[ i ].Field.Parent.GetIndex() > e.Index )
                {
                    if ( Children[ i ] is TableCellControl )
                        ( Children[ i ] as TableCellControl ).RowIndex--;
                    else if ( Children[ i ] is TableCheckmarkControl )
                        ( Children[ i ] as TableCheckmarkControl ).RowIndex--;
                    else if ( Children[ i ] is TableCheckmarkGroupControl )
                        ( Children[ i ] as TableCheckmarkGroupControl ).RowIndex--;
                    else if ( Children[ i ] is TablePictureControl )
                        ( Children[ i ] as TablePictureControl ).RowIndex--;
                }
            }
            
            // Every column is re-evaluated, since the deleted row may have held the only text that
            // kept a user-hidden column visible.
            for ( int i = 0; i < ChildGrid.ColumnDefinitions.Count; i++ )
                UpdateColumnVisibility( i );
        }

        /// <summary>
        /// Decides whether a new cell in this column should be shown: true if the column is not
        /// user-hidden, or if any text cell already in that column has text. The template's
        /// IsVisible flag is not checked here.
        /// </summary>
        private bool needColumnVisibility( int index )
        {
            TemplateFieldBase columnsContainer = Field.TemplateField;
            if ( columnsContainer.Type == TemplateFieldType.InstanceGroup )
                columnsContainer = ( columnsContainer as TemplateInstanceGroup ).InstanceTemplateField;
            TemplateFieldBase[] childFields = columnsContainer.Children.ToArray();
            bool needVisibility = !HideableColumnIds.Contains( childFields[ index ].Id );

            if ( !needVisibility )
            {
                foreach ( FieldControl fieldControl in Children )
                    if ( fieldControl is TableCellControl && ( fieldControl as TableCellControl ).ColumnIndex == index )
                    {
                        string text;
                        bool[] deleted;
                        ( fieldControl as TableCellControl ).ValueTextBox.GetText( out text, out deleted );
                        if ( text.Length > 0 )
                        {
                            needVisibility = true;
                            break;
                        }
                    }
            }

            return needVisibility;
        }

        /// <summary>
        /// Applies visibility to every control in one column. A column is shown when its template
        /// child is visible and it is either not user-hidden or one of its text cells has text.
        /// Shown controls are enabled and placed on the grid; hidden ones are disabled and removed.
        /// The column width becomes Auto or 0.
        /// </summary>
        public void UpdateColumnVisibility( int index )
        {
            TemplateFieldBase columnsContainer = Field.TemplateField;
            if ( columnsContainer.Type == TemplateFieldType.InstanceGroup )
                columnsContainer = ( columnsContainer as TemplateInstanceGroup ).InstanceTemplateField;
            TemplateFieldBase[] childFields = columnsContainer.Children.ToArray();

            TemplateFieldBase childField = childFields[ index ];
            bool columnVisible = childField.IsVisible;
            bool needVisibility = !HideableColumnIds.Contains( childField.Id );

            List<FieldControl> rowFieldControls = new List<FieldControl>();
            foreach ( FieldControl fieldControl in Children )
                if ( fieldControl is TableCellControl && ( fieldControl as TableCellControl ).ColumnIndex == index )
                {
                    rowFieldControls.Add( fieldControl );
                    // The text check runs only for a user-hidden column whose template child is
                    // visible, since in every other case the outcome is already decided.
                    if ( columnVisible && !needVisibility )
                    {
                        string text;
                        bool[] deleted;
                        ( fieldControl as TableCellControl ).ValueTextBox.GetText( out text, out deleted );
                        if ( text.Length > 0 )
                            needVisibility = true;
                    }
                }
                else if ( fieldControl is TableCheckmarkControl && ( fieldControl as TableCheckmarkControl ).ColumnIndex == index )
                    rowFieldControls.Add( fieldControl );
                else if ( fieldControl is TableCheckmarkGroupControl && ( fieldControl as TableCheckmarkGroupControl ).ColumnIndex == index )
                    rowFieldControls.Add( fieldControl );
                else if ( fieldControl is TablePictureControl && ( fieldControl as TablePictureControl ).ColumnIndex == index )
                    rowFieldControls.Add( fieldControl );

            // An invisible template column stays hidden even when its cells have text.
            if ( !columnVisible )
                needVisibility = false;

            foreach ( FieldControl rowFieldControl in rowFieldControls )
            {
                // When the active field's control is about to be hidden, focus moves back to the
                // table so no hidden control stays active.
                if ( !needVisibility && App.DocumentEditor.ActiveField == rowFieldControl.Field )
                    App.DocumentEditor.ActiveField = Field;

                // Picture controls have no input to disable and are only added to or removed from
                // the grid.
                if ( rowFieldControl is TableCellControl )
                {
                    TableCellControl cellControl = rowFieldControl as TableCellControl;
                    cellControl.ValueTextBox.IsEnabled = needVisibility;
                }
                else if ( rowFieldControl is TableCheckmarkControl )
                {
                    TableCheckmarkControl checkmarkControl = rowFieldControl as TableCheckmarkControl;
                    checkmarkControl._checkBox.IsEnabled = needVisibility;
                }
                else if ( rowFieldControl is TableCheckmarkGroupControl )
                {
                    TableCheckmarkGroupControl checkmarkGroupControl = rowFieldControl as TableCheckmarkGroupControl;
                    checkmarkGroupControl.ValueComboBox.IsEnabled = needVisibility;
                }

                if ( rowFieldControl.IsControlOnParentGrid() )
                {
                    if ( !needVisibility )
                        rowFieldControl.RemoveControlFromParentGrid();
                }
                else if ( needVisibility )
                    rowFieldControl.AddControlToParentGrid();

                // Placing a control back on the grid may lose focus, so the active field's control
                // is focused again.
                if ( needVisibility && App.DocumentEditor.ActiveField == rowFieldControl.Field )
                    rowFieldControl.Focus();
            }

            ChildGrid.ColumnDefinitions[ index ].Width = needVisibility ? GridLength.Auto : new GridLength( 0 );

            // Scrolls to the focused field three times: now, after the dispatcher has processed
            // pending work, and after 50 ms, so the scroll also follows layout changes that settle
            // later.
            App.DocumentEditor.FieldViewControl.ScrollToFocusedField( false );

            App.Dispatcher.BeginInvoke( new Action( () => App.DocumentEditor.FieldViewControl.ScrollToFocusedField( false ) ) );

            _scrollTimer.Interval = TimeSpan.FromMilliseconds( 50 );
            // Each call adds another handler. Calls made before the timer fires, such as the loop
            // over all columns, each leave one handler, and each handler removes one copy when it
            // runs.
            _scrollTimer.Tick += new EventHandler( scrollTimerFired );
            _scrollTimer.Start();
        }

        /// <summary>
        /// Stops the shared timer, detaches one copy of this handler, and performs the delayed
        /// scroll to the focused field.
        /// </summary>
        void scrollTimerFired( object sender, EventArgs e )
        {
            _scrollTimer.Stop();
            _scrollTimer.Tick -= new EventHandler( scrollTimerFired );

            App.DocumentEditor.FieldViewControl.ScrollToFocusedField( false );
        }
    }
}
