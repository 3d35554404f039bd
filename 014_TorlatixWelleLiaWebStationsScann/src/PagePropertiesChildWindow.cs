/*
 * A dialog that shows the properties of one page of `BatchPages.Content` and edits that page's
 * attachments through browser page-script functions. Every script operation follows the same
 * sequence: `CurrentBatch_KeepPage` with the page index returns a handle, `Page_KeepAttachments`
 * turns it into an attachments handle, the operation runs, and `ScanPlugin_ReleaseObjects` ends
 * it. The constructor lists attachment names and calls `Attachments_KeepAttachments`. OK calls
 * `Attachments_ResetKeptAttachments` and saves the batch, while Cancel calls
 * `Attachments_RestoreKeptAttachments`. Attachment bytes cross the script boundary as base64 text
 * in chunks of 1,048,576 bytes, and script errors are reported through
 * `App.ShowLastScanPluginError`.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.IO;
using Torlatix.WelleLia.WebStations.Scanning.PageVerification;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class PagePropertiesChildWindow : ChildWindow
	{
		/// <summary>
		/// Index into `BatchPages.Content`, set by the constructor and reused by every handler to
		/// fetch the page handle.
		/// </summary>
		int pageIndex = -1;

		public PagePropertiesChildWindow( int index )
		{
			pageIndex = index;
			InitializeComponent();
			
			// Shown 1-based: index 0 displays as "1".
			PageNumber.Text = ( index + 1 ).ToString();
			PageSource.Text = BatchPages.Content[index].Source;
			PageDimensions.Text = string.Format( StringRes.PagePropertiesDimensionTemplate, BatchPages.Content[index].Width, BatchPages.Content[index].Height );
			PageResolution.Text = string.Format( StringRes.PagePropertiesResolutionTemplate, BatchPages.Content[index].XResolution, BatchPages.Content[index].YResolution );
			// Print size is pixels divided by resolution: 2480 px at 300 dpi gives 8.27 (N2). The
			// division is on doubles, so a zero resolution produces Infinity or NaN text rather
			// than an exception.
			PagePrintSize.Text = string.Format( StringRes.PagePropertiesPrintSizeTemplate, ( (double) BatchPages.Content[index].Width / (double) BatchPages.Content[index].XResolution ).ToString( "N2" ), ( (double) BatchPages.Content[index].Height / (double) BatchPages.Content[index].YResolution ).ToString( "N2" ) );
			// Colour modes 1, 2 and 3 mean black-and-white, gray and colour; any other value is
			// shown as unknown.
			switch ( BatchPages.Content[index].ColorMode )
			{
				case 1:
					PageColors.Text = StringRes.PagePropertiesColorsBW;
					break;
				case 2:
					PageColors.Text = StringRes.PagePropertiesColorsGray;
					break;
				case 3:
					PageColors.Text = StringRes.PagePropertiesColorsColor;
					break;
				default:
					PageColors.Text = StringRes.PagePropertiesColorsUnknown;
					break;
			}

			try
			{
				// Script handles come back as `double` and are passed back unchanged as `double`.
				double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", index );
				double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
				int attachmentsCount = (int) (double) HtmlPage.Window.Invoke( "Attachments_getCount", attachmentsKeeper );
				for ( int i = 0; i < attachmentsCount; i++ )
				{
					AttachmentList.Items.Add( (string) HtmlPage.Window.Invoke( "Attachments_GetName", attachmentsKeeper, i ) );
				}
				HtmlPage.Window.Invoke( "Attachments_KeepAttachments", attachmentsKeeper );
				HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
		}

		/// <summary>
		/// Neither a failed license check nor a failed save stops the dialog from closing with a
		/// true result.
		/// </summary>
		private void okButtonClicked( object sender, RoutedEventArgs e )
		{
			try
			{
				HtmlPage.Window.Invoke( "ScanPlugin_VerifyLicense" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
			try
			{
				double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", pageIndex );
				double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
				HtmlPage.Window.Invoke( "Attachments_ResetKeptAttachments", attachmentsKeeper );
				HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
				HtmlPage.Window.Invoke( "CurrentBatch_Save" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
			this.DialogResult = true;
		}

		private void cancelButtonClicked( object sender, RoutedEventArgs e )
		{
			try
			{
				double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", pageIndex );
				double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
				HtmlPage.Window.Invoke( "Attachments_RestoreKeptAttachments", attachmentsKeeper );
				HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
			// Cancel also sets `DialogResult` to true, so the result does not tell OK and Cancel
			// apart.
			this.DialogResult = true;
		}

		private void SaveAsButton_Click( object sender, RoutedEventArgs e )
		{
			// Does nothing without a selection; `AttachmentList_SelectionChanged` also disables
			// the button in that case.
			if ( AttachmentList.SelectedIndex >= 0 )
			{
				SaveFileDialog saveFileDialog = new SaveFileDialog();
				saveFileDialog.Filter = StringRes.AttFileFilter;
				bool? result = saveFileDialog.ShowDialog();
				Stream s;
				if ( result.GetValueOrDefault() && result.HasValue )
				{
					s = saveFileDialog.OpenFile();
					try
					{
						double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", pageIndex );
						double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
						int index = AttachmentList.SelectedIndex;
						// Raw bytes per chunk; the base64 text for a full chunk is four thirds as
						// long.
						int chunkSize = 1048576; // ~1.33 Mb
						int attachmentSize = (int) (double) HtmlPage.Window.Invoke( "Attachments_GetDataSize", attachmentsKeeper, index );
						// For a zero size nothing is written, leaving the chosen file empty.
						if ( attachmentSize > 0 )
						{
							// n is the index of the last chunk. For 2,500,000 bytes, n = 2: chunks
							// 0 and 1 are full and chunk 2 holds 402,848 bytes. For exactly
							// 2,097,152 bytes, n drops to 1, giving two full chunks and no empty
							// third one.
							int n = attachmentSize / chunkSize;
							if ( attachmentSize % chunkSize == 0 )
							{
								n--;
							}
							for ( int i = 0; i <= n; i++ )
							{
								string chunk = (string) HtmlPage.Window.Invoke( "Attachments_GetDataChunk", attachmentsKeeper, index, i * chunkSize, i < n ? chunkSize : attachmentSize - i * chunkSize );
								// Chunks are decoded and appended in order, so the file is rebuilt
								// byte for byte.
								byte[] data = System.Convert.FromBase64String( chunk );
								s.Write( data, 0, data.Length );
							}
						}
						HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
					}
					catch ( Exception exc )
					{
						App.ShowLastScanPluginError( exc, true );
					}
					finally
					{
						// The stream is closed whether or not a script call failed.
						if ( s != null )
						{
							s.Dispose();
						}
					}
				}
			}
		}

		/// <summary>
		/// Picks a file, then asks for the attachment name, passing the existing names. The file
		/// travels in `Tag`, and the work continues in `selectNameChildWindow_Closed`.
		/// </summary>
		private void AddAttachmentButton_Click( object sender, RoutedEventArgs e )
		{
			OpenFileDialog openFileDialog = new OpenFileDialog();
			openFileDialog.Filter = StringRes.AttFileFilter;
			bool? result = openFileDialog.ShowDialog();
			if ( result.GetValueOrDefault() && result.HasValue )
			{
				SelectNameChildWindow selectNameChildWindow = new SelectNameChildWindow( openFileDialog.File.Name, AttachmentList.Items );
				selectNameChildWindow.Tag = openFileDialog.File;
				selectNameChildWindow.Closed += new EventHandler( selectNameChildWindow_Closed );
				selectNameChildWindow.Show();
			}
		}

		private void selectNameChildWindow_Closed( object sender, EventArgs e )
		{
			SelectNameChildWindow selectNameChildWindow = (SelectNameChildWindow) sender;
			// An empty name leaves the attachments unchanged.
			if ( selectNameChildWindow.NewValue.Length == 0 )
			{
				return;
			}
			try
			{
				FileInfo file = (FileInfo) selectNameChildWindow.Tag;
				// The new attachment goes at the end, and its index equals the current count. The
				// list shows the name the script reports back.
				int n = AttachmentList.Items.Count;
				double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", pageIndex );
				double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
				HtmlPage.Window.Invoke( "Attachments_Insert", attachmentsKeeper, n, selectNameChildWindow.NewValue );
				AttachmentList.Items.Add( (string) HtmlPage.Window.Invoke( "Attachments_GetName", attachmentsKeeper, n ) );
				Stream s = file.OpenRead();
				try
				{
					if ( s.Length > 0 )
					{
						int chunkSize = 1048576; // ~1.33 Mb
						long length = s.Length;
						// Same last-chunk arithmetic as Save As, done in `long` because the stream
						// length is a `long`.
						long n1 = length / chunkSize;
						if ( length % chunkSize == 0 )
						{
							n1--;
						}
						// The buffer is the smaller of one chunk and the file size, so a
						// 3,000-byte file uses a 3,000-byte buffer.
						byte[] dataChunk = new byte[Math.Min( chunkSize, length )];
						for ( int i = 0; i <= n1; i++ )
						{
							int size = (int) ( i < n1 ? chunkSize : length - i * chunkSize );
							// `Read` may return fewer bytes than asked, and only the bytes
							// actually read are encoded.
							size = s.Read( dataChunk, 0, size );
							string chunk = System.Convert.ToBase64String( dataChunk, 0, size );
							HtmlPage.Window.Invoke( "Attachments_AddData", attachmentsKeeper, n, chunk );
						}
					}
				}
				finally
				{
					if ( s != null )
					{
						s.Dispose();
					}
				}
				// Selecting the new item also enables Save As and Delete.
				AttachmentList.SelectedIndex = n;
				HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
			}
			catch ( Exception exc )
			{
				App.ShowLastScanPluginError( exc, true );
			}
		}

		private void DeleteAttachmentButton_Click( object sender, RoutedEventArgs e )
		{
			if ( AttachmentList.SelectedIndex >= 0 )
			{
				try
				{
					double pageKeeper = (double) HtmlPage.Window.Invoke( "CurrentBatch_KeepPage", pageIndex );
					double attachmentsKeeper = (double) HtmlPage.Window.Invoke( "Page_KeepAttachments", pageKeeper );
					// The script delete runs first, so if it throws, the list keeps the item and
					// stays in step.
					HtmlPage.Window.Invoke( "Attachments_DeleteAt", attachmentsKeeper, AttachmentList.SelectedIndex );
					AttachmentList.Items.RemoveAt( AttachmentList.SelectedIndex );
					HtmlPage.Window.Invoke( "ScanPlugin_ReleaseObjects" );
				}
				catch ( Exception exc )
				{
					App.ShowLastScanPluginError( exc, true );
				}
			}
		}

		private void AttachmentList_SelectionChanged( object sender, SelectionChangedEventArgs e )
		{
			// Save As and Delete need a selected attachment.
			bool isEnabled = AttachmentList.SelectedIndex >= 0;
			SaveAsButton.IsEnabled = isEnabled;
			DeleteAttachmentButton.IsEnabled = isEnabled;
		}
	}
}
