/*
 * Shows one document text field as an editable box with a name label, an optional picture, a gray
 * "not found" hint and, where the field allows it, a suggest button. Text goes from the
 * DocumentTextField into the editor through showTextFromField, which runs whenever the field's
 * TextChanged event fires while the box is loaded. Text goes back through saveTextFromEditor when
 * focus is lost, on Enter, on Ctrl+Z or when a suggestion is clicked, and each save is recorded as
 * one undoable group. SubstituendText keeps the text last pushed into the editor, so
 * ContentChanged can tell typing apart from substitution before it opens the DB lookup window or
 * refreshes the page-words popup. For line-item id fields, the suggest button runs an asynchronous
 * purchase-order query and opens a matching window with the rows that match.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.Verification.DbCache;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Editor control for a DocumentTextField; TableCellControl derives from it and changes
	/// alignment, backgrounds and column visibility through the type checks below.
	/// </summary>
	public class TextFieldControl : FieldControl
	{
		/// <summary>
		/// Width in pixels kept free for the suggest button; SetReadOnly uses the same amount as
		/// the literal 28 when it shows or hides the button.
		/// </summary>
		const int SuggestMargin = 28;
		SuggestPopup _suggestPopup;
		PageWordsPopup pageWordsPopup;
		public FieldTextEditor ValueTextBox;
		public TextBlock NameTextBlock = new TextBlock();
		public StackPanel ValuePanel = new StackPanel();
		protected StackPanel valueImagePanel = new StackPanel();
		protected Border FocusBorder = new Border();
		protected Button SuggestButton = new Button();
		/// <summary>
		/// Not null only while a purchase-order query is in flight, which showLIMatching uses to
		/// refuse a second request.
		/// </summary>
		DbCache.WelleLiaWebServiceSoapClient poDetailProxy;
		protected TextBlock ValueTextBoxNotFound = new TextBlock();

		protected Border _errorBorder = new Border();
		/// <summary>
		/// Written by showLIMatching and read again in the completion handler to filter rows and to
		/// build the error message.
		/// </summary>
		string searchedPONumber = "";

		/// <summary>
		/// The text from field that was shown in text box
		/// </summary>
		public string SubstituendText { get; set; }

		/// <summary>
		/// minWidth of zero or less keeps the style's width; showImage adds imageBorder beside the
		/// text; showPageWords forces creation of the page-words popup.
		/// </summary>
		public TextFieldControl( DocumentField field, FieldControl parent, bool skipControlAdding = false,
			string title = null, int minWidth = -1, bool showImage = false, VerificationDocument _document = null, bool showPageWords = false )
			: base( field, parent, skipControlAdding, title, showImage, _document )
		{
			// Field NameTextBlock
			NameTextBlock.Style = App.GetXamlStyle( "FieldNameTextBlockStyle" );
			if( skipControlAdding ) {
				NameTextBlock.Margin = new Thickness( 5, 5, 0, 0 );
			}
			UpdateFieldName( NameTextBlock );
			NameTextBlock.MouseLeftButtonDown += nameTextBlockClicked;

			ValuePanel.Style = App.GetXamlStyle( "TextFieldValuePanelStyle" );
			DocumentTextField textField = (DocumentTextField) field;
			// Subscribed for the control's whole lifetime; Clear is the only place that removes
			// it, so owners should call Clear when they discard the control.
			textField.HasRuleErrorChanged += ruleErrorChanged;

			// Field ValueTextBox
			ValueTextBox = new FieldTextEditor( textField );
			ValueTextBox.Style = App.GetXamlStyle( "TextFieldValueStyle" );
			if( minWidth > 0 ) {
				// Small widths are raised to 36, so a minWidth of 20 gives 36 and a minWidth of 50
				// stays 50.
				ValueTextBox.MinWidth = Math.Max( minWidth, 36 );
			}
			ValueTextBox.IsReadOnly = IsFieldReadOnly;
			ValueTextBox.SizeChanged += valueTextBox_SizeChanged;

			Grid valueTextBoxPanel = new Grid();
			valueTextBoxPanel.Children.Add( ValueTextBox );

			ValueTextBoxNotFound.Text = StrRes.FieldNotFound;
			ValueTextBoxNotFound.FontStyle = System.Windows.FontStyles.Italic;
			ValueTextBoxNotFound.Foreground = ColorTools.SolidBrushFromName( ColorName.Gray );
			ValueTextBoxNotFound.VerticalAlignment = VerticalAlignment.Center;
			ValueTextBoxNotFound.Cursor = Cursors.IBeam;
			ValueTextBoxNotFound.MouseLeftButtonUp += image_MouseLeftButtonUp;
			ValueTextBoxNotFound.Margin = new Thickness( 5, 0, 0, 0 );
			valueTextBoxPanel.Children.Add( ValueTextBoxNotFound );

			// The hint shows only for an editable, empty field that has regions when
			// findFirstMatchedRegion returns null; this uses the field's text because the editor
			// has not been filled yet, while updateValueTextBoxNotFound later uses the editor
			// text.
			if( !Field.TemplateField.IsReadOnly && textField.Text.Length == 0 && Field.Regions.Count > 0 && findFirstMatchedRegion() == null ) {
				ValueTextBoxNotFound.Visibility = Visibility.Visible;
				ValueTextBox.HorizontalAlignment = HorizontalAlignment.Stretch;
			} else {
				ValueTextBoxNotFound.Visibility = Visibility.Collapsed;
				// Table cells stretch to fill their column; other fields stay left aligned so the
				// box keeps its own width.
				ValueTextBox.HorizontalAlignment = this is TableCellControl ? HorizontalAlignment.Stretch : HorizontalAlignment.Left;
			}

			valueImagePanel = new StackPanel();
			valueImagePanel.Orientation = Orientation.Horizontal;
			valueImagePanel.Children.Add( valueTextBoxPanel );
			if( showImage ) {
				valueImagePanel.Children.Add( imageBorder );
			}

			ValueTextBox.Background = textField.IsVerified ? App.GetXamlBrush( "FieldViewBackground" ) : ColorTools.WhiteBrush;
			// Checked after the verified brush, so a read-only field always gets the read-only
			// background, whatever its verified state.
			if( IsFieldReadOnly ) {
				ValueTextBox.Background = App.GetXamlBrush( "ReadOnlyBackgroundBrush" );
			}
			ValueTextBox.GotFocus += valueTextBoxGotFocus;
			ValueTextBox.KeyDown += valueBoxKeyDownFired;
			ValueTextBox.Loaded += textBoxLoaded;
			ValueTextBox.Unloaded += textBoxUnloaded;

			// Runs before ContentChanged is subscribed, so filling the box for the first time
			// cannot open the lookup window or refresh the page-words popup.
			showTextFromField();

			ValueTextBox.ContentChanged += valueTextBox_ContentChanged;

			_errorBorder.Style = App.GetXamlStyle( "TextFieldErrorBorderStyle" );
			SetValueBorderStyle( _errorBorder );
			_errorBorder.Child = valueImagePanel;
			valueImagePanel.Margin = new Thickness( 1 );
			FocusBorder.Style = App.GetXamlStyle( "TextFieldFocusBorderStyle" );
			FocusBorder.Child = _errorBorder;
			FocusBorder.VerticalAlignment = VerticalAlignment.Top;
			ValuePanel.Children.Add( FocusBorder );
			createSuggestButton();

			// The last argument is true when the popup exists only because the field has suggests,
			// not because page words were requested.
			if( showPageWords || textField.HasSuggests ) {
				pageWordsPopup = new PageWordsPopup( this, document, !showPageWords );
			}
		}

		/// <summary>
		/// Handles each change of editor content: it may open the DB lookup window, then refreshes
		/// the not-found hint, the page-words popup and, for table cells, column visibility.
		/// </summary>
		private void valueTextBox_ContentChanged( object sender, ContentChangedEventArgs e )
		{
			// open lookup window after autofill by Tab
			if( ValueTextBox.Tag is DbLookupDesc ) {
				DbLookupDesc lookupDesc = (DbLookupDesc)ValueTextBox.Tag;
				// Only the first field of a lookup that has a primary field triggers the window.
				if( lookupDesc.HasPrimary && lookupDesc.Fields[ 0 ].Field == this ) {
					string textInBox;
					bool[] uncertaintyArray;
					ValueTextBox.GetText( out textInBox, out uncertaintyArray );
					// Typed text triggers the window; text equal to SubstituendText was pushed in
					// by code and does not.
					if( textInBox.Length > 0 && textInBox != SubstituendText ) {
						// A new window is made only when none is open; either way the field and
						// box are emptied below, and the handler returns before the hint and popup
						// updates.
						DbLookupChildWindow lookupEditWindow =
							DbLookupChildWindow.Current == null ? new DbLookupChildWindow( lookupDesc, ValueTextBox ) : null;
						// UpdateFromDocumentField empties all texts besides this one
						string newText = "";
						( (DocumentTextField)Field ).SetText( newText, Enumerable.Repeat( false, newText.Length ).ToArray(), false, false );
						ValueTextBox.SetText( newText, Enumerable.Repeat( false, newText.Length ).ToArray() );
						ValueTextBox.HasUnsavedTextInput = false;
						// The undo history is cleared, so the emptying cannot be undone.
						App.DocumentEditor.UndoableOperations.Clear();
						if( lookupEditWindow != null ) {
							lookupEditWindow.Show();
						}
						return;
					}
				}
			}
			updateValueTextBoxNotFound();
			if( pageWordsPopup != null ) {
				string text;
				bool[] uncertaintyArray;
				ValueTextBox.GetText( out text, out uncertaintyArray );
				// A real edit clears SubstituendText, so a later refresh with the same text still
				// counts as a change.
				if( text != SubstituendText ) {
					SubstituendText = null;
					pageWordsPopup.Update();
				}
			}
			if( this is TableCellControl ) {
				( (TableCellControl)this ).UpdateColumnVisibility();
			}
		}

		/// <summary>
		/// Shows the hint only for an editable field whose editor is empty, has regions and has no
		/// match from findFirstMatchedRegion; otherwise it restores the normal alignment.
		/// </summary>
		private void updateValueTextBoxNotFound()
		{
			bool shouldShowValueTextBoxNotFound = false;
			if( !Field.TemplateField.IsReadOnly ) {
				string textInBox;
				bool[] uncertaintyArray;
				ValueTextBox.GetText( out textInBox, out uncertaintyArray );
				if( textInBox.Length == 0 ) {
					shouldShowValueTextBoxNotFound = Field.Regions.Count > 0 && findFirstMatchedRegion() == null;
				}
			}
			if( shouldShowValueTextBoxNotFound ) {
				ValueTextBoxNotFound.Visibility = Visibility.Visible;
				ValueTextBox.HorizontalAlignment = HorizontalAlignment.Stretch;
			} else {
				ValueTextBoxNotFound.Visibility = Visibility.Collapsed;
				ValueTextBox.HorizontalAlignment = this is TableCellControl ? HorizontalAlignment.Stretch : HorizontalAlignment.Left;
			}
		}

		private void valueTextBox_SizeChanged( object sender, SizeChangedEventArgs e )
		{
			// The picture border follows the text box width, and the picture is redrawn at the new
			// size.
			if( image != null ) {
				imageBorder.Width = ValueTextBox.ActualWidth;
				showPicture();
			}

			// When the active table cell grows or shrinks in height, the view scrolls so the
			// focused field stays in sight; width-only changes do not scroll.
			if( App.DocumentEditor.ActiveField == Field && this is TableCellControl ) {
				Size prevSize = e.PreviousSize;
				if( prevSize.Height != e.NewSize.Height ) {
					App.DocumentEditor.FieldViewControl.ScrollToFocusedField( false );
				}
			}
		}

		/// <summary>
		/// Detaches the rule-error handler added in the constructor; the TextChanged and
		/// RegionChanged handlers are detached separately on Unload.
		/// </summary>
		public void Clear()
		{
			( (DocumentTextField)Field ).HasRuleErrorChanged -= ruleErrorChanged;
		}

		public bool HasUnsavedTextInput { get { return ValueTextBox.HasUnsavedTextInput; } }

		public void SaveUnsavedTextInput()
		{
			// Saves without confirming, so the field keeps its verified state.
			saveTextFromEditor( false );
		}

		/// <summary>
		/// In children of this class, don't forget to add to row
		/// either TitleTextBox or ValuePanel or their combination.
		/// </summary>
		public override void AddControlToParentGrid()
		{
			// Controls built with skipControlAdding are placed by their owner.
			if( SkipControlAdding ) {
				return;
			}
			// With no display name the value panel spans both columns; instance fields pass their
			// index so rows keep their order, and other fields pass -1.
			if( FieldDisplayName.Length > 0 ) {
				AddRowToGrid( NameTextBlock, ValuePanel, ParentGrid, Field.IsInstance ? Field.GetIndex() : -1 );
			} else {
				AddTwoColumnRowToGrid( ValuePanel, ParentGrid, Field.IsInstance ? Field.GetIndex() : -1 );
			}
		}

		public override void Focus()
		{
			ValueTextBox.Focus();
		}

		public override void FocusLost()
		{
			saveTextFromEditor( false );
			SetValueBorderStyle( _errorBorder );
			FocusBorder.BorderBrush = ColorTools.TransparentBrush;
			if( pageWordsPopup != null ) {
				pageWordsPopup.Hide();
			}
		}

		public override double GetControlTopOffset( Grid rootGrid )
		{
			// Maps the box's top-left corner into rootGrid coordinates; the bottom and right
			// variants add the box's actual size, so Y 120 and height 24 give a bottom of 144.
			var generalTransform1 = ValueTextBox.TransformToVisual( rootGrid );
			return generalTransform1.Transform( new Point() ).Y;
		}

		public override double GetControlBottomOffset( Grid rootGrid )
		{
			var generalTransform1 = ValueTextBox.TransformToVisual( rootGrid );
			return generalTransform1.Transform( new Point() ).Y + ValueTextBox.ActualHeight;
		}

		public override double GetControlLeftOffset( Grid rootGrid )
		{
			var generalTransform1 = ValueTextBox.TransformToVisual( rootGrid );
			return generalTransform1.Transform( new Point() ).X;
		}

		public override double GetControlRightOffset( Grid rootGrid )
		{
			var generalTransform1 = ValueTextBox.TransformToVisual( rootGrid );
			return generalTransform1.Transform( new Point() ).X + ValueTextBox.ActualWidth;
		}

		public override void SaveValueToDocumentField()
		{
			string text;
			bool[] uncertaintyArray;
			ValueTextBox.GetText( out text, out uncertaintyArray );
			DocumentTextField textField = Field as DocumentTextField;
			// Writes the editor text without an undo entry, unlike saveTextFromEditor.
			textField.SetTextNoUndo( text, uncertaintyArray );
		}

		public override void UpdateFromDocumentField()
		{
			// Title
			UpdateFieldName( NameTextBlock );

			// ValueTextBox
			if( !IsFieldReadOnly ) {
				// Read-only fields keep their read-only brush, so only editable ones switch
				// between the verified and white backgrounds.
				ValueTextBox.Background = ( Field as DocumentTextField ).IsVerified ? App.GetXamlBrush( "FieldViewBackground" ) :
					ColorTools.WhiteBrush;
				if( this is TableCellControl ) {
					( (TableCellControl)this ).UpdateCellBackground();
				}
			}
			if( image != null ) {
				showPicture();
			}
		}

		//Set read only
		public bool SetReadOnly( bool set )
		{
			bool isReadOnly = Field.TemplateField.IsReadOnly && !Field.TemplateField.IsInitialReadOnly;
			// Repeated calls with the same value return here, so the MinWidth change below is not
			// applied twice.
			if( isReadOnly == set ) {
				return false;//already in necessary state
			}
			Field.TemplateField.IsReadOnly = set || Field.TemplateField.IsInitialReadOnly;
			ValueTextBox.IsReadOnly = Field.TemplateField.IsReadOnly;
			if( !IsFieldReadOnly ) {
				ValueTextBox.Background = ( Field as DocumentTextField ).IsVerified ? App.GetXamlBrush( "FieldViewBackground" ) :
					ColorTools.WhiteBrush;
			} else {
				ValueTextBox.Background = App.GetXamlBrush( "ReadOnlyBackgroundBrush" );
			}
			if( this is TableCellControl ) {
				( (TableCellControl)this ).UpdateCellBackground();
			}

			DocumentTextField textField = (DocumentTextField)Field;
			if( textField.HasSuggests && !textField.IsLineItemId ) {
				SuggestButton.Visibility = set ? Visibility.Collapsed : Visibility.Visible;
				// Hiding the button gives its 28 pixels back to the box, and showing it takes them
				// away again; line-item id fields are left unchanged.
				ValueTextBox.MinWidth += set ? SuggestMargin : -28;
			}

			updateValueTextBoxNotFound();
			return true;
		}

		//Confirm
		public override void ConfirmField()
		{
			// Read-only fields are neither saved nor confirmed, and focus does not move.
			if( IsFieldReadOnly ) {
				return;
			}
			// Confirms and saves the text first, then refreshes the background from the new
			// verified state, then moves to the next field.
			saveTextFromEditor( true );
			UpdateFromDocumentField();
			MoveToAdjacentFieldOnConfirm();
		}

		public override void UpdateFieldTextSize()
		{
			SetControlFontSize( NameTextBlock, null );
			SetControlFontSize( ValueTextBox, null );
			// The box's font mapping, or null if it has none, is also used for the hint and the
			// popup lists, so they match the box's size.
			var controlFontDesc = FieldView.ControlFontMapping.ContainsKey( ValueTextBox ) ? FieldView.ControlFontMapping[ ValueTextBox ] : null;
			SetControlFontSize( ValueTextBoxNotFound, controlFontDesc, true );
			if( pageWordsPopup != null ) {
				SetControlFontSize( (ListBox)pageWordsPopup.Popup.Child, controlFontDesc );
			}
			if( _suggestPopup != null ) {
				SetControlFontSize( (ListBox)_suggestPopup.Popup.Child, controlFontDesc );
			}
			if( image != null ) {
				showPicture();
			}
		}

		private void valueTextBoxGotFocus( object sender, RoutedEventArgs e )
		{
			FocusBorder.BorderBrush = this is TableCellControl ? App.GetXamlBrush( "CellFocusBorderBrush" ) :
				App.GetXamlBrush( "FieldFocusBorderBrush" );
			// Makes this field the editor's active field whenever its box takes focus.
			if( App.DocumentEditor != null ) {
				App.DocumentEditor.ActiveField = Field;
			}
		}

		private void textBoxLoaded( object sender, RoutedEventArgs e )
		{
			DocumentTextField documentTextField = Field as DocumentTextField;
			// TextChanged and RegionChanged are tracked only while the box is loaded; Unloaded
			// removes both, so matching load and unload calls never subscribe twice.
			documentTextField.TextChanged += fieldTextChanged;
			documentTextField.RegionChanged += fieldRegionChanged;
			if( image != null ) {
				showPicture();
			}
		}

		private void textBoxUnloaded( object sender, RoutedEventArgs e )
		{
			DocumentTextField documentTextField = Field as DocumentTextField;
			documentTextField.TextChanged -= fieldTextChanged;
			documentTextField.RegionChanged -= fieldRegionChanged;
		}

		public void UpdateControlOnTextChange()
		{
			// Calls the text-change handler directly; it does not use its arguments, so nulls are
			// fine.
			fieldTextChanged( null, null );
			updateValueTextBoxNotFound();
		}

		private void fieldTextChanged( object sender, EventArgs e )
		{
			if( App.DocumentEditor != null ) {
				// Client rules are checked before the text is shown again, so rule errors are
				// current when the box is redrawn.
				App.DocumentEditor.CheckClientRules( Field as DocumentTextField );
			}

			showTextFromField();
			if( !IsFieldReadOnly ) {
				ValueTextBox.Background = ( Field as DocumentTextField ).IsVerified ? App.GetXamlBrush( "FieldViewBackground" ) :
					ColorTools.WhiteBrush;
				if( this is TableCellControl ) {
					( (TableCellControl)this ).UpdateCellBackground();
				}
			}
			// A change to a summary field inside a group refreshes that group's summary.
			if( Field.TemplateField.IsSummary && Parent is GroupControl ) {
				( (GroupControl)Parent ).UpdateSummary();
			}
		}

		private void fieldRegionChanged( object sender, EventArgs e )
		{
			if( image != null ) {
				// The picture is hidden while findFirstMatchedRegion returns null and shown once
				// it returns a region.
				imageBorder.Visibility = findFirstMatchedRegion() == null ? Visibility.Collapsed : Visibility.Visible;
			}
			UpdateFromDocumentField();
			updateValueTextBoxNotFound();
			App.DocumentEditor.UpdateTableExtraToolBarVisibility();
		}

		private void showTextFromField()
		{
			// Copies the field's text and per-symbol uncertainties into the editor and records
			// that text as SubstituendText.
			DocumentTextField textField = (DocumentTextField)Field;
			ValueTextBox.SetText( textField.Text, textField.SymbolUncertainties );
			SubstituendText = textField.Text;
			// set substituendText so that lookup window does not open after setting text to DB lookup primary and fills
			// its other fields
			if( App.DocumentEditor != null && App.DocumentEditor.RegionViewControl.RegionBorderPresenter.IsFieldTextSetting &&
				ValueTextBox.Tag is DbLookupDesc ) {
				DbLookupDesc lookupDesc = (DbLookupDesc)ValueTextBox.Tag;
				if( lookupDesc.HasPrimary && lookupDesc.Fields[ 0 ].Field == this ) {
					SubstituendText = "";
				}
			}
		}

		/// <summary>
		/// With shouldConfirm the field's ConfirmField builds the operation; otherwise SetText
		/// keeps the current verified state; a null operation means nothing is recorded and the
		/// unsaved flag stays set.
		/// </summary>
		private void saveTextFromEditor( bool shouldConfirm )
		{
			string text;
			bool[] uncertaintyArray;
			ValueTextBox.GetText( out text, out uncertaintyArray );
			DocumentTextField textField = Field as DocumentTextField;
			IUndoableOperation undoableOperation = null;
			if( shouldConfirm ) {
				undoableOperation = textField.ConfirmField( text );
			} else {
				undoableOperation = textField.SetText( text, uncertaintyArray, textField.IsVerified, true );
			}
			// add to undo stack
			if( undoableOperation != null ) {
				List<IUndoableOperation> operationList = new List<IUndoableOperation>();
				operationList.Add( undoableOperation );
				// SetRerecognizeRegions receives the same list, and the whole list goes in as one
				// group, so a single undo reverts the text change together with whatever that call
				// adds.
				textField.SetRerecognizeRegions( operationList, false );
				App.DocumentEditor.UndoableOperations.AddOperation( new UndoableOperationGroup( operationList.ToArray() ) );

				// after changing text, check rules marked that they have not been checked at server
				foreach( RuleBase rule in textField.Rules ) {
					ServerRule serverRule = rule as ServerRule;
					if( serverRule != null ) {
						serverRule.NeedRecheckAtServer = true;
					}
				}
				ValueTextBox.HasUnsavedTextInput = false; //#3839
			}
		}

		private void valueBoxKeyDownFired( object sender, KeyEventArgs e )
		{
			// An open page-words popup handles navigation keys first; any key it uses goes no
			// further.
			if( pageWordsPopup != null && pageWordsPopup.IsOpen() && pageWordsPopup.ProcessKeys( e ) ) {
				e.Handled = true;
				return;
			}
			// Plain Enter confirms; Enter with Shift, Ctrl or Alt does not.
			if( e.Key == Key.Enter && Keyboard.Modifiers == ModifierKeys.None ) {
				ConfirmField();
			}
			// Ctrl+Z first commits the pending editor text as an undo entry.
			if( e.Key == Key.Z && Keyboard.Modifiers == ModifierKeys.Control ) {
				saveTextFromEditor( false );
			}
		}

		//
		// Suggestions for TextField and LineItemIdField
		//
		private void createSuggestButton()
		{
			// Line-item id fields get a text button that opens PO matching; fields with suggests
			// get an image button and a SuggestPopup; all other fields get no button.
			bool showLIButton = Field.IsLineItemId;
			DocumentTextField textField = (DocumentTextField)Field;
			if( !textField.HasSuggests && !showLIButton ) {
				return;
			}
			if( SkipControlAdding ) {
				// Controls placed by their owner give up the button's width from the box's minimum
				// width.
				ValueTextBox.MinWidth -= SuggestMargin;
			}

			SuggestButton.Style = App.GetXamlStyle( "SuggestButtonStyle" );
			if( showLIButton ) {
				SuggestButton.Content = "...";
				SuggestButton.Padding = new Thickness( 6, 3, 6, 3 );
			} else {
				// bitmap button for Suggests
				Image image = new Image();
				image.Stretch = Stretch.None;
				image.Margin = new Thickness( 1 );
				image.Source = new BitmapImage( new Uri( "../Images/ShowSuggests.png", UriKind.Relative ) );
				SuggestButton.Content = image;
			}
			SuggestButton.Margin = new Thickness( 0, 6, 0, 0 );
			SuggestButton.Click += suggestButtonClicked;

			ValuePanel.Children.Add( SuggestButton );
			SuggestButton.VerticalAlignment = VerticalAlignment.Top;

			// Suggest popup for simple suggests
			if( !showLIButton ) {
				// Line-item id fields never get this popup, so suggestButtonClicked goes on to PO
				// matching for them.
				_suggestPopup = new SuggestPopup( ( (DocumentTextField)Field ).Suggests );
				_suggestPopup.SuggestClicked += suggestClicked;
			}
		}

		private void suggestButtonClicked( object sender, RoutedEventArgs e )
		{
			HtmlPage.Plugin.Focus(); //otherwise, fieldviewcontrol by timer can change activefield in few moments and there will be
			// empty field in LI matching window
			App.DocumentEditor.ActiveField = Field; // so that pressing the Suggest button does not change ActiveField
			// Show suggests
			if( _suggestPopup != null ) {
				// Registers this popup as the editor's current one, then opens it under the box
				// with the current text.
				App.DocumentEditor.SuggestPopup = _suggestPopup;
				string text;
				bool[] uncertaintyArray;
				ValueTextBox.GetText( out text, out uncertaintyArray );
				_suggestPopup.Show( ValueTextBox, text );
				return;
			}
			// Begin calling PO-service for LineItemIds
			if( Field.IsLineItemId && LIMatchingChildWindow.Current == null ) {
				showLIMatching();
			}
		}

		private void suggestClicked( object sender, SuggestClickedEventArgs e )
		{
			// Set before the text is written, so if SetText raises ContentChanged the new text
			// equals SubstituendText and counts as substituted, which keeps the lookup window
			// closed and the page-words popup unchanged.
			SubstituendText = e.SuggestText;
			ValueTextBox.SetText( e.SuggestText, Enumerable.Repeat( false, e.SuggestText.Length ).ToArray() );
			// A chosen suggestion is confirmed at once, not just saved.
			saveTextFromEditor( true );
			UpdateFromDocumentField();

			HtmlPage.Plugin.Focus();
			// This hack is for jumping to next field by Enter and changing text on the same
			// field because field css style is not inherited to down
			App.DocumentEditor.ActiveField = null;
			App.DocumentEditor.ActiveField = Field;
		}

		//
		// LineItemIds
		//
		private void showLIMatching()
		{
			// Only one query may be in flight; further clicks are ignored until the completion
			// handler clears the proxy.
			if( poDetailProxy != null ) {
				return;
			}

			// Get PONumber from the OrderNumber field of the same parent
			searchedPONumber = "";
			// The PO number comes from the OrderNumber text field under the same parent; if
			// several match, the last one wins, and its text is trimmed.
			foreach( FieldControl control in Parent.Children ) {
				if( control.Field.Parent == Field.Parent && control.Field.TemplateField.Name == "OrderNumber" && control is TextFieldControl ) {
					bool[] uncertainties;
					( (TextFieldControl)control ).ValueTextBox.GetText( out searchedPONumber, out uncertainties );
					searchedPONumber = searchedPONumber.Trim();
				}
			}
			if( string.IsNullOrEmpty( searchedPONumber ) ) {
				MessageBox.Show( StrRes.PONumberIsEmpty );
				return;
			}

			// The binding configuration is chosen by the application server's scheme, but the
			// address is then always taken from DbCacheServiceUri.
			if( App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps ) {
				poDetailProxy = new DbCache.WelleLiaWebServiceSoapClient( "WelleLiaHttpsDbCacheEndpoint" );
			} else {
				poDetailProxy = new DbCache.WelleLiaWebServiceSoapClient( "WelleLiaHttpDbCacheEndpoint" );
			}
			poDetailProxy.Endpoint.Address = new System.ServiceModel.EndpointAddress( App.GeneralInformation.DbCacheServiceUri );

			searchPairs soPairs = new searchPairs();
			soPairs.Add( new SearchPair() );
			soPairs.Last().FieldName = "PONumber";
			soPairs.Last().FieldValue = searchedPONumber;

			// The scope ties the HTTP header property added below to this outgoing call.
			using( var scope = new System.ServiceModel.OperationContextScope( (System.ServiceModel.IContextChannel)poDetailProxy.InnerChannel ) ) {
				// A ticket cookie, when client HTTP is used and one exists, is sent for the
				// service's scheme and host; otherwise a Basic Authorization header is built from
				// the login and password, but only if a password is set.
				string ticketCookie = App.GeneralInformation.UseClientHttp ? App.GetCookieValue( App.TicketCookieName, "" ) : "";
				if( !string.IsNullOrEmpty( ticketCookie ) ) {
					poDetailProxy.CookieContainer = new System.Net.CookieContainer();
					poDetailProxy.CookieContainer.SetCookies( new Uri( App.GeneralInformation.DbCacheServiceUri.Scheme +
						Uri.SchemeDelimiter + App.GeneralInformation.DbCacheServiceUri.Host ),
						App.TicketCookieName + "=" + ticketCookie );
				} else {
					if( App.GeneralInformation.UserPassword.Length > 0 ) {
						System.ServiceModel.Channels.HttpRequestMessageProperty hrmp = new System.ServiceModel.Channels.HttpRequestMessageProperty();
						System.ServiceModel.OperationContext.Current.OutgoingMessageProperties.Add(
							System.ServiceModel.Channels.HttpRequestMessageProperty.Name, hrmp );
						byte[] toEncodeAsBytes
							= System.Text.Encoding.UTF8.GetBytes(
							App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator
							+ App.GeneralInformation.UserPassword );
						string returnValue = Convert.ToBase64String( toEncodeAsBytes );
						hrmp.Headers[ System.Net.HttpRequestHeader.Authorization ] = NonLocalizedStrings.SoapBasicCredentials + returnValue;
					}
				}

				poDetailProxy.SimpleSelectCompleted += poDetailProxy_SimpleSelectCompleted;
				poDetailProxy.SimpleSelectAsync( App.GeneralInformation.ProjectId,
					App.DocumentEditor.Document.Template.IdForDBCaches, App.DocumentEditor.Document.Template.VersionForDBCaches, "PurchaseOrdersItems",
					soPairs, 0 );
			}
		}

		private void poDetailProxy_SimpleSelectCompleted( object sender, SimpleSelectCompletedEventArgs e )
		{
			// Unhooks and clears the proxy first, so the next click can start a new query even
			// when this result is thrown away.
			poDetailProxy.SimpleSelectCompleted -= poDetailProxy_SimpleSelectCompleted;
			poDetailProxy = null;
			// A matching window that is already open keeps its data, and this result is dropped.
			if( LIMatchingChildWindow.Current != null ) {
				return;// two proxy calls at the same time possible
			}

			if( e.Error != null ) {
				MessageBox.Show( e.Error.Message );
			} else {
				// Results to lists of item-dictionary fields
				List<POItem> POItems = new List<POItem>();
				POItem POItem;
				if( e.Result != null ) {
					// Each row with fields builds one POItem, kept only when its PONumber equals
					// the searched one; the item is added by reference, so fields that come after
					// PONumber in the row still fill it. A row whose PONumber is "A1" while "A2"
					// was searched is dropped.
					foreach( SimpleResultRow resultRow in e.Result ) {
						if( resultRow.Fields != null ) {
							POItem = new POItem( searchedPONumber );
							// items with the searched PO number are added to the list
							foreach( SimpleResultField resultField in resultRow.Fields ) {
								if( resultField.FieldName == "PONumber" && resultField.FieldValue == searchedPONumber ) {
									POItems.Add( POItem );
								} else if( resultField.FieldName == "ItemId" ) {
									POItem.ItemId = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "Article" ) {
									POItem.Article = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "Description" ) {
									POItem.Description = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "Quantity" ) {
									POItem.Quantity = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "UnitPrice" ) {
									POItem.UnitPrice = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "Discount" ) {
									POItem.Discount = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "TaxSum" ) {
									POItem.TaxSum = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "TotalPriceNetto" ) {
									POItem.TotalPriceNetto = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "TotalPriceBrutto" ) {
									POItem.TotalPriceBrutto = resultField.FieldValue ?? "";
								} else if( resultField.FieldName == "BUId" ) {
									POItem.BUId = resultField.FieldValue ?? "";
								}
							}
						}
					}
				}
				// No matching rows means a message with the searched number and no window.
				if( POItems.Count == 0 ) {
					MessageBox.Show( string.Format( StrRes.PONumberNotFound, searchedPONumber ) );
				} else {
					// Additional info from neighbour fields
					DocumentCheckmark validCheckMark = null;
					string currentValue = "";
					bool[] uncertainty;
					List<string> usedIDs = new List<string>();
					// Under the same parent only the IsValid checkmark is taken; from other
					// parents the trimmed values of line-item id text fields are gathered as IDs
					// already in use.
					foreach( FieldControl control in Parent.Children ) {
						if( control.Field.Parent == Field.Parent ) {
							if( control.Field.TemplateField.Name == "IsValid" ) {
								validCheckMark = control.Field as DocumentCheckmark;
							}
						} else if( control.Field.IsLineItemId && control is TextFieldControl ) {
							currentValue = "";
							( (TextFieldControl)control ).ValueTextBox.GetText( out currentValue, out uncertainty );
							usedIDs.Add( currentValue.Trim() );
						}
					}
					LIMatchingChildWindow lincw = new LIMatchingChildWindow( POItems, (DocumentTextField)Field, validCheckMark, usedIDs );
					lincw.Show();
				}
			}
		}

		/// <summary>
		/// The label always refreshes; the border is restyled only when this field is not active,
		/// and FocusLost restyles it after editing.
		/// </summary>
		private void ruleErrorChanged( object sender, EventArgs e )
		{
			UpdateFieldName( NameTextBlock );
			if( Field != App.DocumentEditor.ActiveField ) {
				SetValueBorderStyle( _errorBorder );
			}
		}
	}
}
