/*
 * Shows one batch's properties on four switchable pages and saves edits to its comment and
 * registration parameters. The constructor builds every page up front from the same batch, so
 * switching tabs only swaps which page sits in PageBorder, and each page keeps its edits. On OK,
 * values are read back from the comment page and the parameter boxes and compared with the batch,
 * and the batch is sent to the server only if something differs.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
    public partial class BatchPropertiesChildWindow : ChildWindow
    {
        private Batch batch;

        private BatchPropertiesGeneralPage generalPage;
        private BatchPropertiesProcessinglPage processingPage;
        private BatchPropertiesRegParamsPage regParamsPage;
        private BatchPropertiesCommentlPage commentPage;

        /// <summary>
        /// The tab border currently shown as selected; the mouse handlers skip it, so hover styling
        /// never overrides its selected look.
        /// </summary>
        private Border selectedTab;

        public BatchPropertiesChildWindow(Batch _batch)
        {
            batch = _batch;

            InitializeComponent();

            generalPage = new BatchPropertiesGeneralPage(batch);
            processingPage = new BatchPropertiesProcessinglPage(batch);
            regParamsPage = new BatchPropertiesRegParamsPage(batch);
            commentPage = new BatchPropertiesCommentlPage(batch);

            selectedTab = GeneralBorder;
            PageBorder.Child = generalPage;

            NameBlock.Text = batch.Name;
            StatusBlock.Text = Batch.GenerateBatchStageTitle(batch);

            // Only batches at the verification stage get the confidence appended to the status
            // line.
            if (batch.Stage == Batch.ProcessingStage.Verification)
                StatusBlock.Text += ". " + string.Format(StringRes.VerificationDescription, batch.Confidence);

            RegParamText.Text = string.Format(StringRes.PageRegParamTitle, batch.RegParams.Count);

            // For any batch whose LocalStage is not NotLocal, the tab strip and Cancel button are
            // hidden and the window shrinks by the tab strip's height, leaving only the general
            // page reachable.
            if (batch.LocalStage != Batch.LocalBatchStage.NotLocal)
            {
                PageBorder.Margin = new Thickness(-10, 15, 0, 10);
                Height -= TabControl.Height;

                TabControl.Visibility = Visibility.Collapsed;
                CancelButton.Visibility = Visibility.Collapsed;
            }
        }

        /// <summary>
        /// Maps a tab border to its page; a border that is none of the four returns null, which
        /// would leave PageBorder empty.
        /// </summary>
        private UserControl getTabPage(Border tab)
        {
            if (tab == GeneralBorder)
                return generalPage;
            else if (tab == ProcessingBorder)
                return processingPage;
            else if (tab == RegParamBorder)
                return regParamsPage;
            else if (tab == CommentBorder)
                return commentPage;

            return null;
        }

        private void OKButton_Click(object sender, RoutedEventArgs e)
        {
            bool changed = false;

            if (commentPage.BatchDescription.Text != batch.Comment)
            {
                batch.Comment = commentPage.BatchDescription.Text;
                changed = true;
            }

            foreach (TextBox box in regParamsPage.ParamBoxes)
            {
                // Each box's Tag holds its parameter key, set when the parameters page built it,
                // so the box maps straight back into the batch's RegParams.
                if (box.Text != batch.RegParams[box.Tag as string])
                {
                    batch.RegParams[box.Tag as string] = box.Text;
                    changed = true;
                }
            }

            // When nothing changed, no server call is made, but the dialog still closes with a
            // true result.
            if (changed)
            {
                App.ShowWaitingWindow("", true);

                ServerWrapper.UpdateBatch(batch);
            }

            this.DialogResult = true;
        }

        private void CancelButton_Click(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }

        private void SwitchBorder_MouseEnter(object sender, MouseEventArgs e)
        {
            if (sender == selectedTab)
                return;

            (sender as Border).Background = new SolidColorBrush(Color.FromArgb(255, 196, 197, 198));
        }

        private void SwitchBorder_MouseLeave(object sender, MouseEventArgs e)
        {
            if (sender == selectedTab)
                return;

            (sender as Border).Background = new SolidColorBrush(Color.FromArgb(255, 235, 237, 239));
        }

        private void SwitchBorder_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (sender == selectedTab)
                return;

            selectedTab.Background = new SolidColorBrush(Color.FromArgb(255, 235, 237, 239));
            (selectedTab.Child as TextBlock).Foreground = new SolidColorBrush(Colors.Black);

            selectedTab = sender as Border;
            selectedTab.Background = new SolidColorBrush(Color.FromArgb(255, 111, 131, 149));
            (selectedTab.Child as TextBlock).Foreground = new SolidColorBrush(Colors.White);
            
            PageBorder.Child = getTabPage(selectedTab);
        }
    }
}
