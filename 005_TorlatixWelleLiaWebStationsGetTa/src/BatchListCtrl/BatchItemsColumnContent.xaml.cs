/*
 * Shows a batch's document and page counts as text in a list column; the control keeps the batch
 * in Tag.
 */
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
	public partial class BatchItemsColumnContent : UserControl
	{
        public BatchItemsColumnContent(Batch batch)
		{
            this.InitializeComponent();
            Tag = batch;

            // The counts are set only here, so later changes to the batch need a new control.
            DocumentCount.Text = batch.DocCount.ToString();
            PageCount.Text = batch.PageCount.ToString();
        }
    }
}
