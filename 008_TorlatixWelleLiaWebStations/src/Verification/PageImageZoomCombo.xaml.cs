/*
 * Keeps a zoom combo box in step with the user's page-image zoom setting. Clicking a preset item
 * stores its Tag as the new percentage, and the setting's change event rewrites the
 * CurrentZoomItem text and selects that item again.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class PageImageZoomCombo : UserControl
	{
		public PageImageZoomCombo()
		{
			this.InitializeComponent();

			if (App.IsNotDesigner())
				Loaded += comboLoaded;

			Unloaded += comboUnloaded;
		}

		private void comboLoaded(object sender, RoutedEventArgs e)
		{
			// With handledEventsToo set, the click still arrives when the item marks it handled.
			foreach (ComboBoxItem item in ZoomComboBox.Items)
				item.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(itemClicked), true);

			CurrentZoomItem.Content = App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage.ToString() + "%";
			ZoomComboBox.SelectedItem = CurrentZoomItem;

			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged += zoomChanged;
		}

		private void comboUnloaded(object sender, RoutedEventArgs e)
		{
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged -= zoomChanged;
		}

		private void zoomChanged(object sender, EventArgs e)
		{
			CurrentZoomItem.Content = App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage.ToString() + "%";

			// Passing through RealSizeItem makes a real selection change, because assigning the
			// item that is already selected changes nothing.
			ZoomComboBox.SelectedItem = RealSizeItem;
			ZoomComboBox.SelectedItem = CurrentZoomItem;
		}

		/// <summary>
		/// While the list is open, hiding CurrentZoomItem leaves only the preset items. On closing
		/// it is shown and selected again, so the box goes back to displaying the current
		/// percentage.
		/// </summary>
		private void dropDownOpened(object sender, EventArgs e)
		{
			CurrentZoomItem.Visibility = Visibility.Collapsed;
		}

		private void dropDownClosed(object sender, EventArgs e)
		{
			CurrentZoomItem.Visibility = Visibility.Visible;
			ZoomComboBox.SelectedItem = CurrentZoomItem;
		}

		private void itemClicked(object sender, MouseButtonEventArgs e)
		{
			ComboBoxItem item = (ComboBoxItem)sender;
			// Tag must hold integer text, or Int32.Parse throws.
			int tag = System.Int32.Parse(item.Tag.ToString());
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage = tag;
		}
	}
}
