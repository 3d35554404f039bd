/*
 * Shows a batch's document and page counts in a list column. The batch is kept in Tag so other
 * code can get it back from the control.
 */
#region using directives

using System.Windows.Controls;

#endregion


namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
{
	public partial class BatchItemsColumnContent : UserControl
	{
		//========================================================================
		//
		// Конструктор.
		//
		//========================================================================
		public BatchItemsColumnContent(Batch batch)
		{
			InitializeComponent();
			Tag = batch;
			DocumentCount.Text = batch.DocCount.ToString();
			PageCount.Text = batch.PageCount.ToString();
		}

	} // class BatchItemsColumnContent
} // namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
