/*
 * Shows and edits the properties of one document from App.DocumentControls in a Silverlight child
 * window. Loading runs three asynchronous server requests in a chain: document properties, then
 * task document properties (skipped when TaskId is 0), then owner properties (skipped when OwnerId
 * is 0). Only after the last one succeeds are the controls enabled and filled, and any failed step
 * closes the window with DialogResult false. Saving runs a second chain: an optional server rule
 * check of a changed comment, then copying the grid parameters into _documentInfo, updating
 * attachments, setting the document properties and finally setting the priority. The waiting
 * window stays up until that chain ends or fails.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.ObjectModel;
using System.Collections.Generic;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class DocumentPropertiesChildWindow : ChildWindow
    {
        /// <summary>
        /// Zero-based position of the document in App.DocumentControls; the title shows it
        /// one-based.
        /// </summary>
        private int _index;
        private DocumentControl _documentControl;
        private Document2 _documentInfo;                    // Information about document obtained from server
        private TaskDocument _taskDocument;                 // Information about document in task obtained from server
        private User _userInfo;                             // Information about responsible obtained from server
        /// <summary>
        /// Stays null when the document has no DocumentXml, and cancel and save both treat null as
        /// "no editable comment".
        /// </summary>
        private string _initComment;                        // Initial comment value
        /// <summary>
        /// Starts empty so the grid has a collection to bind even when the server returns no
        /// Properties; fillRegistrationParameters may replace this instance.
        /// </summary>
        private ObservableCollection<RegistrationParameter> _registrationParameters = new ObservableCollection<RegistrationParameter>();

        public DocumentPropertiesChildWindow(int documentId)
        {
            InitializeComponent();
            Loaded += windowLoaded;

            // The first control whose Id matches wins. If none matches, _documentControl stays
            // null and _index stays 0.
            _documentControl = null;
            _index = 0;
            for (int i = 0; i < App.DocumentControls.Count; i++)
            {
                if (App.DocumentControls[i].Id == documentId)
                {
                    _index = i;
                    _documentControl = App.DocumentControls[i];
                    break;
                }
            }
        }

        // Loaded event handler
        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            // Both stay disabled until userPropertiesReceived ends the load chain, so OK cannot
            // save while _documentInfo is still unset.
            OkButton.IsEnabled = false;
            TabControl.IsEnabled = false;

            string templateName = _documentControl.TemplateNameTextBlock.Text;
            // For example, the third control (index 2) is shown as 3 in the title.
            Title = string.Format(StrRes.DocumentPropertiesTitle, _index + 1, templateName);
            // The attachment dialog raises this event after UpdateAttachments, and the handler
            // continues the save chain.
            DocumentAttachmentDialog.AttachmentUpdated += attachmentUpdated;
            RegParamGrid.Columns[0].Header = StrRes.RegParamNameColumn;
            RegParamGrid.Columns[1].Header = StrRes.RegParamValueColumn;
            // The value column is read-only only when the user has neither the document-data nor
            // the batch modify right.
            RegParamGrid.Columns[1].IsReadOnly = !App.CanModifyDocumentData && !App.CanModifyBatch;
            AsyncApplicationServer server = new AsyncApplicationServer();
            server.DocumentPropertiesReceived += documentPropertiesReceived;
            // The result comes back through documentPropertiesReceived, which starts the rest of
            // the load chain.
            server.ExecuteGetDocumentProperties(_documentControl.Id);

            // Send Focus event to Plugin to enable page scrolling
            App.Dispatcher.BeginInvoke(new Action(() =>
            {
                HtmlPage.Plugin.Focus();
                Focus();
                OkButton.Focus();
            }));

            //for Firefox autoComplete issue fixing
            ParameterNameBox.AddHandler(KeyDownEvent, new KeyEventHandler(nameBoxKeyPressed), true);
            ParameterNameBox.AddHandler(MouseLeftButtonDownEvent, new MouseButtonEventHandler(nameBoxMouseLeftButtonDown), true);
        }

        // Received document properties from server
        private void documentPropertiesReceived(object sender, ResultReceivedEventArgs<Document2> e)
        {
            if (!e.IsSuccessful)
            {
                // Any failed load step closes the dialog at once as cancelled.
                DialogResult = false;
                return;
            }

            _documentInfo = e.Result;
            if (_documentInfo.TaskId == 0)
            {
                // A document outside any task skips the server request, and the next step is
                // called directly with a null result. fillDocumentProperties copes with a null
                // _taskDocument.
                taskDocumentPropertiesFound(this, new ResultReceivedEventArgs<TaskDocument>(null, null));
            }
            else
            {
                AsyncApplicationServer server = new AsyncApplicationServer();
                server.TaskDocumentPropertiesFound += taskDocumentPropertiesFound;
                // The lookup is by document id, not by TaskId.
                server.ExecuteFindTaskDocumentProperties(_documentControl.Id);
            }
        }

        // Received document task properties from server
        private void taskDocumentPropertiesFound(object sender, ResultReceivedEventArgs<TaskDocument> e)
        {
            if (!e.IsSuccessful)
            {
                DialogResult = false;
                return;
            }
            _taskDocument = e.Result;

            if (_documentInfo.OwnerId == 0)
            {
                // With no owner, _userInfo is left null and the "assigned to" text is not set.
                userPropertiesReceived(this, new ResultReceivedEventArgs<User>(null, null));
            }
            else
            {
                AsyncApplicationServer server = new AsyncApplicationServer();
                server.UserPropertiesReceived += userPropertiesReceived;
                server.ExecuteGetUserProperties(_documentInfo.OwnerId);
            }
        }

        // Received responsible properties from server
        private void userPropertiesReceived(object sender, ResultReceivedEventArgs<User> e)
        {
            if (!e.IsSuccessful)
            {
                DialogResult = false;
                return;
            }
            OkButton.IsEnabled = true;
            TabControl.IsEnabled = true;
            _userInfo = e.Result;
            // These fill methods read _documentInfo, _taskDocument and _userInfo, so they can run
            // only after all three load steps.
            fillDocumentProperties();
            fillProcessingProperties();
            fillErrorCounts();
            fillRegistrationParameters();

            // Initialize attachments
            DocumentAttachmentDialog.Init(_documentControl.Id);
            DocumentAttachmentDialog.LoadAttachments();
        }

        // Fill Document information
        private void fillDocumentProperties()
        {
            // The combo box is matched by the priority's text, for example 3 becomes "3";
            // saveUserChanges parses the selected value back with int.Parse.
            DocumentPriorityComboBox.SelectedValue = _documentInfo.Priority.ToString();
            DocumentPriorityComboBox.IsEnabled = App.CanChangePriority;
            ContainsTextBlock.Text = string.Format(StrRes.ContainsFormat, _documentInfo.PageCount);
            TaskIdTextBlock.Text = _documentInfo.TaskId.ToString();
            if (_userInfo != null)
            {
                AssignedToTextBlock.Text = _userInfo.Name;
            }
            DocumentIdTextBlock.Text = _documentInfo.Id.ToString();
            // The comment is editable only when the document XML is loaded. Its starting value is
            // kept in _initComment so changes can be detected and undone.
            if (_documentControl.DocumentXml != null)
            {
                DocumentCommentTextBox.Text = _documentControl.DocumentXml.Header.Comment;
                _initComment = DocumentCommentTextBox.Text;
            }
            else
            {
                DocumentCommentTextBox.IsReadOnly = true;
                // This branch reads _taskDocument.Comment and _taskDocument.TemplateName. A null
                // _taskDocument shows an empty comment and the unprocessed template text.
                DocumentCommentTextBox.Text = _taskDocument == null || _taskDocument.Comment == null ? string.Empty : _taskDocument.Comment;
            }
            // An empty or missing template name shows the unprocessed-template text instead of the
            // formatted name.
            TemplateTextBlock.Text = _taskDocument == null || string.IsNullOrEmpty(_taskDocument.TemplateName) ?
                StrRes.UnprocessedTemplate : string.Format(StrRes.TemplateFormat, _taskDocument.TemplateName);
        }

        // Fill Processing Properties information
        private void fillProcessingProperties()
        {
            // The wording is inverted: "Yes" (assembled) when there are no assembling errors.
            IsAssembledTextBlock.Text = _documentInfo.HasAssemblingErrors ? StrRes.No : StrRes.Yes;
            // Each flag is tested by masking its bit out of Flags; a nonzero result means the flag
            // is set.
            IsRecognizedTextBlock.Text = (_documentInfo.Flags & DocumentFlags.TDF_RECOGNIZED) != 0 ? StrRes.Yes : StrRes.No;
            IsVerifiedTextBlock.Text = (_documentInfo.Flags & DocumentFlags.TDF_VERIFIED) != 0 ? StrRes.Yes : StrRes.No;
            IsExportedTextBlock.Text = (_documentInfo.Flags & DocumentFlags.TDF_EXPORTED) != 0 ? StrRes.Yes : StrRes.No;
            RecognizedSymbolsTextBlock.Text = _documentInfo.TotalSymbols.ToString();          
            UncertainSymbolsTextBlock.Text = _documentInfo.UncertainSymbols.ToString();
            ForVerificationTextBlock.Text = _documentInfo.VerificationSymbols.ToString();
        }

        // Fill error count information
        private void fillErrorCounts()
        {
            // All counts stay 0 when no DocumentXml is loaded.
            int assembling = 0, rule = 0, format = 0, unmatched = 0;
            if (_documentControl.DocumentXml != null)
            {
                DocumentErrorCount errorCount = _documentControl.DocumentXml.CalculateErrorCount();
                assembling = errorCount.AssemblingErrorCount;
                // Rule and format counts add warnings to errors; for example, 2 rule errors and 3
                // rule warnings show as 5.
                rule = errorCount.RuleErrorCount + errorCount.RuleWarningCount;
                format = errorCount.FormatErrorCount + errorCount.FormatWarningCount;
                unmatched = errorCount.UnmatchedErrorCount;
            }

            AssemblingErrorTextBlock.Text = assembling.ToString();
            RuleErrorTextBlock.Text = rule.ToString();
            FormatErrorTextBlock.Text = format.ToString();
            UnmatchedErrorTextBlock.Text = unmatched.ToString();
        }

        // Click OK button
        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            saveUserChanges();
        }

        // Click Cancel button
        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            if (_initComment != null)
            {
                // A comment that passed the rule check has already been written into the shared
                // XML. If a later save step failed, cancelling puts the original back.
                _documentControl.DocumentXml.Header.Comment = _initComment;
            }
            DialogResult = false;
        }

        // Save all changes made by user
        private void saveUserChanges()
        {
            // Every path through the save chain ends by hiding this window, either on a failure or
            // in changesSaved.
            App.ShowWaitingWindow(StrRes.SavingChanges);
            // The priority is stored only in the local _documentInfo here; it reaches the server
            // in the last step, changesSaved's request.
            _documentInfo.Priority = int.Parse(DocumentPriorityComboBox.SelectedValue.ToString());
            // The rule check runs only for a changed comment. When DocumentXml is null,
            // _initComment is also null and the else branch is taken.
            if (_documentControl.DocumentXml != null && _initComment != DocumentCommentTextBox.Text)
            {
                // The new comment goes into the XML before the check so the server checker sees
                // it.
                _documentControl.DocumentXml.Header.Comment = DocumentCommentTextBox.Text;
                ServerRuleChecker checker = new ServerRuleChecker(_documentControl.DocumentXml, null, false);
                checker.RuleChecked += ruleChecked;
                checker.CheckRules();
            }
            else
            {
                // An unchanged comment skips the rule check and goes straight to parameters and
                // attachments.
                saveRegistrationParameters();
                DocumentAttachmentDialog.UpdateAttachments();
            }
        }

        // Comment is checked
        private void ruleChecked(object sender, RequestCompletedEventArgs e)
        {
            if (e.IsSuccessful)
            {
                saveRegistrationParameters();
                DocumentAttachmentDialog.UpdateAttachments();
            }
            else
            {
                // On a failed rule check the original comment is restored and the dialog stays
                // open for another try.
                _documentControl.DocumentXml.Header.Comment = _initComment;
                App.HideWaitingWindow();
                InformationChildWindow window = new InformationChildWindow(e.Error.Message);
                window.Show();
            }
        }

        // Attachment was updated
        private void attachmentUpdated(object sender, RequestCompletedEventArgs e)
        {
            // An attachment failure ends the chain, so neither properties nor priority are sent.
            if (!e.IsSuccessful)
            {
                App.HideWaitingWindow();
                InformationChildWindow window = new InformationChildWindow(e.Error.Message);
                window.Show();
            }
            else
            {
                AsyncApplicationServer server = new AsyncApplicationServer();
                server.DocumentPropertiesSet += propertiesSaved;
                // This sends _documentInfo, including the Properties list rebuilt by
                // saveRegistrationParameters.
                server.ExecuteSetDocumentProperties(_documentInfo);
            }
        }

        // Document properties were set
        private void propertiesSaved(object sender, RequestCompletedEventArgs e)
        {
            if (!e.IsSuccessful)
            {
                App.HideWaitingWindow();
                InformationChildWindow window = new InformationChildWindow(StrRes.SaveChangesFailed);
                window.Show();
            }
            else
            {
                AsyncApplicationServer server = new AsyncApplicationServer();
                server.DocumentPrioritySet += changesSaved;
                // The priority goes in a separate request, only after the properties were saved.
                server.ExecuteSetDocumentPriority(_documentInfo);
            }
        }

        // Document priority has been set
        private void changesSaved(object sender, RequestCompletedEventArgs e)
        {
            App.HideWaitingWindow();
            if (!e.IsSuccessful)
            {
                InformationChildWindow window = new InformationChildWindow(StrRes.SaveChangesFailed);
                window.Show();
            }
            else
            {
                // The dialog closes as accepted only after every save step has succeeded.
                DialogResult = true;
            }
        }

        // Add parameter with alphabetic sort
        private void addParameter(RegistrationParameter newParameter)
        {
            // Inserts the parameter before the first element whose name sorts after it, which
            // keeps the list sorted. For [A, C] plus B: B is not before A, but is before C, so it
            // goes to index 1. Equal names go after the existing one.
            NaturalSortComparer comparer = new NaturalSortComparer();
            for (int i = 0; i < _registrationParameters.Count; i++)
            {
                if (comparer.Compare(newParameter.Name, _registrationParameters[i].Name) < 0)
                {
                    _registrationParameters.Insert(i, newParameter);
                    return;
                }
            }
            // Reached when the list is empty or the new name sorts at or after every existing
            // name.
            _registrationParameters.Add(newParameter);
        }

        // Fill Registration parameters
        private void fillRegistrationParameters()
        {
            if (_documentInfo.Properties != null)
            {
                List<RegistrationParameter> parameterList = new List<RegistrationParameter>();
                foreach (RegistrationProperty prop in _documentInfo.Properties)
                {
                    parameterList.Add(new RegistrationParameter(prop.Name, prop.Value, false));
                }

                NaturalSortComparer comparer = new NaturalSortComparer();
                // Sorting the plain list before building the collection avoids one change
                // notification per item.
                parameterList.Sort((parameter1, parameter2) =>
                {
                   return comparer.Compare(parameter1.Name, parameter2.Name);
                });
                // This replaces the field's instance, so ItemsSource is assigned afterwards to
                // bind the grid to the collection that addParameter and remove will change.
                _registrationParameters = new ObservableCollection<RegistrationParameter>(parameterList);

            }
            RegParamGrid.ItemsSource = _registrationParameters;
            if (_registrationParameters.Count > 0)
            {
                // Selecting the first row triggers gridSelectionChanged, which sets the enabled
                // state of the name box and the remove button.
                RegParamGrid.SelectedIndex = 0;
            }
            // The tab header count is also refreshed after each add and remove.
            RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);
        }

        // Set row foreground color
        private void gridLoadingRow(object sender, DataGridRowEventArgs e)
        {
            e.Row.Foreground = ColorTools.BlackBrush;
        }

        // Changing current column so that RegParamGrid could identify edit mode
        private void currentCellChanged(object sender, EventArgs e)
        {
            if (RegParamGrid.SelectedItem != null)
            {
                // Forcing the value column to be current lets the grid enter edit mode on the
                // editable cell.
                RegParamGrid.CurrentColumn = RegParamGrid.Columns[1];
            }
        }

        // Updating buttons if selection has been changed
        private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            ParameterNameBox.IsEnabled = (App.CanModifyDocumentData || App.CanModifyBatch);
            // Remove needs a modify right and at least one selected row.
            RemoveButton.IsEnabled = (App.CanModifyDocumentData || App.CanModifyBatch) && RegParamGrid.SelectedItems != null && RegParamGrid.SelectedItems.Count > 0;
        }
        
        // Open list when text box got focus
        private void nameBoxGotFocus(object sender, RoutedEventArgs e)
        {
            ParameterNameBox.IsDropDownOpen = true;
        }

        // Open list when user has clicked text box
        private void nameBoxMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (!ParameterNameBox.IsDropDownOpen)
            {
                ParameterNameBox.IsDropDownOpen = true;
            }
        }

        // Enable or disable add button when text has been changed
        private void nameBoxTextChanged(object sender, RoutedEventArgs e)
        {
            AddButton.IsEnabled = canAddParameter(ParameterNameBox.Text);
        }

        // Check if parameter can be added to grid
        private bool canAddParameter(string name)
        {
            // && binds tighter than ||, so this returns false for a blank name, or when the user
            // has neither modify right.
            if (string.IsNullOrWhiteSpace(name) || !App.CanModifyDocumentData && !App.CanModifyBatch)
            {
                return false;
            }
            // The name is trimmed before the duplicate check, and == compares case-sensitively, so
            // " Name " is rejected as a duplicate of "Name" but "name" is not.
            name = name.Trim();
            foreach (RegistrationParameter parameter in _registrationParameters)
            {
                if (name == parameter.Name)
                {
                    return false;
                }
            }
            return true;
        }

        // Add parameter to grid
        private void addParameterToGrid(string name)
        {
            if (!canAddParameter(name))
            {
                return;
            }

            name = name.Trim();
            RegistrationParameter newParameter = new RegistrationParameter(name, string.Empty, false);
            addParameter(newParameter);
            // The selection is replaced so that only the new row is selected.
            RegParamGrid.SelectedItems.Clear();
            RegParamGrid.SelectedItems.Add(newParameter);
            RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);
            ParameterNameBox.Text = string.Empty;

            // Scroll to added line and set value selected
            App.Dispatcher.BeginInvoke(new Action(() =>
            {
                // These calls are queued through the dispatcher so the grid has the inserted row
                // before it scrolls to it and starts editing.
                RegParamGrid.ScrollIntoView(newParameter, null);
                RegParamGrid.Focus();
                RegParamGrid.BeginEdit();
            }));
        }

        // Add parameter when Return pressed in Name box
        private void nameBoxKeyPressed(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Enter)
            {
                // Enter adds the typed name the same way the Add button does.
                addParameterToGrid(ParameterNameBox.Text);
            }
        }

        // Popup closing when mouse released on widget
        private void popupMouseReleased(object sender, MouseButtonEventArgs e)
        {
            App.Dispatcher.BeginInvoke(new Action(() =>
            {
                // Closing is queued through the dispatcher so it happens after the mouse-release
                // handling finishes.
                ParameterNameBox.IsDropDownOpen = false;
            }));
        }

        // Add button pressed
        private void addParameterButtonClicked(object sender, RoutedEventArgs e)
        {
            addParameterToGrid(ParameterNameBox.Text);
        }

        // Remove button pressed
        private void removeParametersButtonClicked(object sender, RoutedEventArgs e)
        {
            // The selection is copied first because removing items from the bound collection
            // changes SelectedItems during the loop.
            RegistrationParameter[] selectedArray = new RegistrationParameter[RegParamGrid.SelectedItems.Count];
            for (int i = 0; i < selectedArray.Length; i++)
            {
                selectedArray[i] = (RegistrationParameter)RegParamGrid.SelectedItems[i];
            }

            foreach (RegistrationParameter parameter in selectedArray)
            {
                _registrationParameters.Remove(parameter);
            }

            RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);
        }

        // Save registration parameters
        private void saveRegistrationParameters()
        {
            // Properties is rebuilt from the grid each time, so rows removed in the grid disappear
            // from what is sent.
            if (_documentInfo.Properties == null)
            {
                _documentInfo.Properties = new Document2.PropertiesType();
            }
            else
            {
                _documentInfo.Properties.Clear();
            }

            // PropertiesCount is reset and then incremented once per item, so it always equals the
            // number of entries added below.
            _documentInfo.PropertiesCount = 0;
            foreach (RegistrationParameter parameter in _registrationParameters)
            {
                RegistrationProperty orProperty = new RegistrationProperty();
                orProperty.Name = parameter.Name;
                // A parameter whose value was never filled in is sent as an empty string rather
                // than null.
                orProperty.Value = parameter.Value ?? string.Empty;
                _documentInfo.Properties.Add(orProperty);
                ++_documentInfo.PropertiesCount;
            }
        }
    }
}
