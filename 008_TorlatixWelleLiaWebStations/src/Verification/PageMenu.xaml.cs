/*
 * Code-behind for a menu attached to a page image shown in one of three views. Each constructor
 * sets exactly one view field, and the handlers check which one is set to choose the zoom setting
 * and the view to best-fit or reload. On load the menu shows markers for the page's colour mode,
 * the always-colour setting and the current zoom. The colour buttons flip a setting in App and
 * then reload the owning view so it decodes the page again.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Resources;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class PageMenu : UserControl
    {
        private int _pageId;
        private PageImageView _thumbnailImageView;
        private RegionView _regionView;
        private UnprocessedPageImageView _unprocessedImageView;

        public PageMenu(int pageId, PageImageView pageImageView)
        {
            _pageId = pageId;
            _thumbnailImageView = pageImageView;
            InitializeComponent();
            // Marker visibility and the zoom selection are set when the menu is loaded, from the
            // settings current at that moment.
            Loaded += menuLoaded;
        }

        public PageMenu(int pageId, RegionView regionView)
        {
            _pageId = pageId;
            _regionView = regionView;
            InitializeComponent();
            Loaded += menuLoaded;
        }

        public PageMenu(int pageId, UnprocessedPageImageView unprocessedImageView)
        {
            _pageId = pageId;
            _unprocessedImageView = unprocessedImageView;
            InitializeComponent();
            Loaded += menuLoaded;
        }

        private void menuLoaded(object sender, RoutedEventArgs e)
        {
            ShowColorPageImage.Visibility = App.PageImages.GetShowInColorForPage(_pageId) ? Visibility.Visible : Visibility.Collapsed;
            AlwaysShowColorPagesImage.Visibility = App.CurrentUserSettings.AlwaysShowColorPageImages ? Visibility.Visible : Visibility.Collapsed;
            // While colour is always shown, the per-page colour toggle has no effect, so it is
            // disabled and its text uses the disabled brush.
            ShowColorPageButton.IsEnabled = !App.CurrentUserSettings.AlwaysShowColorPageImages;
            ShowColorPageTextBlock.Foreground = App.GetXamlBrush(ShowColorPageButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
            selectCurrentZoom();
        }
        
        private void mouseEntered(object sender, MouseEventArgs e)
        {
            // The cast uses as, so a sender that is not a HyperlinkButton gives null and the next
            // line throws.
            HyperlinkButton button = sender as HyperlinkButton;
            button.Background = App.GetXamlBrush("SettingsButtonBrush");
        }
        
        private void mouseLeft(object sender, MouseEventArgs e)
        {
            HyperlinkButton button = sender as HyperlinkButton;
            button.Background = ColorTools.TransparentBrush;
        }

        private void showColorPageButtonClicked(object sender, RoutedEventArgs e)
        {
            bool show = App.PageImages.GetShowInColorForPage(_pageId);
            App.PageImages.SetShowInColorForPage(_pageId, !show);
            // The marker follows the new value, the negation of what was read, without reading the
            // setting again.
            ShowColorPageImage.Visibility = !show ? Visibility.Visible : Visibility.Collapsed;
            update();
        }

        private void alwaysShowColorPagesButtonClicked(object sender, RoutedEventArgs e)
        {
            App.CurrentUserSettings.AlwaysShowColorPageImages = !App.CurrentUserSettings.AlwaysShowColorPageImages;
            update();
        }

        private void bestFitClicked(object sender, RoutedEventArgs e)
        {
            // Only one view field is set by any constructor, so the first non-null view receives
            // the call.
            if (_regionView != null)
            {
                _regionView.SetBestFitZoom();
                return;
            }
            if (_unprocessedImageView != null)
            {
                _unprocessedImageView.SetBestFitZoom();
                return;
            }
            if (_thumbnailImageView != null)
            {
                _thumbnailImageView.SetBestFitZoom();
            }
        }
 
        private void changeZoomClicked(object sender, RoutedEventArgs e)
        {
            HyperlinkButton button = (HyperlinkButton)sender;
            // Each zoom button carries its percentage as text in Tag, for example "150" gives 150;
            // a non-numeric tag makes Parse throw.
            int newZoom = Int32.Parse(button.Tag.ToString());
            // Both document editor views share one zoom setting and are not reloaded here, while
            // the thumbnail view has its own setting and is reloaded at once.
            if (_regionView != null || _unprocessedImageView != null)
            {
                App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage = newZoom;
                return;
            }
            if (_thumbnailImageView != null)
            {
                App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage = newZoom;
                _thumbnailImageView.ReloadPage();
            }
        }

        private void update()
        {
            if (_regionView != null)
            {
                _regionView.ReloadPage();
                return;
            }
            if (_thumbnailImageView != null)
            {
                _thumbnailImageView.ReloadPage();
                return;
            }
            if (_unprocessedImageView != null)
            {
                _unprocessedImageView.ReloadPage();
                return;
            }
        }

        private void selectCurrentZoom()
        {
            // Zoom markers are the Images in MainGrid whose Tag holds a percentage. The first one
            // equal to the current zoom is made visible; the others are left as they are.
            foreach (UIElement child in MainGrid.Children)
            {
                Image image = child as Image;
                if (image == null || image.Tag == null)
                {
                    continue;
                }
                int result;
                if (int.TryParse(image.Tag.ToString(), out result) && result == currentZoomPercentage())
                {
                    image.Visibility = Visibility.Visible;
                    break;
                }
            }
        }

        private int currentZoomPercentage()
        {
            if (_regionView != null || _unprocessedImageView != null)
            {
                return App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage;
            }
            if (_thumbnailImageView != null)
            {
                return App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage;
            }
            // With no view set, the assertion fails; the 0 only gives the method a return value.
            Assertions.OperationValid(false); return 0;
        }
    }
}
