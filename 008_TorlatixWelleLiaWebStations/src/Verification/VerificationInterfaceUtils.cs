/*
 * Shows a popup list for picking one region among several, and orders regions by a readable field
 * name. MatchRegionPopup fills its list from the given regions. On a mouse release it stores the
 * chosen region in Result, raises RegionSelected and hides the menu. The list and
 * RegionBorderComparer both name regions through CreateDisplayName.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class MatchRegionPopup
	{
		private EventHandler _regionSelected;
		private Popup _popup = new Popup();
		private ListBox _listBox = new ListBox();
		private IRegionBorder _result;

		public MatchRegionPopup( IEnumerable<IRegionBorder> regions )
		{
			_popup.Tag = true;
			_listBox.Style = App.GetXamlStyle("MatchRegionListBoxStyle");
			_popup.Child = _listBox;

			Assertions.ArgumentNotNull(regions != null);
			foreach (IRegionBorder region in regions) {
				ListBoxItem item = new ListBoxItem();
				item.Content = RegionBorderComparer.CreateDisplayName(region.Field);
				item.Tag = region;
				// Registering with handledEventsToo lets the release be seen even if the
				// ListBoxItem handles it.
				item.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(itemReleased), true);
				_listBox.Items.Add(item);
			}
		}

		public IRegionBorder Result {
			get { return _result; }
		}

		public event EventHandler RegionSelected {
			add { _regionSelected += value; }
			remove { _regionSelected -= value; }
		}

		public void Show( System.Windows.Point leftTopCorner )
		{
			App.ControlTreeRoot.ShowPopupMenu(_popup, leftTopCorner, PopupPlacement.Auto, false);
		}

		private void itemReleased( object sender, MouseButtonEventArgs e )
		{
			e.Handled = true;
			ListBoxItem item = (ListBoxItem)sender;
			// Result is set before RegionSelected fires so that handlers can read it.
			_result = (IRegionBorder)item.Tag;

			if (_regionSelected != null)
				_regionSelected(this, EventArgs.Empty);

			App.ControlTreeRoot.HideCurrentMenu();
		}
	}

	public class RegionBorderComparer : IComparer<IRegionBorder>
	{
		public int Compare(IRegionBorder x, IRegionBorder y)
		{
			return CreateDisplayName(x.Field).CompareTo(CreateDisplayName(y.Field));
		}

		/// <summary>
		/// An instance gets its 1-based index in brackets, plus its grandparent's name when that is
		/// not a section. Other fields get their parent's name unless the parent is a section. For
		/// example, an instance named Line at index 2 under a field named Table that sits in a
		/// section gives "Line[3] (Table)".
		/// </summary>
		public static string CreateDisplayName( DocumentField field )
		{
			string name = field.DisplayName;
			if (field.IsInstance) {
				name += "[" + (field.GetIndex() + 1) + "]";
				if (field.Parent.Parent != null && !(field.Parent.Parent is DocumentSection))
					name += " (" + CreateDisplayName(field.Parent.Parent) + ")";
			}
			else if (field.Parent != null && !(field.Parent is DocumentSection))
				name += " (" + CreateDisplayName(field.Parent) + ")";

			return name;
		}
	}
}
