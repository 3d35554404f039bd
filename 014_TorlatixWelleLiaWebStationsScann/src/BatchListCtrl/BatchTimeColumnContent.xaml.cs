/*
 * Shows a batch's creation time as weekday, short date and short time, each formatted with the
 * current UI culture, and stores the batch itself in Tag.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;


namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
{
    public partial class BatchTimeColumnContent : UserControl
    {
        public BatchTimeColumnContent(Batch batch)
        {
            InitializeComponent();
            
            Tag = batch;
            // "ddd" yields the abbreviated day name; "d" and "t" are the standard short date and
            // short time patterns.
            DayBlock.Text = batch.CreationTime.ToString("ddd", System.Globalization.CultureInfo.CurrentUICulture);
            DateBlock.Text = batch.CreationTime.ToString("d", System.Globalization.CultureInfo.CurrentUICulture);
            TimeBlock.Text = batch.CreationTime.ToString("t", System.Globalization.CultureInfo.CurrentUICulture);
        }

    }
}
