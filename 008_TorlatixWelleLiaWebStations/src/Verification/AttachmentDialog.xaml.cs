using System.Windows.Controls;
using System;
using System.Collections.Generic;
using System.Windows.Interop;
using System.Collections.ObjectModel;
using System.Windows;
using System.IO;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.TaskView;
using System.ComponentModel;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Displays a list of attachments associated with a batch, a document or a page.
	/// </summary>
	public partial class AttachmentDialog : UserControl
	{
		/// <summary>
		/// Identifies the AttachmentType dependency property.
		/// </summary>
		public static readonly DependencyProperty AttachmentTypeProperty = DependencyProperty.Register("AttachmentType", typeof(AttachmentType), typeof(AttachmentDialog), new PropertyMetadata(AttachmentType.None));

		/// <summary>
		/// Represents a list of attachment properties from server.
		/// </summary>
		private ObservableCollection<AttachmentProperties> _attachments = new ObservableCollection<AttachmentProperties>();
		/// <summary>
		/// Represents an identifier of attachments bearer.
		/// </summary>
		private int _objectId;
		/// <summary>
		/// Index of the item in the running delete or upload chain, or -1 when that chain is not
		/// running.
		/// </summary>
		private int curDeletedAttachmentIndex = -1;
		private int curUploadedAttachmentIndex = -1;
		/// <summary>
		/// Removed items wait here and are deleted on the server only when UpdateAttachments runs.
		/// </summary>
		List<AttachmentProperties> _attachmentsToDelete = new List<AttachmentProperties>();

		/// <summary>
		/// Initializes a new instance of the <see cref="AttachmentDialog"/> class.
		/// </summary>
		public AttachmentDialog()
		{
			InitializeComponent();
			AttachmentGrid.Columns[0].Header = StrRes.RegParamNameColumn;
			AttachmentGrid.ItemsSource = _attachments;
			Loaded += new RoutedEventHandler(dialogLoaded);
		}

		/// <summary>
		/// Gets or sets the associated attachment type.
		/// </summary>
		public AttachmentType AttachmentType
		{
			get { return (AttachmentType)GetValue(AttachmentTypeProperty); }
			set
			{
				SetValue(AttachmentTypeProperty, value);
			}
		}

		/// <summary>
		/// Sets the identifier of the attachments bearer.
		/// </summary>
		/// <param name="objectId">The associated attachment identifier.</param>
		public void Init(int objectId)
		{
			_objectId = objectId;
		}

		/// <summary>
		/// Requests attachments list from the server.
		/// </summary>
		public void LoadAttachments()
		{
			AsyncApplicationServer server = new AsyncApplicationServer();
			server.AttachmentsReceived += new EventHandler<ResultReceivedEventArgs<Verification.AttachmentProperties[]>>(attachmentsReceived);
			server.ExecuteGetAttachments(AttachmentType, _objectId);
		}

		/// <summary>
		/// Provides asynchronous notification of attachment operation completion.
		/// </summary>
		public event EventHandler<RequestCompletedEventArgs> AttachmentUpdated;

		/// <summary>
		/// Starts asynchronous attachment apply changes operation.
		/// </summary>
		public void UpdateAttachments()
		{
            // Runs all deletes one at a time, then all uploads one at a time; each step starts the
            // next from its completion handler. AttachmentUpdated fires once at the end, or at the
            // first failure.
            if (_attachmentsToDelete.Count > 0)
            {
                curDeletedAttachmentIndex = 0;
                // With nothing to delete, _attachments is read at once.
                _attachmentsToDelete[0].DeleteAttachment();
            }
            else if (_attachments.Count > 0)
            {
                curUploadedAttachmentIndex = 0;
                // Every item in the list is passed to UploadAttachment, items that came from the
                // server as well as new ones.
                _attachments[0].UploadAttachment();
            }
            else if (AttachmentUpdated != null)
                AttachmentUpdated(this, new RequestCompletedEventArgs(null));     
		}

        void attachmentDeleted(object sender, RequestCompletedEventArgs e)
        {
            // A failure stops the chain and passes the failing result on; the remaining items are
            // left untouched.
            if (!e.IsSuccessful)
            {
                _attachmentsToDelete.RemoveRange(0, curDeletedAttachmentIndex);
                curDeletedAttachmentIndex = -1;
                if (AttachmentUpdated != null)
                    AttachmentUpdated(this, e);
                return;
            }

            curDeletedAttachmentIndex++;
            if (curDeletedAttachmentIndex < _attachmentsToDelete.Count)
                _attachmentsToDelete[curDeletedAttachmentIndex].DeleteAttachment();
            else
            {
                curDeletedAttachmentIndex = -1;
                _attachmentsToDelete.Clear();
                if (_attachments.Count > 0)
                {
                    curUploadedAttachmentIndex = 0;
                    _attachments[0].UploadAttachment();
                }
                else if (AttachmentUpdated != null)
                    AttachmentUpdated(this, new RequestCompletedEventArgs(null)); 
            }
        }

        void attachmentUploaded(object sender, RequestCompletedEventArgs e)
        {
            if (!e.IsSuccessful)
            {
                if (AttachmentUpdated != null)
                    AttachmentUpdated(this, e);
                return;
            }

            curUploadedAttachmentIndex++;
            if (curUploadedAttachmentIndex < _attachments.Count)
                _attachments[curUploadedAttachmentIndex].UploadAttachment();
            else
            {
                // Every remaining item in the list has been uploaded, so the completion event is
                // raised with a null error.
                curDeletedAttachmentIndex = -1;
                if (AttachmentUpdated != null)
                    AttachmentUpdated(this, new RequestCompletedEventArgs(null));
            }
        }

        bool canEditAttachments()
        {
            bool canEdit = false;
            switch (AttachmentType)
            {
                case AttachmentType.Batch:
                    // Batch attachments need batch-creation rights; document and page attachments
                    // need batch-modification rights.
                    canEdit = App.CanCreateBatch;
                    break;
                case AttachmentType.Document:
                case AttachmentType.Page:
                    canEdit = App.CanModifyBatch;
                    break;
                default:
                    // Any other type, including None, is treated as not editable.
                    Assertions.OperationValid(false);
                    return false;
            }
            return canEdit;
        }

        void attachmentsReceived(object sender, ResultReceivedEventArgs<Verification.AttachmentProperties[]> e)
        {
			// A null result leaves the grid and the list as they were.
			if (e.Result == null)
				return;
            // Add the received items to the list the DataGrid shows.
            // Every item is subscribed, so each one's delete and upload completions move the chain
            // forward.
            foreach (AttachmentProperties prop in e.Result){
                prop.AttachmentDeleted +=new EventHandler<RequestCompletedEventArgs>(attachmentDeleted);
                prop.AttachmentUploaded +=new EventHandler<RequestCompletedEventArgs>(attachmentUploaded);
                _attachments.Add(prop);
            }

            if (_attachments.Count > 0)
            {
                // Selecting the first row makes the Remove button's state match the current
                // permissions at once.
                AttachmentGrid.SelectedIndex = 0;
                RemoveButton.IsEnabled = canEditAttachments() && AttachmentGrid.SelectedItems != null && AttachmentGrid.SelectedItems.Count > 0;
            }
        }

		/// <summary>
		/// Handles an occurrence of AttachmentGrid.SelectionChanged event.
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
		private void gridSelectionChanged(object sender, SelectionChangedEventArgs e)
		{
            bool canEdit = canEditAttachments();
			AddButton.IsEnabled = canEdit;
			RemoveButton.IsEnabled = canEdit && AttachmentGrid.SelectedItems != null && AttachmentGrid.SelectedItems.Count > 0;
            // Save As works on a single attachment only.
            SaveAsButton.IsEnabled = AttachmentGrid.SelectedItems != null && AttachmentGrid.SelectedItems.Count == 1;
		}

		/// <summary>
		/// Handles an occurrence of System.Windows.Controls.Button.Click for SaveAsButton.
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
		private void saveAsButtonClicked (object sender, RoutedEventArgs e)
		{
			((AttachmentProperties)AttachmentGrid.SelectedItem).SaveAttachment();
		}

		/// <summary>
		/// Handles an occurrence of System.Windows.Controls.Button.Click for RemoveButton.
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
        private void removeButtonClicked(object sender, RoutedEventArgs e)
        {
            YesNoWindow messageBox = new YesNoWindow(StrRes.DeleteAttachmentPrompt, DialogButton.Yes);
            messageBox.Closed += new EventHandler(removeAttachmentsPromptClosed);
            messageBox.Show();
            // The prompt's Closed handler runs later, so removal takes place only after the user
            // answers Yes.
            AttachmentGrid.Focus();
        }

		/// <summary>
		/// Occurs when the user has responded to YesNoWindow.
		/// </summary>
		/// <param name="sender"><c>Object</c> this handler is attached to.</param>
		/// <param name="e">Contains event data.</param>
        private void removeAttachmentsPromptClosed(object sender, EventArgs e)
        {
            YesNoWindow dialog = (YesNoWindow)sender;
            if (dialog.UserChoice == DialogButton.Yes)
				removeSelectedAttachments();
        }

		/// <summary>
		/// Removes selected attachments from the grid.
		/// </summary>
        private void removeSelectedAttachments()
        {
            // Selected items are collected first because removing them from _attachments while
            // looping over SelectedItems would change that collection.
            foreach (AttachmentProperties selectedAttach in AttachmentGrid.SelectedItems)
            {
                _attachmentsToDelete.Add(selectedAttach);
            }

            // Everything queued so far is removed again; Remove on an item that is already gone
            // does nothing.
            foreach (AttachmentProperties attachment in _attachmentsToDelete)
            {
                _attachments.Remove(attachment);
            }
        }

		/// <summary>
		/// Handles an occurrence of System.Windows.Controls.Button.Click for AddButton.
		/// </summary>
		/// <param name="sender"><c>Object</c> the event is raised by.</param>
		/// <param name="e">Contains event data.</param>
		private void addButtonClicked(object sender, RoutedEventArgs e)
		{
            // Navigate to a files list.
            OpenFileDialog openDialog = new OpenFileDialog();
            openDialog.Filter = Torlatix.WelleLia.WebStations.Verification.Resources.StrRes.AllFilesFilter;  
            if (openDialog.ShowDialog() == true)
            {
                // Navigate to the file name dialog.
                EnterNameDialog nameDialog = new EnterNameDialog(StrRes.AttachmentPrompt, openDialog.File.Name);
                nameDialog.Closing += new EventHandler<CancelEventArgs>(validateAttachmentName);
                nameDialog.Closed += delegate(object sender2, EventArgs e2)
                    {
                        // The new attachment exists only on the client until UpdateAttachments
                        // uploads it.
                        if (nameDialog.DialogResult == true)
                        {
                            AttachmentProperties props = new AttachmentProperties(AttachmentType, _objectId, nameDialog.Name, openDialog);
                            props.AttachmentDeleted += new EventHandler<RequestCompletedEventArgs>(attachmentDeleted);
                            props.AttachmentUploaded += new EventHandler<RequestCompletedEventArgs>(attachmentUploaded);
                            _attachments.Add(props);
                        }
                    };
                nameDialog.Show();
            }
		}

		/// <summary>
		/// Occurs before a visible EnterNameDialog window is closed.
		/// </summary>
		/// <param name="sender"><c>Object</c> that this handler is attached to.</param>
		/// <param name="e">Contains event data.</param>
		private void validateAttachmentName(object sender, CancelEventArgs e)
		{
			EnterNameDialog nameDialog = sender as EnterNameDialog;
			// Only confirmed dialogs are checked; cancelling always closes.
			if (nameDialog != null && nameDialog.DialogResult == true)
			{
				// Check that the attachment with the same name is not added yet.
				bool exists = false;
				foreach (AttachmentProperties ap in _attachments)
				{
					// Names are compared exactly, so case matters.
					if (nameDialog.Name == ap.Name)
					{
						exists = true;
						break;
					}
				}

				// Respond to an edge situation (show a message and return to file name input).
				if (exists)
				{
                    InformationChildWindow dlg = new InformationChildWindow(StrRes.AttachmentAlreadyExistsMessage);
                    dlg.OverlayOpacity = 0;
                    dlg.Show();
					// Cancelling keeps the name dialog open so the user can enter another name.
					e.Cancel = true;
				}
			}
		}

		/// <summary>
		/// Occurs when the control has been loaded.
		/// </summary>
		/// <param name="sender"><c>Object</c> this handler is attached to.</param>
		/// <param name="e">Contains event data.</param>
		private void dialogLoaded(object sender, RoutedEventArgs e)
		{			
            AddButton.IsEnabled = canEditAttachments();
		}
    }
}
