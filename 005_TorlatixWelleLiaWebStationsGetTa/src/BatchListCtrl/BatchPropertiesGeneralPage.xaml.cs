/*
 * Fills a general-properties page from one batch: priority and type as localized text, counts,
 * creation time and an ID that depends on whether the batch is local.
 */
using System.Globalization;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
	public partial class BatchPropertiesGeneralPage : UserControl
	{
		public BatchPropertiesGeneralPage( Batch batch ) {			
			this.InitializeComponent();
			BatchPriority.Text = getPriorityText( batch.Priority );
			// A null or empty type name shows the localized default type.
			BatchType.Text = string.IsNullOrEmpty( batch.TypeName ) ? StringRes.DefaultBatchType : batch.TypeName;
			BatchDocs.Text = batch.DocCount.ToString();
			BatchPages.Text = batch.PageCount.ToString();
			// The result is weekday abbreviation, short date and short time, each in the current
			// UI culture, joined by single spaces.
			BatchCreated.Text = batch.CreationTime.ToString( "ddd", CultureInfo.CurrentUICulture ) + " " +
				batch.CreationTime.ToString( "d", CultureInfo.CurrentUICulture ) + " " +
				batch.CreationTime.ToString( "t", CultureInfo.CurrentUICulture );
			// A batch that is not local shows its ID; a local batch shows its server ID only when
			// it is zero or more, and stays blank otherwise.
			BatchID.Text = batch.LocalStage == Batch.LocalBatchStage.NotLocal ? 
				batch.ID.ToString() : ( batch.ServerID >= 0 ? batch.ServerID.ToString() : "" );
		}

		private string getPriorityText( Batch.Priorities priority ) {
			switch( priority ) {
			case Batch.Priorities.Highest:
				return StringRes.Highest;
			case Batch.Priorities.High:
				return StringRes.High;
			case Batch.Priorities.Normal:
				return StringRes.Normal;
			case Batch.Priorities.Low:
				return StringRes.Low;
			case Batch.Priorities.Lowest:
				return StringRes.Lowest;
			// Any priority not listed above gets an empty label.
			default:
				return "";
			}
		}
	}
}
