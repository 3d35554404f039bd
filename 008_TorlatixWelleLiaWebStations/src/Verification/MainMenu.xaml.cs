/*
 * Builds the main menu from a text file downloaded beside the application package. The file's
 * lines are cached in a static array, so only an instance created before any download has finished
 * fetches the file, and later instances build at once. Each non-empty line is a title whose
 * following line is its URL, and each empty line becomes a separator. `MenuItemsCreated` is raised
 * once the panel is filled.
 */
using System;

using System.Windows;
using System.Windows.Controls;

using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public partial class MainMenu : UserControl
  {
    public MainMenu()
    {
      InitializeComponent();
      // When the cache is already filled, items are built inside the constructor and the event
      // fires before any handler can subscribe.
      if (_menuStrings == null)
      {
        System.Net.WebClient client = new System.Net.WebClient();
        client.DownloadStringCompleted += menuDownloaded;
        client.DownloadStringAsync(new Uri(App.XapFullPath + StrRes.MainMenuFileName));
      }
      else
      {
        createMenuItems();
      }
    }

    #region Members

    private void menuDownloaded(object sender, System.Net.DownloadStringCompletedEventArgs e)
    {
      // On a failed download the error is logged and the menu stays empty, with no event raised.
      if (e.Error != null)
      {
        ApplicationLogger.WriteMessageToLog("Can't load main menu.");
        ApplicationLogger.WriteExceptionToLog(e.Error);
        return;
      }
      _menuStrings = e.Result.Split(new[] { Environment.NewLine }, StringSplitOptions.None);
      createMenuItems();
    }

    private void createMenuItems()
    {
      for (int i = 0; i < _menuStrings.Length; i++)
      {
        string title = _menuStrings[i];
        if (string.IsNullOrEmpty(title))
        {
          Border separator = new Border();
          separator.Style = (Style)Resources["MenuSeparatorStyle"];
          MenuPanel.Children.Add(separator);
        }
        else if (i + 1 < _menuStrings.Length)
        {
          string suburl = _menuStrings[i + 1];
          MenuLink link = new MenuLink(title, parseMenuItemUrl(suburl));
          MenuPanel.Children.Add(link);
          // The URL line is consumed here. For lines ["A", "urlA", "", "B", "urlB"] the result is
          // link A, a separator, then link B.
          ++i;
        }
      }
      if (MenuItemsCreated != null)
      {
        MenuItemsCreated(this, EventArgs.Empty);
      }
    }

    private Uri parseMenuItemUrl(string url)
    {
      // The self tag is replaced by the help page for whichever view is active, the document
      // editor or the thumbnail view.
      if (App.DocumentEditor != null)
        url = url.Replace(NonLocalizedStrings.SelfTagInMenu, StrRes.HelpForDocumentEditor);
      else
        url = url.Replace(NonLocalizedStrings.SelfTagInMenu, StrRes.HelpForThumbnailView);

      url = url.Replace("<~self>", "test");

      // A leading '~' marks a path relative to the package location. The first two characters are
      // dropped, so "~/x.html" becomes the package path plus "x.html".
      if (url[0] == '~')
      {
        url = App.XapFullPath + url.Substring(2);
      }
      return new Uri(url);
    }
    #endregion

    #region Events

    public event EventHandler MenuItemsCreated;

    #endregion

    #region Fields

    static string[] _menuStrings;
    #endregion
  }
}
