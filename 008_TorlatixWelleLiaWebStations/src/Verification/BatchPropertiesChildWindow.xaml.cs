/*
 * Loads, shows and edits a batch's properties in a child window. Loading is a chain of
 * asynchronous calls: the batch is fetched first, then its batch type (skipped when the batch has
 * no type). Only after both arrive are the tabs filled and OK enabled. Registration parameters
 * live in two naturally sorted collections: parameters set on the batch, and batch-type
 * definitions not yet used. Adding or removing a parameter moves its name between them. Saving is
 * also a chain: edits are copied into the batch, then attachments are updated, then the batch is
 * sent, and the window closes with true only when the server accepts it.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class BatchPropertiesChildWindow : ChildWindow
	{
		/// <summary>
		/// Set once the batch request succeeds; every fill and save method reads it.
		/// </summary>
		private DetailedBatch					_batch;
		/// <summary>
		/// Stays null when the batch has no type, and fillBatchProperties and
		/// fillRegistrationParameters both check for that.
		/// </summary>
		private BatchType						_batchType;
		/// <summary>
		/// Both collections may be replaced with new instances in fillRegistrationParameters, so
		/// the grid and name box are bound to them only afterwards.
		/// </summary>
		private ObservableCollection<RegistrationParameter> _registrationParameters = new ObservableCollection<RegistrationParameter>();
		private ObservableCollection<ParameterDefinition> _availableDefinitions = new ObservableCollection<ParameterDefinition>();
		/// <summary>
		/// Maps each batch-type definition name to its required flag. It is filled once and never
		/// pruned, so it still tells whether a name belongs to the batch type after that definition
		/// has left _availableDefinitions.
		/// </summary>
		private Dictionary<string, bool>				_batchTypeParameterNameRequiredMap = new Dictionary<string, bool>();

		public BatchPropertiesChildWindow()
		{
			InitializeComponent();
			Loaded += windowLoaded;
		}

		private void windowLoaded( object sender, RoutedEventArgs e )
		{
			// OK and the tabs stay disabled until batchTypePropertiesReceived succeeds, because
			// saving and the fill methods need _batch loaded.
			OkButton.IsEnabled = false;
			TabControl.IsEnabled = false;
			BatchAttachmentDialog.AttachmentUpdated += attachmentUpdated;
			RegParamGrid.Columns[0].Header = StrRes.RegParamNameColumn;
			RegParamGrid.Columns[1].Header = StrRes.RegParamValueColumn;
			// The value column is editable only for users who may create batches.
			RegParamGrid.Columns[1].IsReadOnly = !App.CanCreateBatch;
			var asyncClient = new AsyncApplicationServer();
			asyncClient.BatchPropertiesReceived += batchPropertiesReceived;
			asyncClient.ExecuteGetBatchProperties();
			// Focus is set through the dispatcher so it runs after the current load handling. The
			// browser plugin gets focus first, then the window, then the OK button.
			App.Dispatcher.BeginInvoke( () =>
			{
				HtmlPage.Plugin.Focus();
				Focus();
				OkButton.Focus();
			} );
			// Registering with handledEventsToo set to true lets these handlers run even when the
			// name box itself marks Enter or the mouse press as handled.
			ParameterNameBox.AddHandler( KeyDownEvent, new KeyEventHandler( nameBoxKeyPressed ), true );
			ParameterNameBox.AddHandler( MouseLeftButtonDownEvent, new MouseButtonEventHandler( nameBoxMouseLeftButtonDown ), true );
		}

		private void batchPropertiesReceived( object sender, ResultReceivedEventArgs<DetailedBatch> e )
		{
			// A failed request closes the window with a false result.
			if( !e.IsSuccessful ) {
				DialogResult = false;
				return;
			}

			_batch = e.Result;
			// A type id of 0 means the batch has no batch type. The type handler is then called
			// directly with empty arguments instead of making a server request.
			if( _batch.BatchTypeId == 0 ) {
				batchTypePropertiesReceived( this, new ResultReceivedEventArgs<BatchType>( null, null ) );
				return;
			}
			var asyncClient = new AsyncApplicationServer();
			asyncClient.BatchTypePropertiesReceived += batchTypePropertiesReceived;
			asyncClient.ExecuteGetBatchTypeProperties( _batch.BatchTypeId );
		}

		private void batchTypePropertiesReceived( object sender, ResultReceivedEventArgs<BatchType> e )
		{
			if( !e.IsSuccessful ) {
				DialogResult = false;
				return;
			}
			OkButton.IsEnabled = true;
			TabControl.IsEnabled = true;
			_batchType = e.Result;
			// These run only after both _batch and _batchType are set, since each fill method
			// reads them.
			fillBatchProperties();
			fillProcessingProperties();
			fillErrorCounts();
			fillRegistrationParameters();
			// The attachment dialog is keyed by the application's current batch id, not by
			// _batch.Id.
			BatchAttachmentDialog.Init( App.GeneralInformation.BatchId );
			BatchAttachmentDialog.LoadAttachments();
		}

		private void fillBatchProperties()
		{
			Title = string.Format( StrRes.BatchPropertiesTitle, _batch.Name );
			BatchPriorityComboBox.SelectedValue = _batch.Priority.ToString();
			BatchPriorityComboBox.IsEnabled = App.CanChangePriority;
			BatchIdTextBlock.Text = _batch.Id.ToString();
			CommentTextBox.Text = !string.IsNullOrEmpty( _batch.Description ) ? _batch.Description : string.Empty;
			DocumentCountTextBlock.Text = string.Format( StrRes.ContainsDocumentsFormat, _batch.DocumentsCount );
			PageCountTextBlock.Text = string.Format( StrRes.ContainsFormat, _batch.PagesCount );
			// CreationDate is a Windows file time, converted to local time before formatting.
			CreationTextBlock.Text = DateTime.FromFileTime( _batch.CreationDate ).ToString( NonLocalizedStrings.DateTimeFormat );
			BatchTypeTextBlock.Text = _batchType != null ? _batchType.Name : StrRes.DefaultBatchTypeName;
		}

		private void fillProcessingProperties()
		{
			AssembledCountTextBlock.Text = _batch.AssembledDocumentsCount.ToString();
			RecognizedCountTextBlock.Text = _batch.RecognizedDocumentsCount.ToString();
			VerifiedCountTextBlock.Text = _batch.VerifiedDocumentsCount.ToString();
			ExportedCountTextBlock.Text = _batch.ExportedDocumentsCount.ToString();
			RecognizedSymbolsTextBlock.Text = _batch.RecognizedSymbolsCount.ToString();
			UncertainSymbolsTextBlock.Text = _batch.UncertainSymbolsCount.ToString();
			VerificationSymbolsTextBlock.Text = _batch.VerificationSymbolsCount.ToString();
		}

		private void fillErrorCounts()
		{
			int assembling = 0;
			int rule = 0;
			int format = 0;
			int unmatched = 0;
			int uncertain = 0;
			// Documents without loaded XML are skipped. Rule and format totals include warnings as
			// well as errors.
			foreach( DocumentControl docControl in App.DocumentControls ) {
				if( docControl.DocumentXml != null ) {
					DocumentErrorCount errorCount = docControl.DocumentXml.CalculateErrorCount();
					assembling += errorCount.AssemblingErrorCount;
					rule += errorCount.RuleErrorCount + errorCount.RuleWarningCount;
					format += errorCount.FormatErrorCount + errorCount.FormatWarningCount;
					unmatched += errorCount.UnmatchedErrorCount;
					uncertain += errorCount.UncertainFieldCount + errorCount.UncertainCharacterCount;
				}
			}
			AssemblingErrorTextBlock.Text = assembling.ToString();
			RuleErrorTextBlock.Text = rule.ToString();
			FormatErrorTextBlock.Text = format.ToString();
			UnmatchedErrorTextBlock.Text = unmatched.ToString();
		}

		private void okButtonClicked( object sender, RoutedEventArgs e )
		{
			saveUserChanges();
		}

		private void cancelButtonClicked( object sender, RoutedEventArgs e )
		{
			DialogResult = false;
		}

		/// <summary>
		/// Runs as a chain: the waiting window stays up until attachmentUpdated or changesSaved
		/// hides it. The priority combo values are parsed back to int, so they must be numeric
		/// strings.
		/// </summary>
		private void saveUserChanges()
		{
			App.ShowWaitingWindow( StrRes.SavingChanges );
			_batch.Description = CommentTextBox.Text;
			_batch.Priority = int.Parse( BatchPriorityComboBox.SelectedValue.ToString() );
			saveRegistrationParameters();
			BatchAttachmentDialog.UpdateAttachments();
		}

		private void attachmentUpdated( object sender, RequestCompletedEventArgs e )
		{
			// The batch update is sent only after attachments saved successfully. On failure the
			// window stays open, so the user can retry.
			if( e.IsSuccessful ) {
				AsyncApplicationServer asyncClient = new AsyncApplicationServer();
				asyncClient.BatchUpdated += changesSaved;
				asyncClient.ExecuteUpdateBatch( _batch );
			} else {
				App.HideWaitingWindow();
				InformationChildWindow messageWindow = new InformationChildWindow( e.Error.Message );
				messageWindow.Show();
			}
		}

		private void changesSaved( object sender, RequestCompletedEventArgs e )
		{
			App.HideWaitingWindow();
			if( e.IsSuccessful ) {
				DialogResult = true;
			} else {
				InformationChildWindow messageWindow = new InformationChildWindow( StrRes.SaveChangesFailed );
				messageWindow.Show();
			}
		}

		#region Managing registration parameters

		/// <summary>
		/// Inserts into the naturally sorted list at the first name that sorts after the new one.
		/// For example, "Field10" goes into ["Field2", "Field20"] at index 1. An equal name is
		/// ignored.
		/// </summary>
		private void addDefinition( ParameterDefinition newDefinition )
		{
			var comparer = new NaturalSortComparer();
			for( int i = 0; i < _availableDefinitions.Count; ++i ) {
				int comparisonResult = comparer.Compare( newDefinition.Name, _availableDefinitions[i].Name );
				if( comparisonResult == 0 ) {
					// batch type parameter name should be unique
					return;
				}
				if( comparisonResult < 0 ) {
					_availableDefinitions.Insert( i, newDefinition );
					return;
				}
			}
			_availableDefinitions.Add( newDefinition );
		}

		/// <summary>
		/// Removes the first exact, case-sensitive match and does nothing if the name is absent.
		/// </summary>
		private void deleteDefinition( string name )
		{
			for( int i = 0; i < _availableDefinitions.Count; ++i ) {
				if( name == _availableDefinitions[i].Name ) {
					_availableDefinitions.RemoveAt( i );
					break;
				}
			}
		}

		/// <summary>
		/// Does no duplicate check itself, because canAddParameter enforces that. An equal name
		/// would be inserted after the existing one.
		/// </summary>
		private void addParameter( RegistrationParameter newParameter )
		{
			var comparer = new NaturalSortComparer();
			for( int i = 0; i < _registrationParameters.Count; ++i ) {
				if( comparer.Compare( newParameter.Name, _registrationParameters[i].Name ) < 0 ) {
					_registrationParameters.Insert( i, newParameter );
					return;
				}
			}
			_registrationParameters.Add( newParameter );
		}

		private void fillRegistrationParameters()
		{
			// The required map and the definitions must be built before the properties loop below,
			// because that loop removes definitions from the new _availableDefinitions.
			if( _batchType != null && _batchType.PropertyDefs != null ) {
				var definitions = new List<ParameterDefinition>();
				foreach( RegistrationPropertyDef propertyDef in _batchType.PropertyDefs ) {
					_batchTypeParameterNameRequiredMap[propertyDef.Name] = propertyDef.IsRequired;
					definitions.Add( new ParameterDefinition( propertyDef.Name, propertyDef.IsRequired ) );
				}
				definitions.Sort( ( definition1, definition2 ) =>
				{
					var comparer = new NaturalSortComparer();
					return comparer.Compare( definition1.Name, definition2.Name );
				} );
				_availableDefinitions = new ObservableCollection<ParameterDefinition>( definitions );
			}

			if( _batch.Properties != null ) {
				bool isRequired;
				var parameters = new List<RegistrationParameter>();
				// A property whose name is a batch-type definition takes its required flag and
				// removes that definition from the drop-down, since the name is already used. Any
				// other name counts as not required.
				foreach( RegistrationProperty property in _batch.Properties ) {
					if( _batchTypeParameterNameRequiredMap.TryGetValue( property.Name, out isRequired ) ) {
						deleteDefinition( property.Name );
					} else {
						isRequired = false;
					}
					parameters.Add( new RegistrationParameter( property.Name, property.Value, isRequired ) );
				}
				parameters.Sort( ( parameter1, parameter2 ) =>
				{
					var comparer = new NaturalSortComparer();
					return comparer.Compare( parameter1.Name, parameter2.Name );
				} );
				_registrationParameters = new ObservableCollection<RegistrationParameter>( parameters );
			}

			// The bindings are set here, after both collections may have been replaced above.
			RegParamGrid.ItemsSource = _registrationParameters;
			if( _registrationParameters.Count > 0 ) {
				RegParamGrid.SelectedIndex = 0;
			}
			ParameterNameBox.DataContext = _availableDefinitions;
			RegParamTabItem.Header = string.Format( StrRes.BatchParametersFormat, _registrationParameters.Count );
		}

		private void gridLoadingRow( object sender, DataGridRowEventArgs e )
		{
			// Required parameters are drawn red and the others black.
			if( ( ( RegistrationParameter )e.Row.DataContext ).IsRequired ) {
				e.Row.Foreground = ColorTools.SolidBrushFromName( ColorName.Red );
			} else {
				e.Row.Foreground = ColorTools.BlackBrush;
			}
		}

		private void currentCellChanged( object sender, EventArgs e )
		{
			// Whenever a row is selected, the current cell moves to the value column, so editing
			// lands on the value rather than the name.
			if( RegParamGrid.SelectedItem != null ) {
				RegParamGrid.CurrentColumn = RegParamGrid.Columns[1];
			}
		}

		private void gridSelectionChanged( object sender, SelectionChangedEventArgs e )
		{
			ParameterNameBox.IsEnabled = App.CanCreateBatch;
			RemoveButton.IsEnabled = App.CanCreateBatch 
				&& RegParamGrid.SelectedItems != null 
				&& RegParamGrid.SelectedItems.Count > 0;
		}

		private void nameBoxGotFocus( object sender, RoutedEventArgs e )
		{
			ParameterNameBox.IsDropDownOpen = true;
		}

		private void nameBoxMouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			if( !ParameterNameBox.IsDropDownOpen ) {
				ParameterNameBox.IsDropDownOpen = true;
			}
		}

		private void nameBoxTextChanged( object sender, RoutedEventArgs e )
		{
			AddButton.IsEnabled = canAddParameter( ParameterNameBox.Text );
		}

		private bool canAddParameter( string name )
		{
			// The name is trimmed, then compared exactly and case-sensitively with existing names.
			// For example, " Code " is rejected when "Code" already exists.
			if( string.IsNullOrWhiteSpace( name ) || !App.CanCreateBatch ) {
				return false;
			}
			name = name.Trim();
			foreach( RegistrationParameter currentParameter in _registrationParameters ) {
				if( name == currentParameter.Name ) {
					// parameter name should be unique
					return false;
				}
			}
			return true;
		}

		private void addParameterToGrid( string name )
		{
			if( !canAddParameter( name ) ) {
				return;
			}
			name = name.Trim();
			bool isRequired;
			// A batch-type name takes its required flag and leaves the drop-down, which keeps the
			// two collections disjoint.
			if( _batchTypeParameterNameRequiredMap.TryGetValue( name, out isRequired ) ) {
				deleteDefinition( name );
			} else {
				isRequired = false;
			}
			var newParameter = new RegistrationParameter( name, string.Empty, isRequired );
			addParameter( newParameter );
			RegParamGrid.SelectedItems.Clear();
			RegParamGrid.SelectedItems.Add( newParameter );
			RegParamTabItem.Header = string.Format( StrRes.BatchParametersFormat, _registrationParameters.Count );
			ParameterNameBox.Text = string.Empty;
			// Scrolling and editing are deferred so the grid has first processed the newly
			// inserted row.
			App.Dispatcher.BeginInvoke( () =>
			{
				RegParamGrid.ScrollIntoView( newParameter, null );
				RegParamGrid.Focus();
				RegParamGrid.BeginEdit();
			} );
		}

		private void nameBoxKeyPressed( object sender, KeyEventArgs e )
		{
			if( e.Key == Key.Enter ) {
				addParameterToGrid( ParameterNameBox.Text );
			}
		}

		private void popupMouseReleased( object sender, MouseButtonEventArgs e )
		{
			// Closing the drop-down is deferred until the current mouse event has been processed.
			App.Dispatcher.BeginInvoke( () =>
			{
				ParameterNameBox.IsDropDownOpen = false;
			} );
		}

		private void addParameterButtonClicked( object sender, RoutedEventArgs e )
		{
			addParameterToGrid( ParameterNameBox.Text );
		}

		private void removeParametersButtonClicked( object sender, RoutedEventArgs e )
		{
			// Selected items are copied into an array first, because removing rows from
			// _registrationParameters changes SelectedItems while it is being read.
			RegistrationParameter[] selectedParameters = new RegistrationParameter[RegParamGrid.SelectedItems.Count];
			for( int i = 0; i < selectedParameters.Length; ++i ) {
				selectedParameters[i] = ( RegistrationParameter )RegParamGrid.SelectedItems[i];
			}
			foreach( RegistrationParameter selectedParameter in selectedParameters ) {
				_registrationParameters.Remove( selectedParameter );
				bool isRequired;
				// Batch-type names go back into the drop-down in sorted position, while free-form
				// names are simply dropped.
				if( _batchTypeParameterNameRequiredMap.TryGetValue( selectedParameter.Name, out isRequired ) ) {
					addDefinition( new ParameterDefinition( selectedParameter.Name, isRequired ) );
				}
			}
			RegParamTabItem.Header = string.Format( StrRes.BatchParametersFormat, _registrationParameters.Count );
		}

		private void saveRegistrationParameters()
		{
			// The batch's property list is rebuilt from the grid in grid order, and null values
			// are stored as empty strings.
			if( _batch.Properties == null ) {
				_batch.Properties = new DetailedBatch.PropertiesType();
			} else {
				_batch.Properties.Clear();
			}
			foreach( RegistrationParameter parameter in _registrationParameters ) {
				var newProperty = new RegistrationProperty();
				newProperty.Name = parameter.Name;
				newProperty.Value = parameter.Value ?? string.Empty;
				_batch.Properties.Add( newProperty );
			}
		}

		#endregion
	}
}
