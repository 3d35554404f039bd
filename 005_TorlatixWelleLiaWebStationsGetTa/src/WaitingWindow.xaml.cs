/*
 * Modal child window showing a progress message, which App opens and closes; closing resets the
 * window's cursor to the arrow.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask
{
  public partial class WaitingWindow : ChildWindow
  {
    public WaitingWindow( string message )
		{
			InitializeComponent();

      _messageTextBlock.Text = message;
		}

    protected override void OnClosed( EventArgs e )
    {
      Cursor = Cursors.Arrow;
      base.OnClosed( e );
    }
	}
}
