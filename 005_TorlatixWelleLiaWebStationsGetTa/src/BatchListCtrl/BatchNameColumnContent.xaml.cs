/*
 * Builds the name cell of a batch list row: a priority icon with its tooltip, a link showing the
 * batch name, and a one-line description whose tooltip holds the full comment. The constructor
 * stores the batch in Tag, and the click handler reads it back to choose where to go. Local
 * batches are opened through the scan plugin before the scanning page loads. Non-local ones open
 * the verification page with the batch ID in the query string. The hover handlers swap the
 * background of the border under the mouse.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
    public partial class BatchNameColumnContent : UserControl
    {
        public BatchNameColumnContent(Batch batch)
        {
            InitializeComponent();
            Tag = batch;

            BitmapImage priorityImg = new BitmapImage(new Uri(this.getPriorityIconPath(batch.Priority), UriKind.Relative));
            this.PriorityIcon.Source = priorityImg;
            ToolTipService.SetToolTip(this.PriorityIcon, this.getPriorityToolTip(batch.Priority));

            this.BatchLinkText.Text = batch.Name;
            // The link is enabled in the verification stage, or when the batch is not local,
            // failed or uploaded; in any other local stage it stays disabled, with no underline,
            // link colour or tooltip.
            bool batchLinkEnabled = batch.IsVerificationStage() || batch.LocalStage == Batch.LocalBatchStage.NotLocal
                || batch.LocalStage == Batch.LocalBatchStage.Failed || batch.LocalStage == Batch.LocalBatchStage.Uploaded;
            if (batchLinkEnabled)
            {
                this.BatchLinkText.TextDecorations = TextDecorations.Underline;
                this.BatchLinkText.Foreground = new SolidColorBrush(this.activeLinkColor);
                // Bold marks a non-local batch whose user stage is not Validation.
                if (batch.LocalStage == Batch.LocalBatchStage.NotLocal && batch.UserStage != Batch.ServerBatchStage.Validation)
                {
                    BatchLinkText.FontWeight = FontWeights.Bold;
                }
                ToolTipService.SetToolTip(this.BatchLink, StringRes.OpenBatch);
            }
            this.BatchLink.IsEnabled = batchLinkEnabled;

            // Carriage returns become spaces and line feeds are dropped, so "a\r\nb" shows as "a
            // b" on one line; the tooltip keeps the unchanged comment.
            this.DescriptionText.Text = batch.Comment.Replace("\r", " ").Replace("\n", "");
            ToolTipService.SetToolTip(this.DescriptionText, batch.Comment);
        }

        /// <summary>
        /// Maps a priority to a relative image path; Normal returns the same value as unlisted
        /// priorities.
        /// </summary>
        private string getPriorityIconPath(Batch.Priorities priority)
        {
            switch (priority)
            {
                case Batch.Priorities.Lowest:
                    return "../Images/PriorityLowest.png";
                case Batch.Priorities.Low:
                    return "../Images/PriorityLow.png";
                case Batch.Priorities.Normal:
                    return "";
                case Batch.Priorities.High:
                    return "../Images/PriorityHigh.png";
                case Batch.Priorities.Highest:
                    return "../Images/PriorityHighest.png";
                default:
                    return "";
            }
        }

        /// <summary>
        /// Unlisted priorities get an empty tooltip.
        /// </summary>
        private string getPriorityToolTip(Batch.Priorities priority)
        {
            switch (priority)
            {
                case Batch.Priorities.Lowest:
                    return StringRes.LowestPriority;
                case Batch.Priorities.Low:
                    return StringRes.LowPriority;
                case Batch.Priorities.Normal:
                    return StringRes.NormalPriority;
                case Batch.Priorities.High:
                    return StringRes.HighPriority;
                case Batch.Priorities.Highest:
                    return StringRes.HighestPriority;
                default:
                    return "";
            }
        }

        private Color activeLinkColor = Color.FromArgb(0xFF, 0x00, 0x66, 0xCC);

        private void BatchLink_Click(object sender, RoutedEventArgs e)
        {
            Batch batch = (Batch)Tag;
            // For a local batch, the license check and the open call share one try block, so a
            // failing check skips the open; the error is reported and the scanning page is loaded
            // either way.
            if (batch.LocalStage != Batch.LocalBatchStage.NotLocal)
            {
                try
                {
                    HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
                    HtmlPage.Window.Invoke("ScanPlugin_OpenBatch", batch.ID);
                }
                catch (Exception ex)
                {
                    App.ShowLastScanPluginError(ex, true);
                }
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(StringRes.ScanningPage)));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(StringRes.VerificationPage + "?batchId=" + ((Batch)Tag).ID)));
            }
            
        }

        /// <summary>
        /// The sender is cast to Border, so these handlers only work when attached to a Border.
        /// </summary>
        private void button_MouseEnter(object sender, MouseEventArgs e)
        {
            ((Border) sender).Background = new SolidColorBrush(Color.FromArgb(0xFF, 0xB0, 0xCF, 0xE9));
        }

        private void button_MouseLeave(object sender, MouseEventArgs e)
        {
            ((Border) sender).Background = new SolidColorBrush(Colors.Transparent);
        }
    }
}
