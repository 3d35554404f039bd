/*
 * Shows the given batch's Comment in BatchDescription once, at construction.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
	public partial class BatchPropertiesCommentlPage : UserControl
	{
		public BatchPropertiesCommentlPage(Batch batch)
    {
      InitializeComponent();

      BatchDescription.Text = batch.Comment;
    }
  }

}
