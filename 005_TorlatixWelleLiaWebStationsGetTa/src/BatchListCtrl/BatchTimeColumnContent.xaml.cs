/*
 * Shows a batch's creation time in three text blocks: abbreviated weekday, short date and short
 * time, each formatted with the current UI culture.
 */
using System.Globalization;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
    public partial class BatchTimeColumnContent : UserControl
    {
        public BatchTimeColumnContent( Batch batch )
        {
            this.InitializeComponent();
            Tag = batch;
            DayBlock.Text = batch.CreationTime.ToString( "ddd", CultureInfo.CurrentUICulture );
            DateBlock.Text = batch.CreationTime.ToString( "d", CultureInfo.CurrentUICulture );
            TimeBlock.Text = batch.CreationTime.ToString( "t", CultureInfo.CurrentUICulture );
        }
    }
}
