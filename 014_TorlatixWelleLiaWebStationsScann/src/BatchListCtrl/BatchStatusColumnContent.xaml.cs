/*
 * Shows a batch's processing stage in a list column as an icon, a title and a one-line
 * description, and tints a hovered border. The constructor stores the batch in Tag. UpdateStatus
 * reads the batch back from Tag each time it runs, so calling it again redraws the column after
 * the batch changes.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
{
    public partial class BatchStatusColumnContent : UserControl
    {
        public BatchStatusColumnContent(Batch batch)
        {
            InitializeComponent();
            // Tag must hold the batch before UpdateStatus runs, because UpdateStatus casts Tag
            // back to Batch.
            Tag = batch;

            UpdateStatus();
        }

        public void UpdateStatus()
        {
            Batch batch = (Batch)Tag;

            // A RescanTaskID of zero or more counts as a rescan. That flag only changes the icon
            // chosen for the Pending stage.
            var stageImage = new BitmapImage(new Uri(getStageIconPath(batch.Stage, batch.RescanTaskID >= 0), UriKind.Relative));
            StageIcon.Source = stageImage;

            StageTitle.Text = Batch.GenerateBatchStageTitle(batch);

            string stageDescription = Batch.GenerateBatchStageDescription(batch);
            
            // CR becomes a space and LF is dropped, so "a\r\nb" shows as "a b" on one line, while
            // the tooltip keeps the text with its line breaks.
            StageDescription.Text = stageDescription.Replace("\r", " ").Replace("\n", "");
            ToolTipService.SetToolTip(StageDescription, stageDescription);
        }

        private string getStageIconPath(Batch.BatchStage stage, bool isRescan)
        {
            switch(stage)
            {
                case Batch.BatchStage.Rescan:
                    return "../Images/StatusTaskNew.png";
                case Batch.BatchStage.Pending:
                    if (!isRescan)
                        return "../Images/StatusPending.png";
                    else
                        return "../Images/StatusTaskPending.png";
                case Batch.BatchStage.Waiting:
                    return "../Images/StatusWaiting.png";
                case Batch.BatchStage.Opened:
                    return "../Images/StatusOpened.png";
                case Batch.BatchStage.Uploading:
                    return "../Images/StatusUploading.png";
                case Batch.BatchStage.Uploaded:
                    return "../Images/StatusUploaded.png";
                // Any stage without its own case, including values added to the enum later, gets
                // the error icon.
                default:
                    return "../Images/StatusError.png";
            }
        }

        private void button_MouseEnter(object sender, MouseEventArgs e)
        {
            var border = (Border)sender;
            // MouseLeave sets the background back to transparent; both handlers cast the sender to
            // Border, so they only work when attached to a Border.
            border.Background = new SolidColorBrush(Color.FromArgb(255, 176, 207, 233));
        }

        private void button_MouseLeave(object sender, MouseEventArgs e)
        {
            var border = (Border)sender;
            border.Background = new SolidColorBrush(Colors.Transparent);
        }
    }
}
