/*
 * Code-behind for a view options menu built for either a RegionView or an
 * UnprocessedPageImageView. The constructor used decides which view gets reloaded and whether the
 * page-image position items are active. On load, menuLoaded sets each button's enabled state,
 * checkmark and text brush from the user settings and the page id. The click handlers write those
 * settings back and reload the owning view.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class EditorViewMenu : UserControl
	{
		/// <summary>
		/// Only one of these view fields is assigned, by whichever constructor runs.
		/// </summary>
		RegionView _regionView = null;
		UnprocessedPageImageView _unprocessedPageView = null;
		/// <summary>
		/// -1 marks that no page is known, and menuLoaded then disables both color-page buttons.
		/// </summary>
		int _pageId = -1;

		public EditorViewMenu(RegionView regionView)
		{
			_regionView = regionView;
			// With no current page border the id stays -1.
			if (regionView.CurrentPageBorder != null)
			{
				_pageId = regionView.CurrentPageBorder.PageId;
			}

			this.InitializeComponent();
			this.Loaded += menuLoaded;
		}

		public EditorViewMenu(UnprocessedPageImageView unprocessedPageView)
		{
			_unprocessedPageView = unprocessedPageView;
			_pageId = unprocessedPageView.CurrentPageInformation.Id;

			this.InitializeComponent();
			this.Loaded += menuLoaded;
		}

		private void menuLoaded(object sender, RoutedEventArgs e)
		{
			// The image position choice applies only to a RegionView. The current mode gets a
			// checkmark and its button is disabled, so with Bottom set only ImageLeftButton can be
			// clicked. Without a RegionView the two items are only grayed out.
			if (_regionView != null)
			{
				ImageBottomChecked.Visibility = App.CurrentUserSettings.PageImageLocation == PageImageLocationMode.Bottom ? Visibility.Visible : Visibility.Collapsed;
				ImageLeftChecked.Visibility = App.CurrentUserSettings.PageImageLocation == PageImageLocationMode.Left ? Visibility.Visible : Visibility.Collapsed;
				ImageBottomButton.IsEnabled = ImageBottomChecked.Visibility == Visibility.Collapsed;
				ImageLeftButton.IsEnabled = ImageLeftChecked.Visibility == Visibility.Collapsed;
			}
			else
			{
				ImageBottomTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
				ImageLeftTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
			}

			IncreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Largest;
			IncreaseFontTextBlock.Foreground = App.GetXamlBrush(IncreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
			DecreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Smallest;
			DecreaseFontTextBlock.Foreground = App.GetXamlBrush(DecreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");

			ShowColorPageImage.Visibility = App.PageImages.GetShowInColorForPage(_pageId) ? Visibility.Visible : Visibility.Collapsed;
			AlwaysShowColorPagesImage.Visibility = App.CurrentUserSettings.AlwaysShowColorPageImages ? Visibility.Visible : Visibility.Collapsed;
			// The per-page color toggle is disabled while the global always-show setting is on,
			// and both color buttons need a known page id.
			ShowColorPageButton.IsEnabled = !App.CurrentUserSettings.AlwaysShowColorPageImages && _pageId != -1;
			ShowColorPageTextBlock.Foreground = App.GetXamlBrush(ShowColorPageButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
			AlwaysShowColorPagesButton.IsEnabled = _pageId != -1;
			AlwaysShowColorPagesTextBlock.Foreground = App.GetXamlBrush(AlwaysShowColorPagesButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");

			// Runs last so that it overrides the enabling above: the two image-position items get
			// the error-view texts and both color buttons are disabled.
			if (App.GeneralInformation.NeedEForm)
			{
				ImageBottomTextBlock.Text = Verification.Resources.StrRes.ErrorsRightViewModeToolTip;
				ImageLeftTextBlock.Text = Verification.Resources.StrRes.ErrorsBottomViewModeToolTip;
				ShowColorPageButton.IsEnabled = false;
				ShowColorPageTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
				AlwaysShowColorPagesButton.IsEnabled = false;
				AlwaysShowColorPagesTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
			}
		}

		private void mouseEntered(object sender, MouseEventArgs e)
		{
			var button = sender as HyperlinkButton;
			button.Background = App.GetXamlBrush("SettingsButtonBrush");
		}

		private void mouseLeft(object sender, MouseEventArgs e)
		{
			var button = sender as HyperlinkButton;
			button.Background = ColorTools.TransparentBrush;
		}

		private void viewModeButtonClicked(object sender, RoutedEventArgs e)
		{
			var button = sender as HyperlinkButton;
			if (button != null)
			{
				if (button == ImageBottomButton)
				{
					App.CurrentUserSettings.PageImageLocation = PageImageLocationMode.Bottom;
				}
				else if (button == ImageLeftButton)
				{
					App.CurrentUserSettings.PageImageLocation = PageImageLocationMode.Left;
				}
			}
		}

		private void decreaseFontButtonClicked(object sender, RoutedEventArgs e)
		{
			// Decreasing adds 1 to the enum's integer value, so this code treats higher ObjectSize
			// values as smaller text. menuLoaded disables the button at Smallest, which keeps the
			// value from stepping past it.
			int fontIndex = (int)App.CurrentUserSettings.FieldTextSize;
			fontIndex += 1;
			App.CurrentUserSettings.FieldTextSize = (ObjectSize)fontIndex;
		}

		private void increaseFontButtonClicked(object sender, RoutedEventArgs e)
		{
			int fontIndex = (int)App.CurrentUserSettings.FieldTextSize;
			fontIndex -= 1;
			App.CurrentUserSettings.FieldTextSize = (ObjectSize)fontIndex;
		}

		private void showColorPageButtonClicked(object sender, RoutedEventArgs e)
		{
			// The checkmark is set from the value read before toggling, so a stored true hides it
			// and a stored false shows it, matching the new state. The owning view then reloads
			// its page.
			var showInColor = App.PageImages.GetShowInColorForPage(_pageId);
			App.PageImages.SetShowInColorForPage(_pageId, !showInColor);
			ShowColorPageImage.Visibility = !showInColor ? Visibility.Visible : Visibility.Collapsed;
			if (_regionView != null)
			{
				_regionView.ReloadPage();
			}
			else if (_unprocessedPageView != null)
			{
				_unprocessedPageView.ReloadPage();
			}
		}

		private void alwaysShowColorPagesButtonClicked(object sender, RoutedEventArgs e)
		{
			// Flips the global setting and reloads the owning view; the menu's own items are not
			// refreshed here.
			App.CurrentUserSettings.AlwaysShowColorPageImages = !App.CurrentUserSettings.AlwaysShowColorPageImages;
			if (_regionView != null)
			{
				_regionView.ReloadPage();
			}
			else if (_unprocessedPageView != null)
			{
				_unprocessedPageView.ReloadPage();
			}
		}
	}
}
