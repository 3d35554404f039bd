/*
 * A clickable menu entry that shows a non-empty title and opens its address in a new browser
 * window when clicked. While the mouse is over it, its background uses the SettingsButtonBrush
 * resource, and it turns transparent again when the mouse leaves.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public partial class MenuLink : UserControl
  {
    private Uri _address;

    public MenuLink( string title, Uri address )
    {
      InitializeComponent();
      Assertions.ArgumentValid( !string.IsNullOrEmpty( title ) );
      LinkText.Text = title;
      Assertions.ArgumentNotNull( address != null );
      _address = address;
    }

    private void mouseEntered( object sender, MouseEventArgs e )
    {
      Link.Background = App.GetXamlBrush( "SettingsButtonBrush" );
    }

    private void mouseLeft( object sender, MouseEventArgs e )
    {
      Link.Background = ColorTools.TransparentBrush;
    }

    private void linkClicked( object sender, RoutedEventArgs e )
    {
      HtmlPage.Window.Navigate( _address, "_blank" );
    }
  }
}
