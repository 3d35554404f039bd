/*
 * Shows a batch's current stage as an icon, title and one-line description in a list column. The
 * batch is kept in Tag, and UpdateStatus rebuilds all three from it, so it can be called again to
 * refresh the column. Batches that are not local get an icon from their processing stage; local
 * batches get one from their local stage. The row buttons get a hover colour through the mouse
 * handlers.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
	public partial class BatchStatusColumnContent : UserControl
	{
        public BatchStatusColumnContent( Batch batch )
		{            
            this.InitializeComponent();
            // Tag must be set before UpdateStatus, which casts it back to Batch.
            Tag = batch;
            UpdateStatus();
        }

        public void UpdateStatus()
        {
            Batch batch = (Batch)Tag;
            // Icon paths are relative URIs to images under the parent Images folder.
            StageIcon.Source = new BitmapImage(new Uri(
                batch.LocalStage == Batch.LocalBatchStage.NotLocal ? 
				getStageIconPath( batch.Stage ) : getLocalStageIconPath( batch.LocalStage ), UriKind.Relative));
            
            StageTitle.Text = Batch.GenerateBatchStageTitle(batch);
            string description = Batch.GenerateBatchStageDescription(batch);
            // For example, "a\r\nb" becomes "a b", which keeps the text on one line; the tooltip
            // below keeps the full text with its line breaks.
            StageDescription.Text = description.Replace("\r", " ").Replace("\n", "");
            ToolTipService.SetToolTip(StageDescription, description);
        }

		private string getLocalStageIconPath( Batch.LocalBatchStage stage ) {
			switch( stage ) {
			case Batch.LocalBatchStage.Pending:
				return "../Images/StatusPending.png";
			case Batch.LocalBatchStage.Waiting:
				return "../Images/StatusWaiting.png";
			case Batch.LocalBatchStage.Opened:
				return "../Images/StatusOpened.png";
			case Batch.LocalBatchStage.Uploading:
				return "../Images/StatusUploading.png";
			case Batch.LocalBatchStage.Uploaded:
				return "../Images/StatusUploaded.png";
			// UpdateStatus never passes NotLocal here, because it uses the processing-stage icon
			// for that case.
			default:
				return "../Images/StatusError.png";
			}
		}

		/// <summary>
		/// Every listed stage except Verification shares the recognition icon; any unlisted stage
		/// gets the error icon.
		/// </summary>
		private string getStageIconPath( Batch.ProcessingStage stage ) {
            switch (stage)
            {
                case Batch.ProcessingStage.Recognition:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.ExportPreprocessing:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.Export:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.Import:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.Preprocessing:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.Postprocessing:
                    return "../Images/StatusRecognition.png";
                case Batch.ProcessingStage.Verification:
                    return "../Images/StatusVerification.png";
                case Batch.ProcessingStage.Script:
                    return "../Images/StatusRecognition.png";
                default:
                    return "../Images/StatusError.png";
            }
		}

		/// <summary>
		/// The sender is cast to Border, so these handlers only suit Border elements; a new brush
		/// is made on every hover.
		/// </summary>
		private void button_MouseEnter( object sender, MouseEventArgs e ) {
			((Border)sender).Background = new SolidColorBrush( Color.FromArgb( 255, 176, 207, 233 ) );
		}

		/// <summary>
		/// Leaving clears the hover fill by setting a transparent brush.
		/// </summary>
		private void button_MouseLeave( object sender, MouseEventArgs e ) {
			((Border)sender).Background = new SolidColorBrush( Colors.Transparent );
		}
	}
}
