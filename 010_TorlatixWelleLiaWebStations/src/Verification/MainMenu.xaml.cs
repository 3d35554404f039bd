/*
 * Fills the menu panel with links and separators read from a text file stored beside the
 * application package. The file is downloaded only while the shared static cache is empty, and its
 * lines are kept there so later instances build their items at once. Lines are read in pairs,
 * caption then address, and an empty line becomes a separator. MenuItemsCreated fires after each
 * build; a failed download is only logged, so no items are built and the event is not raised.
 */
using System;
using System.Net;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class MainMenu : UserControl
    {
        /// <summary>
        /// Shared by every instance and null until the first successful download.
        /// </summary>
        private static string[] _menuStrings;

        public event EventHandler MenuItemsCreated;

        public MainMenu()
        {
            InitializeComponent();
            if (_menuStrings != null)
            {
                createMenuItems();
            }
            else
            {
                WebClient webClient = new WebClient();
                webClient.DownloadStringCompleted += menuDownloaded;
                webClient.DownloadStringAsync(new Uri(App.XapFullPath + StrRes.MainMenuFileName));
            }
        }

        private void menuDownloaded(object sender, DownloadStringCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Can't load main menu.");
                ApplicationLogger.WriteExceptionToLog(e.Error);
            }
            else
            {
                // StringSplitOptions.None keeps empty lines, which createMenuItems turns into
                // separators; only Environment.NewLine is treated as a line break.
                _menuStrings = e.Result.Split(new[] { Environment.NewLine }, StringSplitOptions.None);
                createMenuItems();
            }
        }
      
        private void createMenuItems()
        {
            for (int i = 0; i < _menuStrings.Length; i++)
            {
                String menuItemText = _menuStrings[i];
                if (String.IsNullOrEmpty(menuItemText))
                {
                    var menuSeparator = new Border
                                            {
                                                Style =
                                                    (Style) Resources["MenuSeparatorStyle"]
                                            };
                    MenuPanel.Children.Add(menuSeparator);
                }
                else
                {
                    // A caption takes the next line as its address, and i++ skips that line. Lines
                    // Help, ~/help.htm, empty, About, x give one link, one separator, one link; a
                    // last caption with no address line is dropped.
                    if (i + 1 < _menuStrings.Length)
                    {
                        String menuItemUri = _menuStrings[i + 1];
                        var menuLink = new MenuLink(menuItemText, parseMenuItemUrl(menuItemUri));
                        MenuPanel.Children.Add(menuLink);
                        i++;
                    }
                }
            }

            if (MenuItemsCreated != null)
            {
                MenuItemsCreated(this, EventArgs.Empty);
            }
        }

        private static Uri parseMenuItemUrl(string url)
        {
            if ( App.DocumentEditor != null )
            {
                url = url.Replace(NonLocalizedStrings.SelfTagInMenu, StrRes.HelpForDocumentEditor);
            }
            else
            {
                url = url.Replace(NonLocalizedStrings.SelfTagInMenu, StrRes.HelpForThumbnailView);
            }
            url = url.Replace("<~self>", "test");

            // A leading '~' marks an address relative to the package folder: the first two
            // characters are cut, so ~/help.htm becomes XapFullPath + help.htm.
            if (url[0] == '~')    //to cmp main xap dir
            {
                url = App.XapFullPath + url.Substring(2);
            }

            return new Uri(url);
        }
    }
}
