/*
 * Lists the batches the server reports as exported and downloads the chosen one's results to a zip
 * file. Loading is asynchronous: the Loaded handler shows a waiting window and requests the list.
 * The callback hides the window, fills the list and enables Download only when at least one batch
 * arrived. Download asks for a target file and passes the batch Id and a BatchExportResultsSaver
 * built on that dialog to the server wrapper.
 */
using System.Windows.Controls;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public partial class ExportResultsDialog : ChildWindow
    {
        /// <summary>
        /// Wraps a batch so the list shows its Name through ToString while keeping the full batch
        /// for the download.
        /// </summary>
        private class BatchListItem
        {
            private ApplicationServer.DetailedBatch batch;
            public ApplicationServer.DetailedBatch Batch
            {
                get { return batch; }
            }

            public BatchListItem(ApplicationServer.DetailedBatch _batch)
            {
                batch = _batch;
            }

            public override string ToString()
            {
                return batch.Name;
            }
        }

        public ExportResultsDialog()
        {
            InitializeComponent();

            DownloadButton.IsEnabled = false;
            this.Loaded += fillBatchesList;
        }

        private void fillBatchesList(object sender, RoutedEventArgs e)
        {
            BatchesList.Items.Clear();
            App.ShowWaitingWindow("", false);

            ServerWrapper.GetExportedBatches(onExportedBatchesLoaded);
        }

        private void onExportedBatchesLoaded(ApplicationServer.detailedBatches batches)
        {
            App.HideWaitingWindow(false);

            // A null result leaves the list empty and Download disabled.
            if (batches == null)
                return;

            foreach (ApplicationServer.DetailedBatch batch in batches)
                BatchesList.Items.Add(new BatchListItem(batch));

            if (batches.Count > 0)
            {
                BatchesList.SelectedIndex = 0;
                DownloadButton.IsEnabled = true;
            }
        }

        private void downloadButtonClicked(object sender, RoutedEventArgs e)
        {
            if (!(BatchesList.SelectedItem is BatchListItem))
                return;

            SaveFileDialog fileDialog = new SaveFileDialog();
            fileDialog.Filter = "Zip archive (.zip)|*.zip|All Files (*.*)|*.*";

            bool? result = fileDialog.ShowDialog();
            // Cancelling the dialog gives false, so nothing is requested.
            if (result == true && result != null)
            {
                App.ShowWaitingWindow(StringRes.SavingExportResults, false);

                ServerWrapper.LoadBatсhExportResults((BatchesList.SelectedItem as BatchListItem).Batch.Id,
                                                     new BatchExportResultsSaver(fileDialog));
            }
        }

        private void closeButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void ChildWindow_Closed(object sender, System.EventArgs e)
        {
        }
    }
}
