/*
 * Shows one menu entry as a clickable text link. Its background is highlighted on hover and
 * cleared when the mouse leaves. A click opens the stored address in a new browser window. The
 * title must be non-empty and the address non-null.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public partial class MenuLink : UserControl
  {
    #region Creation

    public MenuLink(string title, Uri address)
    {
      InitializeComponent();
      Assertions.ArgumentValid(!string.IsNullOrEmpty(title));
      LinkText.Text = title;
      Assertions.ArgumentNotNull(address != null);
      _address = address;
    }

    #endregion

    #region Event handlers

    private void mouseEntered(object sender, MouseEventArgs e)
    {
      // The highlight brush is read from the application's XAML resources on each mouse enter.
      Link.Background = App.GetXamlBrush("SettingsButtonBrush");
    }

    private void mouseLeft(object sender, MouseEventArgs e)
    {
      Link.Background = ColorTools.TransparentBrush;
    }

    private void linkClicked(object sender, RoutedEventArgs e)
    {
      // The "_blank" target opens the address in a new browser window instead of replacing the
      // running application.
      HtmlPage.Window.Navigate(_address, "_blank");
    }
    #endregion

    #region Variables

    private Uri _address;

    #endregion
  }
}
