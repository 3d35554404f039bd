/*
 * Shows and edits the properties of one document chosen from App.DocumentControls in a Silverlight
 * child window. On load it chains asynchronous server calls: document properties, then task
 * document properties (skipped when TaskId is 0), then the owner user (skipped when OwnerId is 0).
 * Any failure in this chain closes the window with DialogResult false. Only the last step enables
 * OK and the tabs and fills the fields. Saving runs a second chain that passes _documentInfo,
 * _documentControl and _initComment between callbacks: an optional server rule check, copying the
 * parameters into _documentInfo, attachment update, property save, priority save, and only then
 * DialogResult true.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ServiceModel;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class DocumentPropertiesChildWindow : ChildWindow
	{
		/// <summary>
		/// Rows bound to RegParamGrid, kept in comparer order; fillRegistrationParameters may
		/// replace this instance, so the grid is rebound there rather than here.
		/// </summary>
		private ObservableCollection<RegistrationParameter> _registrationParameters = new ObservableCollection<RegistrationParameter>();

		/// <summary>
		/// Linear search for the control whose Id matches; _index is its zero-based position, used
		/// only for the title. If nothing matches, _documentControl stays null and _index stays 0.
		/// </summary>
		public DocumentPropertiesChildWindow(int documentId)
		{
			InitializeComponent();
			Loaded += windowLoaded;

			_documentControl = null;
			_index = 0;
			for (int i = 0; i < App.DocumentControls.Count; ++i)
			{
				if (App.DocumentControls[i].Id != documentId)
					continue;
				_index = i;
				_documentControl = App.DocumentControls[i];
				break;
			}
		}

		private void windowLoaded(object sender, RoutedEventArgs e)
		{
			// Both stay disabled until userPropertiesReceived finishes, so a save cannot run while
			// _documentInfo is still unset.
			OkButton.IsEnabled = false;
			TabControl.IsEnabled = false;

			// _index is zero-based, so the control at position 2 is titled as document 3.
			Title = string.Format(StrRes.DocumentPropertiesTitle, _index + 1, _documentControl.TemplateNameTextBlock.Text);
			DocumentAttachmentDialog.AttachmentUpdated += attachmentUpdated;

			RegParamGrid.Columns[0].Header = StrRes.RegParamNameColumn;
			RegParamGrid.Columns[1].Header = StrRes.RegParamValueColumn;

			var asyncApplicationServer = new AsyncApplicationServer();
			asyncApplicationServer.DocumentPropertiesReceived += documentPropertiesReceived;
			asyncApplicationServer.ExecuteGetDocumentProperties(_documentControl.Id);

			// Deferred through the dispatcher so focus is moved after the current load processing;
			// the plugin itself must hold browser focus before a control inside it can.
			App.Dispatcher.BeginInvoke(() =>
				{
					HtmlPage.Plugin.Focus();
					Focus();
					OkButton.Focus();
				});

			// Registered with handledEventsToo because the name box may mark Enter and mouse-down
			// as handled itself, which would otherwise keep these handlers from running.
			ParameterNameBox.AddHandler(KeyDownEvent, new KeyEventHandler(nameBoxKeyPressed), handledEventsToo: true);
			ParameterNameBox.AddHandler(MouseLeftButtonDownEvent, new MouseButtonEventHandler(nameBoxMouseLeftButtonDown), handledEventsToo: true);
		}

		private void documentPropertiesReceived(object sender, ResultReceivedEventArgs<Document2> e)
		{
			if (!e.IsSuccessful)
			{
				DialogResult = false;
				return;
			}

			_documentInfo = e.Result;

			// With no task there is nothing to look up, so the chain continues directly with a
			// null task document; fillDocumentProperties checks for that null.
			if (_documentInfo.TaskId == 0)
			{
				taskDocumentPropertiesFound(this,
				                            new ResultReceivedEventArgs<TaskDocument>(null,
				                                                                      null));
				return;
			}

			var asyncApplicationServer = new AsyncApplicationServer();
			asyncApplicationServer.TaskDocumentPropertiesFound += taskDocumentPropertiesFound;
			asyncApplicationServer.ExecuteFindTaskDocumentProperties(_documentControl.Id);
		}

		private void taskDocumentPropertiesFound(object sender, ResultReceivedEventArgs<TaskDocument> e)
		{
			if (!e.IsSuccessful)
			{
				DialogResult = false;
				return;
			}

			_taskDocument = e.Result;

			// With no owner the chain continues with a null user, and the Assigned To text is then
			// left untouched.
			if (_documentInfo.OwnerId == 0)
			{
				userPropertiesReceived(this, new ResultReceivedEventArgs<User>(null, null));
				return;
			}

			var asyncApplicationServer = new AsyncApplicationServer();
			asyncApplicationServer.UserPropertiesReceived += userPropertiesReceived;
			asyncApplicationServer.ExecuteGetUserProperties(_documentInfo.OwnerId);
		}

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

			fillDocumentProperties();
			fillProcessingProperties();
			fillErrorCounts();
			fillRegistrationParameters();

			// Attachments are initialised only after all properties have arrived and the fields
			// are filled.
			DocumentAttachmentDialog.Init(_documentControl.Id);
			DocumentAttachmentDialog.LoadAttachments();
		}

		private void fillDocumentProperties()
		{
			// The combo holds priorities as strings, and saveUserChanges parses the value back.
			// Because the combo is disabled, the save writes the same priority back.
			DocumentPriorityComboBox.SelectedValue = _documentInfo.Priority.ToString();
			DocumentPriorityComboBox.IsEnabled = false;
			ContainsTextBlock.Text = string.Format(StrRes.ContainsFormat, _documentInfo.PageCount);
			TaskIdTextBlock.Text = _documentInfo.TaskId.ToString();
			if (_userInfo != null)
				AssignedToTextBlock.Text = _userInfo.Name;
			DocumentIdTextBlock.Text = _documentInfo.Id.ToString();
			// Only a loaded XML document has an editable comment. _initComment records its
			// original text for change detection and for restoring on cancel; in the else branch
			// it stays null.
			if (_documentControl.DocumentXml != null)
			{
				DocumentCommentTextBox.Text = _documentControl.DocumentXml.Header.Comment;
				_initComment = DocumentCommentTextBox.Text;
			}
			else
			{
				DocumentCommentTextBox.IsReadOnly = true;
				DocumentCommentTextBox.Text = _taskDocument == null || _taskDocument.Comment == null ? string.Empty : _taskDocument.Comment;
			}
			// No task document, or an empty template name, both show the unprocessed label.
			TemplateTextBlock.Text = string.IsNullOrEmpty(_taskDocument == null ? null : _taskDocument.TemplateName)
			                         	? StrRes.UnprocessedTemplate
			                         	: string.Format(StrRes.TemplateFormat, _taskDocument.TemplateName);
		}

		private void fillProcessingProperties()
		{
			// Inverted on purpose: any assembling error means the document is shown as not
			// assembled.
			IsAssembledTextBlock.Text = (_documentInfo.HasAssemblingErrors) ? StrRes.No : StrRes.Yes;
			// Each flag is a single bit of Flags; for example Flags 0x600 shows recognized and
			// verified as yes and exported as no.
			IsRecognizedTextBlock.Text = (_documentInfo.Flags & OcrPerformedFlag) != 0 ? StrRes.Yes : StrRes.No;
			IsVerifiedTextBlock.Text = (_documentInfo.Flags & VerifiedFlag) != 0 ? StrRes.Yes : StrRes.No;
			IsExportedTextBlock.Text = (_documentInfo.Flags & ExportedFlag) != 0 ? StrRes.Yes : StrRes.No;
			RecognizedSymbolsTextBlock.Text = _documentInfo.TotalSymbols.ToString();
			UncertainSymbolsTextBlock.Text = _documentInfo.UncertainSymbols.ToString();
			ForVerificationTextBlock.Text = _documentInfo.VerificationSymbols.ToString();
		}

		private void fillErrorCounts()
		{
			int assemblingErrors = 0;
			int ruleErrors = 0;
			int formatErrors = 0;
			int unmatchedErrors = 0;
			// Without a loaded XML document all four counts are shown as 0.
			if (_documentControl.DocumentXml != null)
			{
				var errorCount = _documentControl.DocumentXml.CalculateErrorCount();
				assemblingErrors = errorCount.AssemblingErrorCount;
				// Warnings are folded into the displayed totals, so 2 rule errors and 3 rule
				// warnings show as 5.
				ruleErrors = errorCount.RuleErrorCount + errorCount.RuleWarningCount;
				formatErrors = errorCount.FormatErrorCount + errorCount.FormatWarningCount;
				unmatchedErrors = errorCount.UnmatchedErrorCount;
			}

			AssemblingErrorTextBlock.Text = assemblingErrors.ToString();
			RuleErrorTextBlock.Text = ruleErrors.ToString();
			FormatErrorTextBlock.Text = formatErrors.ToString();
			UnmatchedErrorTextBlock.Text = unmatchedErrors.ToString();
		}

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			saveUserChanges();
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			// _initComment is set only when DocumentXml existed, so this write cannot reach a
			// missing document; it undoes a comment change made by a save whose later steps
			// failed.
			if (_initComment != null)
			{
				_documentControl.DocumentXml.Header.Comment = _initComment;
			}

			DialogResult = false;
		}

		private void saveUserChanges()
		{
			App.ShowWaitingWindow(StrRes.SavingChanges);

			_documentInfo.Priority = int.Parse(DocumentPriorityComboBox.SelectedValue.ToString());

			// Only a changed comment needs a server rule check. The return hands the remaining
			// steps to ruleChecked, which continues the same save path on success.
			if ((_documentControl.DocumentXml != null) && (_initComment != DocumentCommentTextBox.Text))
			{
				_documentControl.DocumentXml.Header.Comment = DocumentCommentTextBox.Text;

				var checker = new ServerRuleChecker(_documentControl.DocumentXml);
				checker.RuleChecked += ruleChecked;
				checker.CheckRules();
				return;
			}
			// No rule check is needed, so the save goes straight on to the parameters and
			// attachments.
			saveRegistrationParameters();
			DocumentAttachmentDialog.UpdateAttachments();
		}

		private void ruleChecked(object sender, RequestCompletedEventArgs e)
		{
			if (e.IsSuccessful)
			{
				saveRegistrationParameters();
				DocumentAttachmentDialog.UpdateAttachments();
			}
			else
			{
				// On a rule failure the comment is reverted and the window stays open so the user
				// can correct it.
				_documentControl.DocumentXml.Header.Comment = _initComment;
				App.HideWaitingWindow();
				var informationWindow = new InformationChildWindow(e.Error.Message);
				informationWindow.Show();
			}
		}

		/// <summary>
		/// Raised by the attachment dialog after UpdateAttachments. At this point _documentInfo
		/// already carries the rebuilt parameters and the parsed priority.
		/// </summary>
		private void attachmentUpdated(object sender, RequestCompletedEventArgs e)
		{
			if (e.IsSuccessful)
			{
				var asyncApplicationServer = new AsyncApplicationServer();
				asyncApplicationServer.DocumentPropertiesSet += propertiesSaved;
				asyncApplicationServer.ExecuteSetDocumentProperties(_documentInfo);
			}
			else
			{
				App.HideWaitingWindow();
				var informationWindow = new InformationChildWindow(e.Error.Message);
				informationWindow.Show();
			}
		}

		/// <summary>
		/// Properties and priority are stored by separate calls, and the priority is sent only
		/// after the properties succeed.
		/// </summary>
		private void propertiesSaved(object sender, RequestCompletedEventArgs e)
		{
			if (e.IsSuccessful)
			{
				var asyncApplicationServer = new AsyncApplicationServer();
				asyncApplicationServer.DocumentPrioritySet += changesSaved;
				asyncApplicationServer.ExecuteSetDocumentPriority(_documentInfo);
			}
			else
			{
				App.HideWaitingWindow();
				var informationWindow = new InformationChildWindow(StrRes.SaveChangesFailed);
				informationWindow.Show();
			}
		}

		private void changesSaved(object sender, RequestCompletedEventArgs e)
		{
			// The waiting window is hidden on both outcomes; only success closes the dialog with
			// true.
			App.HideWaitingWindow();
			if (e.IsSuccessful)
			{
				DialogResult = true;
			}
			else
			{
				var informationWindow = new InformationChildWindow(StrRes.SaveChangesFailed);
				informationWindow.Show();
			}
		}

		/// <summary>
		/// Inserts before the first existing entry that the comparer ranks after the new name, so
		/// the list stays ordered. Equal names go after existing ones, and if no entry ranks later
		/// the new one is appended.
		/// </summary>
		private void addParameter(RegistrationParameter newParameter)
		{
			var comparer = new NaturalSortComparer();
			for (int i = 0; i < _registrationParameters.Count; ++i)
			{
				if (comparer.Compare(newParameter.Name, _registrationParameters[i].Name) >= 0)
					continue;
				_registrationParameters.Insert(i, newParameter);
				return;
			}
			_registrationParameters.Add(newParameter);
		}

		/// <summary>
		/// When the server sent no properties, the initial empty collection is kept and still
		/// bound.
		/// </summary>
		private void fillRegistrationParameters()
		{
			if (_documentInfo.Properties != null)
			{
				var parameters = new List<RegistrationParameter>();
				foreach (var item in _documentInfo.Properties)
					parameters.Add(new RegistrationParameter(item.Name, item.Value));
				var comparer = new NaturalSortComparer();
				parameters.Sort((parameter1, parameter2) => comparer.Compare(parameter1.Name, parameter2.Name));

				_registrationParameters = new ObservableCollection<RegistrationParameter>(parameters);
			}

			RegParamGrid.ItemsSource = _registrationParameters;
			if (_registrationParameters.Count > 0)
				RegParamGrid.SelectedIndex = 0;
			RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);
		}

		private void gridLoadingRow(object sender, DataGridRowEventArgs e)
		{
			e.Row.Foreground = ColorTools.BlackBrush;
		}

		/// <summary>
		/// Moves the current cell to the value column, index 1, so editing lands on the value
		/// rather than the name.
		/// </summary>
		private void currentCellChanged(object sender, EventArgs e)
		{
			if (RegParamGrid.SelectedItem != null)
				RegParamGrid.CurrentColumn = RegParamGrid.Columns[1];
		}

		private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
		{
			ParameterNameBox.IsEnabled = true;
			RemoveButton.IsEnabled = (RegParamGrid.SelectedItems != null) && (RegParamGrid.SelectedItems.Count > 0);
		}

		private void nameBoxGotFocus(object sender, RoutedEventArgs e)
		{
			ParameterNameBox.IsDropDownOpen = true;
		}

		private void nameBoxMouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			if (!ParameterNameBox.IsDropDownOpen)
				ParameterNameBox.IsDropDownOpen = true;
		}

		private void nameBoxTextChanged(object sender, RoutedEventArgs e)
		{
			AddButton.IsEnabled = canAddParameter(ParameterNameBox.Text);
		}

		/// <summary>
		/// The name is trimmed before the check, which is case-sensitive; "  Amount " is refused
		/// when "Amount" exists, but "amount" is accepted.
		/// </summary>
		private bool canAddParameter(string name)
		{
			if (string.IsNullOrWhiteSpace(name))
				return false;
			name = name.Trim();
			foreach (var item in _registrationParameters)
			{
				if (name == item.Name)
					return false;
			}
			return true;
		}

		private void addParameterToGrid(string name)
		{
			if (!canAddParameter(name))
				return;
			var newParameter = new RegistrationParameter(name.Trim(), "");
			addParameter(newParameter);
			RegParamGrid.SelectedItems.Clear();
			RegParamGrid.SelectedItems.Add(newParameter);
			RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);

			ParameterNameBox.Text = string.Empty;
			// Deferred so the grid has generated the new row before it is scrolled to and put into
			// edit mode.
			App.Dispatcher.BeginInvoke(() =>
				{
					RegParamGrid.ScrollIntoView(newParameter, null);
					RegParamGrid.Focus();
					RegParamGrid.BeginEdit();
				});
		}

		private void nameBoxKeyPressed(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Enter)
				addParameterToGrid(ParameterNameBox.Text);
		}

		private void popupMouseReleased(object sender, MouseButtonEventArgs e)
		{
			// Closing is deferred until after the release has been processed by the box itself.
			App.Dispatcher.BeginInvoke(() => ParameterNameBox.IsDropDownOpen = false);
		}

		private void addParameterButtonClicked(object sender, RoutedEventArgs e)
		{
			addParameterToGrid(ParameterNameBox.Text);
		}

		private void removeParametersButtonClicked(object sender, RoutedEventArgs e)
		{
			// The selection is copied first, because removing rows from the bound collection
			// changes SelectedItems while it would be enumerated.
			var itemsArray = new RegistrationParameter[RegParamGrid.SelectedItems.Count];
			for (int i = 0; i < itemsArray.Length; ++i)
				itemsArray[i] = (RegistrationParameter) RegParamGrid.SelectedItems[i];
			foreach (var item in itemsArray)
				_registrationParameters.Remove(item);
			RegParamTabItem.Header = string.Format(StrRes.DocumentParametersFormat, _registrationParameters.Count);
		}

		private void saveRegistrationParameters()
		{
			// Properties are rebuilt from the grid on every save, so removed rows disappear.
			// PropertiesCount is kept equal to the number of entries, and a null value is stored
			// as "".
			if (_documentInfo.Properties == null)
				_documentInfo.Properties = new Document2.PropertiesType();
			else
				_documentInfo.Properties.Clear();
			_documentInfo.PropertiesCount = 0;

			foreach (var item in _registrationParameters)
			{
				var property = new RegistrationProperty();
				property.Name = item.Name;
				property.Value = item.Value ?? "";
				_documentInfo.Properties.Add(property);
				_documentInfo.PropertiesCount++;
			}
		}

		/// <summary>
		/// Single-bit masks tested against Document2.Flags in fillProcessingProperties.
		/// </summary>
		private const int OcrPerformedFlag = 0x200;
		private const int VerifiedFlag = 0x400;
		private const int ExportedFlag = 0x800;

		private readonly int _index;
		private DocumentControl _documentControl;
		private Document2 _documentInfo;
		private TaskDocument _taskDocument;
		private User _userInfo;
		/// <summary>
		/// Null unless an editable XML comment was loaded; it marks both the change check and the
		/// cancel restore.
		/// </summary>
		private string _initComment;
	}
}
