/*
 * A dialog that edits one batch document's name and attachments through script functions in the
 * page, which pass numeric handles back and forth. Each handler gets a document handle from the
 * document index, then an attachments handle, does its work and ends with
 * ScanPlugin_ReleaseObjects. The constructor takes a snapshot of the attachments. OK discards that
 * snapshot and saves the batch. Cancel restores it, so any adds or deletes made while the dialog
 * was open are undone. Script errors go to App.ShowLastScanPluginError.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;


namespace Torlatix.WelleLia.WebStations.Scanning
{
public partial class DocumentPropertiesChildWindow : ChildWindow
{
	/// <summary>
	/// Index of the document in the current batch. The constructor sets it, and every script call
	/// and the PageVerification document list use it.
	/// </summary>
	private int docIndex = -1;

	//========================================================================
	//
	// Конструктор.
	//
	//========================================================================
	public DocumentPropertiesChildWindow(int index)
	{
		docIndex = index;
		InitializeComponent();
		
		//Для общего порядка нужно сначала вызывать Document_KeepAttachments, а потом 
		//Attachments_KeepAttachtments и где-то далее по коду
		try
		{
			// Script results come back as doubles, so handles are kept as double and counts are
			// cast through double to int.
			double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
			DocName.Text = (string) ((ScriptObject) HtmlPage.Window).Invoke("Document_getName", hDoc);
			double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
			int attCount = (int) ((double) ((ScriptObject) HtmlPage.Window).Invoke("Attachments_getCount", hAttachments));
			for (int i = 0; i < attCount; ++i)
				AttachmentList.Items.Add((string) ((ScriptObject) HtmlPage.Window).Invoke("Attachments_GetName", hAttachments, i));
			// A server ID of zero or more marks a document that has already been indexed. Its name
			// field is then locked.
			bool wasIndexed = (int)(double)((ScriptObject)HtmlPage.Window).Invoke("Document_getServerID", hDoc) >= 0;
			DocName.IsEnabled = !wasIndexed;
			((ScriptObject) HtmlPage.Window).Invoke("Attachments_KeepAttachments", hAttachments);
			((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
		}
		catch (Exception ex)
		{
			App.ShowLastScanPluginError(ex, true);
		}
	}
	
	//========================================================================
	//
	// Публичные методы.
	//
	//========================================================================

	public int GetDocIndex()
	{
		return docIndex;
	}
	
	//========================================================================
	//
	// События.
	//
	//========================================================================
	private void okButtonClicked(object sender, RoutedEventArgs e)
	{
		// An error from the license check is shown, but it does not stop the save that follows.
		try
		{
			((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_VerifyLicense");
		}
		catch (Exception ex)
		{
			App.ShowLastScanPluginError(ex, true);
		}

		try
		{
			// The document is renamed in the plugin, the attachment snapshot is dropped, and the
			// batch is saved.
			double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
			((ScriptObject) HtmlPage.Window).Invoke("Document_setName", hDoc, DocName.Text);
			double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
			((ScriptObject) HtmlPage.Window).Invoke("Attachments_ResetKeptAttachments", hAttachments);
			((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");

			// Обновим информацию в батче
			((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_Save");
			// The local document list is updated by the same index, so the page-verification view
			// shows the new name.
			PageVerification.BatchPages.Documents[docIndex].Name = DocName.Text;
		}
		catch (Exception ex)
		{
			App.ShowLastScanPluginError(ex, true);
		}
		// The dialog closes with a true result even if saving failed.
		this.DialogResult = true;
	}

	/// <summary>
	/// Restores the attachment snapshot taken in the constructor. The dialog still closes with a
	/// true result.
	/// </summary>
	private void cancelButtonClicked(object sender, RoutedEventArgs e)
	{
		//Отменяем изменения в attachment'ах
		try
		{
			double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
			double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
			((ScriptObject) HtmlPage.Window).Invoke("Attachments_RestoreKeptAttachments", hAttachments);
			((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
		}
		catch (Exception ex)
		{
			App.ShowLastScanPluginError(ex, true);
		}
		this.DialogResult = true;
	}

	//============================================================================================
	//
	// ОБСЛУЖИВАHИЕ attachment'ов
	//
	//============================================================================================
	private void SaveAsButton_Click(object sender, RoutedEventArgs e)
	{
		// Holds the selected attachment index, not a count.
		int attCnt = this.AttachmentList.SelectedIndex;
		if (attCnt < 0)
			return; //shouldn't be

		SaveFileDialog dlg = new SaveFileDialog();
		dlg.Filter = StringRes.AttFileFilter;

		// The target stream is opened only if the user confirms. It is disposed after the
		// download.
		if (dlg.ShowDialog() == true)
			using (Stream stream = dlg.OpenFile())
				try
				{
					//Document_KeepAttachments и Attachments_KeepAttachments вызвались пока идет ShowDialog
					double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
					double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
					//Сохраняем attachment
					int chunkSize = 0x100000; //1Mb
					// The attachment is read in 1 MiB base64 chunks. For 2.5 MiB, iteration is 2
					// and the chunks are 1, 1 and 0.5 MiB. For exactly 2 MiB, the remainder is
					// zero, iteration drops to 1 and two full chunks are read.
					int dataSize =
						(int) (double) ((ScriptObject) HtmlPage.Window).Invoke("Attachments_GetDataSize", hAttachments, attCnt);
					if (dataSize > 0)
					{
						int iteration = dataSize / chunkSize;
						if (dataSize % chunkSize == 0) --iteration;
						for (int i = 0; i <= iteration; i++)
						{
							string data = (string) ((ScriptObject) HtmlPage.Window).Invoke("Attachments_GetDataChunk",
								hAttachments,
								attCnt,
								i*chunkSize,
								(i < iteration) ? chunkSize : dataSize - i*chunkSize);
							byte[] bdata = Convert.FromBase64String(data);
							stream.Write(bdata, 0, bdata.Length);
						}
					}
					((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
				}
				catch (Exception ex)
				{
					App.ShowLastScanPluginError(ex, true);
				}
	}

	/// <summary>
	/// After a file is picked, a name dialog opens, seeded with the file name and the existing
	/// attachment names. The upload happens when that dialog closes.
	/// </summary>
	private void AddAttachmentButton_Click(object sender, RoutedEventArgs e)
	{
		OpenFileDialog dlg = new OpenFileDialog();
		dlg.Filter = StringRes.AttFileFilter;
		if (dlg.ShowDialog() == true)
		{
			SelectNameChildWindow namechildwindow = new SelectNameChildWindow(dlg.File.Name, AttachmentList.Items);
			// Tag carries the chosen file to selectNameChildWindow_Closed.
			namechildwindow.Tag = dlg.File;
			namechildwindow.Closed += selectNameChildWindow_Closed;
			namechildwindow.Show();
		}

	}

	private void selectNameChildWindow_Closed(object sender, EventArgs e)
	{
		SelectNameChildWindow namechildwindow = (SelectNameChildWindow) sender;
		// An empty name means the name dialog was cancelled.
		if (namechildwindow.NewValue.Length == 0) 
			return; //отмена

		try
		{
			FileInfo file = (FileInfo) namechildwindow.Tag;
			// The new attachment is inserted at the end, at an index equal to the current count.
			// It is listed under the name the plugin returns.
			int attCnt = AttachmentList.Items.Count;
			double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
			double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
			((ScriptObject) HtmlPage.Window).Invoke("Attachments_Insert", hAttachments, attCnt, namechildwindow.NewValue);
			AttachmentList.Items.Add((string) ((ScriptObject) HtmlPage.Window).Invoke("Attachments_GetName", hAttachments, attCnt));
			using (Stream stream = file.OpenRead())
				if (stream.Length > 0)
				{
					const int chunkSize = 0x100000; //1Мб
					long dataSize = stream.Length;
					long iterations = dataSize/chunkSize;
					if (dataSize%chunkSize == 0) --iterations;
					// The upload mirrors the download chunking. The buffer is at most 1 MiB. Only
					// the bytes Read actually returned are encoded, so a short read sends a
					// smaller chunk.
					byte[] chunk = new byte[Math.Min(chunkSize, dataSize)];
					for (int i = 0; i <= iterations; ++i)
					{
						int readLen = (int) ((i < iterations) ? chunkSize : dataSize - i*chunkSize);
						readLen = stream.Read(chunk, 0, readLen);
						string data = Convert.ToBase64String(chunk, 0, readLen);
						((ScriptObject) HtmlPage.Window).Invoke("Attachments_AddData", hAttachments, attCnt, data);
					}
				}
			//выберем добавленный attachment в списке
			AttachmentList.SelectedIndex = attCnt;
			((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
		}
		catch (Exception ex)
		{
			App.ShowLastScanPluginError(ex, true);
		}
	}

	private void DeleteAttachmentButton_Click(object sender, RoutedEventArgs e)
	{
		if (AttachmentList.SelectedIndex >= 0)
			try
			{
				double hDoc = (double) ((ScriptObject) HtmlPage.Window).Invoke("CurrentBatch_KeepDocument", docIndex);
				double hAttachments = (double) ((ScriptObject) HtmlPage.Window).Invoke("Document_KeepAttachments", hDoc);
				((ScriptObject) HtmlPage.Window).Invoke("Attachments_DeleteAt", hAttachments, AttachmentList.SelectedIndex);
				// The plugin attachment and the list item are removed at the same index, which
				// keeps the two in step.
				AttachmentList.Items.RemoveAt(AttachmentList.SelectedIndex);
				((ScriptObject) HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
			}
			catch (Exception ex)
			{
				App.ShowLastScanPluginError(ex, true);
			}
	}

	/// <summary>
	/// Save and Delete are enabled only while an attachment is selected.
	/// </summary>
	private void AttachmentList_SelectionChanged(object sender, SelectionChangedEventArgs e)
	{
		bool isItemSelected = AttachmentList.SelectedIndex >= 0;
		SaveAsButton.IsEnabled = isItemSelected;
		DeleteAttachmentButton.IsEnabled = isItemSelected;
	}
} // class DocumentPropertiesChildWindow : ChildWindow
} // namespace Torlatix.WelleLia.WebStations.Scanning
