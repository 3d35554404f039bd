/*
 * Loads the current batch, then its batch type, from the application server in two chained
 * asynchronous calls. It keeps OK and the tabs disabled until both calls arrive, then fills
 * read-only batch, processing and error-count fields and an editable grid of registration
 * parameters. Names offered for new parameters come from the batch type's definitions: a name
 * leaves the offered list while a parameter with that name is in the grid, and returns in sorted
 * position when that parameter is removed. Saving runs in a fixed order: copy the comment,
 * priority and grid into the batch, update attachments, and only after the attachments succeed,
 * send the batch update.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Child window used to display additional information about current batch
	/// </summary>	
	public partial class BatchPropertiesChildWindow
	{
		/// <summary>
		/// Set only when the properties call succeeds; every fill and save method reads it, and OK
		/// stays disabled until after it is set.
		/// </summary>
		private DetailedBatch _batch;
		/// <summary>
		/// Holds the result passed to batchTypePropertiesReceived, which is null for a batch with
		/// BatchTypeId 0; fillBatchProperties and fillRegistrationParameters both check for null.
		/// </summary>
		private BatchType _batchType;
		private ObservableCollection<RegistrationParameter> _registrationParameters = new ObservableCollection<RegistrationParameter>();
		/// <summary>
		/// Names offered by ParameterNameBox, kept in comparer order and without names already in
		/// the grid. Both collections are replaced in fillRegistrationParameters before being
		/// bound, so the bindings see the new instances.
		/// </summary>
		private ObservableCollection<ParameterDefinition> _availableDefinitions = new ObservableCollection<ParameterDefinition>();
		/// <summary>
		/// Required flag for each batch-type parameter name. A name not found here is treated as
		/// optional and is never offered back after removal.
		/// </summary>
		Dictionary<string, bool> _batchTypeParameterNameRequiredMap = new Dictionary<string, bool>();
		public BatchPropertiesChildWindow()
		{
			InitializeComponent();			
			Loaded += windowLoaded;
		}

		private void windowLoaded(object sender,RoutedEventArgs e)
		{
			// Stays disabled until batchTypePropertiesReceived succeeds, so OK cannot save a batch
			// that has not loaded.
			OkButton.IsEnabled = false;
			TabControl.IsEnabled = false;
			// attachmentUpdated continues the save chain that saveUserChanges starts.
			BatchAttachmentDialog.AttachmentUpdated += attachmentUpdated;

			RegParamGrid.Columns[0].Header = StrRes.RegParamNameColumn;
			RegParamGrid.Columns[1].Header = StrRes.RegParamValueColumn;

			AsyncApplicationServer asyncServer = new AsyncApplicationServer();
			asyncServer.BatchPropertiesReceived += batchPropertiesReceived;
			asyncServer.ExecuteGetBatchProperties();

			// Runs after this handler returns; the browser plugin must hold focus before OK can
			// take keyboard focus.
			Dispatcher.BeginInvoke(() =>
				{
					HtmlPage.Plugin.Focus();
					Focus(); OkButton.Focus();

				});

            // handledEventsToo is true so these handlers still run when the AutoCompleteBox marks
            // Enter or mouse-down as handled.
            ParameterNameBox.AddHandler(KeyDownEvent, new KeyEventHandler(nameBoxKeyPressed), true);
            ParameterNameBox.AddHandler(MouseLeftButtonDownEvent, new MouseButtonEventHandler(nameBoxMouseLeftButtonDown), true);
		}

		private void batchPropertiesReceived(object sender, ResultReceivedEventArgs<DetailedBatch> e)
		{
			// Any failure closes the dialog with a false result.
			if (!e.IsSuccessful)
			{
				DialogResult = false;
				return;
			}

			_batch = e.Result;			

            // Skips the server call and hands batchTypePropertiesReceived an args object with a
            // null result directly.
            if (_batch.BatchTypeId == 0)
            {
                batchTypePropertiesReceived( this,new ResultReceivedEventArgs<BatchType>( null,null));
                return;
            }
			AsyncApplicationServer asyncServer = new AsyncApplicationServer();
			asyncServer.BatchTypePropertiesReceived += batchTypePropertiesReceived;
			asyncServer.ExecuteGetBatchTypeProperties(_batch.BatchTypeId);
		}

		private void batchTypePropertiesReceived(object sender, ResultReceivedEventArgs<BatchType> e)
		{
			if (!e.IsSuccessful)
			{
				DialogResult = false;
				return;
			}
            // Enabled only here, once both the batch and its type are known.
            OkButton.IsEnabled = true;
            TabControl.IsEnabled = true;

			_batchType = e.Result;
			// _batchType must be assigned first because fillBatchProperties and
			// fillRegistrationParameters read it.
			fillBatchProperties();
			fillProcessingProperties();
			fillErrorCounts();
			fillRegistrationParameters();

			// Attachments are keyed by the application's current batch id, not by _batch.Id.
			BatchAttachmentDialog.Init(App.GeneralInformation.BatchId);
			BatchAttachmentDialog.LoadAttachments();
		}
		
		private void fillBatchProperties()
		{
			//Fill batch properties children window fields
			Title = string.Format(StrRes.BatchPropertiesTitle,_batch.Name);
		    // Selected by the string form of the integer priority. saveUserChanges parses it back,
		    // so with the box disabled the saved priority is the loaded one.
		    BatchPriorityComboBox.SelectedValue = _batch.Priority.ToString();
            BatchPriorityComboBox.IsEnabled = false;
			BatchIdTextBlock.Text = _batch.Id.ToString();
			CommentTextBox.Text = !string.IsNullOrEmpty(_batch.Description) ? _batch.Description : string.Empty;
			DocumentCountTextBlock.Text = string.Format(StrRes.ContainsDocumentsFormat, _batch.DocumentsCount);
			PageCountTextBlock.Text = string.Format(StrRes.ContainsFormat, _batch.PagesCount);
			// CreationDate is a Windows file time, which FromFileTime converts to local time
			// before formatting.
			CreationTextBlock.Text = DateTime.FromFileTime(_batch.CreationDate).ToString(NonLocalizedStrings.DateTimeFormat);
            BatchTypeTextBlock.Text = (_batchType != null) ? _batchType.Name : StrRes.DefaultBatchTypeName;
		}

		private void fillProcessingProperties()
		{
			//Fill batch processing properties children window fields
			AssembledCountTextBlock.Text = _batch.AssembledDocumentsCount.ToString();
			RecognizedCountTextBlock.Text = _batch.RecognizedDocumentsCount.ToString();
			VerifiedCountTextBlock.Text = _batch.VerifiedDocumentsCount.ToString();
			ExportedCountTextBlock.Text = _batch.ExportedDocumentsCount.ToString();

			RecognizedSymbolsTextBlock.Text = _batch.RecognizedSymbolsCount.ToString();
			UncertainSymbolsTextBlock.Text = _batch.UncertainSymbolsCount.ToString();
			VerificationSymbolsTextBlock.Text = _batch.VerificationSymbolsCount.ToString();
		}

		/// <summary>
		/// Sums counts over all document controls, skipping any without DocumentXml. Warnings count
		/// as errors, so 2 rule errors plus 3 rule warnings show as 5.
		/// </summary>
		private void fillErrorCounts()
		{
			int assemblingErrorCount = 0;
			int ruleErrorCount = 0;
			int formatErrorCount = 0;
			int unmatchedErrorCount = 0;
			int uncertainCount = 0;
      DocumentErrorCount errorCount;
			foreach (var documentControl in App.DocumentControls)
			{
				if (documentControl.DocumentXml != null)
				{
					errorCount = documentControl.DocumentXml.CalculateErrorCount();
					
					assemblingErrorCount += errorCount.AssemblingErrorCount;
					ruleErrorCount += errorCount.RuleErrorCount + errorCount.RuleWarningCount;
					formatErrorCount += errorCount.FormatErrorCount + errorCount.FormatWarningCount;
					unmatchedErrorCount += errorCount.UnmatchedErrorCount;
					uncertainCount += errorCount.UncertainFieldCount + errorCount.UncertainCharacterCount;
				}
			}
			
			AssemblingErrorTextBlock.Text = assemblingErrorCount.ToString();
			RuleErrorTextBlock.Text = ruleErrorCount.ToString();
			FormatErrorTextBlock.Text = formatErrorCount.ToString();
			UnmatchedErrorTextBlock.Text = unmatchedErrorCount.ToString();

		}

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			saveUserChanges();
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			DialogResult = false;
		}

		private void saveUserChanges()
		{
			// The waiting window stays up until attachmentUpdated reports a failure or
			// changesSaved runs.
			App.ShowWaitingWindow(StrRes.SavingChanges);
			_batch.Description = CommentTextBox.Text;
            _batch.Priority = int.Parse(this.BatchPriorityComboBox.SelectedValue.ToString());
			saveRegistrationParameters();
			// The batch itself is sent from attachmentUpdated, so it is written only after the
			// attachment update succeeds.
			BatchAttachmentDialog.UpdateAttachments();
		}

		private void attachmentUpdated(object sender, RequestCompletedEventArgs e)
		{
			if (e.IsSuccessful)
			{
				AsyncApplicationServer applicationServer = new AsyncApplicationServer();
				applicationServer.BatchUpdated += changesSaved;
				applicationServer.ExecuteUpdateBatch(_batch);
			}
			else
			{
				App.HideWaitingWindow();
				InformationChildWindow child = new InformationChildWindow(e.Error.Message);
				child.Show();
			}
		}

		private void changesSaved(object sender, RequestCompletedEventArgs e)
		{
			App.HideWaitingWindow();
			if (e.IsSuccessful)
			{
				DialogResult = true;
			}
			else
			{
				InformationChildWindow child = new InformationChildWindow(StrRes.SaveChangesFailed);
				child.Show();
			}
		}

		/// <summary>
		/// Inserts before the first entry the comparer ranks after the new name, which keeps the
		/// list ordered. If the comparer puts the new name after index 0 and before index 1, it
		/// lands at index 1; if it ranks after every entry, it is appended. An equal name leaves
		/// the list unchanged.
		/// </summary>
		private void addDefinition(ParameterDefinition newDefinition)
		{
			NaturalSortComparer comparer = new NaturalSortComparer();

			for (int i = 0; i < _availableDefinitions.Count; i++)
			{
				int comparisonResult = comparer.Compare(newDefinition.Name, this._availableDefinitions[i].Name);
				if (comparisonResult == 0)
				{ // just in case
					return;
				}

				if (comparisonResult < 0)
				{
					this._availableDefinitions.Insert(i, newDefinition);
					return;
				}
			}
			this._availableDefinitions.Add(newDefinition);
		}

		/// <summary>
		/// Exact, case-sensitive match; only the first matching entry is removed.
		/// </summary>
		private void deleteDefinition(string name)
		{
			for (int i = 0; i < this._availableDefinitions.Count; i++)
			{
				if ( name == this._availableDefinitions[i].Name ) 
				{
					this._availableDefinitions.RemoveAt(i);
					break;
				}
			}
		}

		/// <summary>
		/// Same ordered insert as addDefinition but without a duplicate check. Callers rely on
		/// canAddParameter for that, and an equal name is placed after the existing one.
		/// </summary>
		private void addParameter(RegistrationParameter newParameter)
		{
			NaturalSortComparer comparer = new NaturalSortComparer();

			for (int i = 0; i < this._registrationParameters.Count; i++)
			{
				if ( comparer.Compare(newParameter.Name, this._registrationParameters[i].Name ) < 0 ) 
				{
					this._registrationParameters.Insert(i, newParameter);
					return;
				}
			}

			this._registrationParameters.Add(newParameter);
		}

		private void fillRegistrationParameters()
		{
		    // Builds the required map and a sorted definition list; with no batch type both stay
		    // empty.
		    if ((_batchType != null) && (_batchType.PropertyDefs != null))
		    {
		        List<ParameterDefinition> availableParameterDefinitions = new List<ParameterDefinition>();
		        foreach (RegistrationPropertyDef regPropDef in _batchType.PropertyDefs)
		        {
		            _batchTypeParameterNameRequiredMap[regPropDef.Name] = regPropDef.IsRequired;
		            availableParameterDefinitions.Add(new ParameterDefinition(
		                                                  regPropDef.Name,
		                                                  regPropDef.IsRequired));
		        }

		        NaturalSortComparer comparer = new NaturalSortComparer();
		        availableParameterDefinitions.Sort(
		            (definition1, definition2) => comparer.Compare(definition1.Name, definition2.Name));

		        this._availableDefinitions = new ObservableCollection<ParameterDefinition>(availableParameterDefinitions);
		    }

		    if (_batch.Properties != null)
			{
	            List<RegistrationParameter> registrationParameters = new List<RegistrationParameter>();
	            foreach ( RegistrationProperty property in _batch.Properties)
	            {
		            bool isRequired;
					// A batch-type name already on the batch is removed from the offered list,
					// since it is already in the grid.
					if ( _batchTypeParameterNameRequiredMap.TryGetValue(property.Name, out isRequired))
		            {
			            deleteDefinition(property.Name);
		            }
					else
		            {
			            isRequired = false;
		            }

		            registrationParameters.Add(new RegistrationParameter(property.Name,
		                                                    property.Value, 
		                                                    isRequired
		                                                    ));
	            }

		        NaturalSortComparer comparer = new NaturalSortComparer();
				registrationParameters.Sort(
					( parameter1, parameter2 ) => comparer.Compare( parameter1.Name, parameter2.Name ) );

				this._registrationParameters = new ObservableCollection<RegistrationParameter>( registrationParameters );
			}

			// Bound only after both collections have been replaced above.
			RegParamGrid.ItemsSource = this._registrationParameters;
			if (this._registrationParameters.Count > 0)
				RegParamGrid.SelectedIndex = 0;

			this.ParameterNameBox.DataContext = this._availableDefinitions;
			// The tab header shows the parameter count; each add and remove refreshes it.
			this.RegParamTabItem.Header = String.Format(StrRes.BatchParametersFormat, this._registrationParameters.Count);
		}

		private void gridLoadingRow(object sender, DataGridRowEventArgs e)
		{
			// Rows for required parameters are drawn in red.
			if (((RegistrationParameter) e.Row.DataContext).IsRequired)
			{
				e.Row.Foreground = ColorTools.SolidBrushFromName(ColorName.Red);
			}
			else
			{
				e.Row.Foreground = ColorTools.BlackBrush;
			}
		}

		private void currentCellChanged(object sender, EventArgs e)
		{
			// Moves the current cell to the value column, so keyboard editing goes to the value
			// and not the name.
			if (RegParamGrid.SelectedItem != null)
				RegParamGrid.CurrentColumn = this.RegParamGrid.Columns[1];
		}

		private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
		{			
			this.ParameterNameBox.IsEnabled = true;
			this.RemoveButton.IsEnabled = this.RegParamGrid.SelectedItems != null && this.RegParamGrid.SelectedItems.Count > 0; 
		}

		private void nameBoxGotFocus(object sender, RoutedEventArgs e)
		{
			ParameterNameBox.IsDropDownOpen = true;
		}

		private void nameBoxMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			if( !ParameterNameBox.IsDropDownOpen )
				ParameterNameBox.IsDropDownOpen = true;
		}

		private void nameBoxTextChanged(object sender, RoutedEventArgs e)
		{
			this.AddButton.IsEnabled = canAddParameter(ParameterNameBox.Text);
		}

		/// <summary>
		/// Rejects null or whitespace-only text. The trimmed name is compared case-sensitively with
		/// the grid, so " Foo " is refused when "Foo" exists.
		/// </summary>
		private bool canAddParameter(string name)
		{
			if ( String.IsNullOrWhiteSpace(name))
			{
				return false;
			}
			name = name.Trim();
			foreach (RegistrationParameter parameter in this._registrationParameters)
			{
				if ( name == parameter.Name)
				{
					return false;
				}
			}
			return true;
		}

		private void addParameterToGrid(string name)
		{
			if (!canAddParameter(name))
			{
				return;
			}

			name = name.Trim();
			bool isRequired;
			// A batch-type name takes its required flag and leaves the offered list; any other
			// name is optional.
			if (_batchTypeParameterNameRequiredMap.TryGetValue(name, out isRequired))
			{
				deleteDefinition(name);
			}
			else
			{ 
				isRequired = false;
			}

			RegistrationParameter newParameter = new RegistrationParameter(name, "", isRequired);

			this.addParameter(newParameter);
			this.RegParamGrid.SelectedItems.Clear();
			this.RegParamGrid.SelectedItems.Add(newParameter);
			this.RegParamTabItem.Header = String.Format(StrRes.BatchParametersFormat, this._registrationParameters.Count);

			this.ParameterNameBox.Text = "";
			// Deferred so the grid has a row for the new item before scrolling to it and starting
			// the edit.
			this.Dispatcher.BeginInvoke( () =>
			{
				RegParamGrid.ScrollIntoView(newParameter, null );
				RegParamGrid.Focus();
				RegParamGrid.BeginEdit(); } );
		}

		private void nameBoxKeyPressed(object sender, KeyEventArgs e)
		{
			if (e.Key == System.Windows.Input.Key.Enter)
			{
				addParameterToGrid(ParameterNameBox.Text);
			}
		}

		private void popupMouseReleased(object sender, MouseButtonEventArgs e)
		{
			// Wait, the bug in the AutoCompleteBox component
			this.Dispatcher.BeginInvoke(() => ParameterNameBox.IsDropDownOpen = false);
		}

		private void addParameterButtonClicked(object sender, RoutedEventArgs e)
		{
			addParameterToGrid(ParameterNameBox.Text);
		}

		private void removeParametersButtonClicked(object sender, RoutedEventArgs e)
		{
			// The selection is copied first because removing items from the bound collection
			// changes SelectedItems during the loop.
			RegistrationParameter[] deletedParameters = new RegistrationParameter[this.RegParamGrid.SelectedItems.Count];
			for (int i = 0; i < deletedParameters.Length; i++)
			{
				deletedParameters[i] = (RegistrationParameter)this.RegParamGrid.SelectedItems[i];
			}

			foreach (RegistrationParameter deletedParameter in deletedParameters)
			{
				this._registrationParameters.Remove( deletedParameter );
				bool required;
				// Only names defined by the batch type return to the offered list, with their
				// original required flag.
				if (this._batchTypeParameterNameRequiredMap.TryGetValue(deletedParameter.Name, out required))
				{
					this.addDefinition(new ParameterDefinition(deletedParameter.Name, required));
				}
			}

			this.RegParamTabItem.Header = String.Format(StrRes.BatchParametersFormat, this._registrationParameters.Count);
		}

		private void saveRegistrationParameters()
		{
			// Properties is rebuilt from the grid in grid order, so removed rows disappear from
			// the batch. Null values are stored as empty strings.
			if (_batch.Properties == null)
			{
				_batch.Properties = new DetailedBatch.PropertiesType();
			}
			else
			{
				_batch.Properties.Clear();
			}

			RegistrationProperty property;
			foreach ( RegistrationParameter parameter in this._registrationParameters )
			{
				property = new RegistrationProperty();
				property.Name = parameter.Name;
				property.Value = parameter.Value ?? string.Empty;
				this._batch.Properties.Add(property);
			}
		}

	}
}
