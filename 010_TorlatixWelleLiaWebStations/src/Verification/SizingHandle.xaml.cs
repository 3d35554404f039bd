/*
 * A resize handle drawn on a region in RegionView. Its handle type sets the resize cursor.
 * Pressing the mouse captures it and hands the drag to the region view's HandlePresenter, which
 * gets each move and then the handle's index on release. Mouse handlers are attached on Loaded and
 * removed on Unloaded.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class SizingHandle : UserControl
	{
		private SizingHandleType _type;
		private int _index;
		private RegionView _regionView;

		public SizingHandle(SizingHandleType type, int index, RegionView regionView)
		{
			InitializeComponent();
			_index = index;
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
			_type = type;
			SetSizingCursor(_type);
			Loaded += new RoutedEventHandler(handleLoaded);
			Unloaded += new RoutedEventHandler(handleUnloaded);
		}

		public SizingHandleType Type
		{
			get
			{
				return _type;
			}
		}

		public int Index
		{
			get
			{
				return _index;
			}
		}

		/// <summary>
		/// Opposite sides share a cursor, and diagonal corners share the NW-SE or NE-SW cursor. Any
		/// other value fails the argument assertion.
		/// </summary>
		public void SetSizingCursor(SizingHandleType type)
		{
			switch (type)
			{
				case SizingHandleType.TopSide:
				case SizingHandleType.BottomSide:
					Cursor = Cursors.SizeNS;
					break;
				case SizingHandleType.RightSide:
				case SizingHandleType.LeftSide:
					Cursor = Cursors.SizeWE;
					break;
				case SizingHandleType.LeftTopCorner:
				case SizingHandleType.RightBottomCorner:
					Cursor = Cursors.SizeNWSE;
					break;
				case SizingHandleType.RightTopCorner:
				case SizingHandleType.LeftBottomCorner:
					Cursor = Cursors.SizeNESW;
					break;
				default:
					Assertions.ArgumentValid(false);
					break;
			}
		}

		private void handleLoaded(object sender, RoutedEventArgs e)
		{
			MouseLeftButtonDown += new MouseButtonEventHandler(mouseClicked);
			MouseMove += new MouseEventHandler(mouseMoved);
			MouseLeftButtonUp += new MouseButtonEventHandler(mouseReleased);
		}

		private void handleUnloaded(object sender, RoutedEventArgs e)
		{
			MouseLeftButtonDown -= new MouseButtonEventHandler(mouseClicked);
			MouseMove -= new MouseEventHandler(mouseMoved);
			MouseLeftButtonUp -= new MouseButtonEventHandler(mouseReleased);
		}

		/// <summary>
		/// Marks the event handled so the region underneath does not also react, and captures the
		/// mouse so moves and the release still arrive when the pointer leaves the small handle.
		/// </summary>
		private void mouseClicked(object sender, MouseButtonEventArgs e)
		{
			e.Handled = true;
			CaptureMouse();
			_regionView.HandlePresenter.StartDragging(this);
		}

		private void mouseMoved(object sender, MouseEventArgs e)
		{
			if (_regionView.HandlePresenter.IsDragging)
				_regionView.HandlePresenter.ChangeSelectionRectangle(this, e);
		}

		/// <summary>
		/// Does nothing unless the presenter is dragging. Otherwise it releases capture and gives
		/// FinishDragging the handle index, not the handle itself.
		/// </summary>
		private void mouseReleased(object sender, MouseButtonEventArgs e)
		{
			if (_regionView.HandlePresenter.IsDragging)
			{
				e.Handled = true;
				ReleaseMouseCapture();
				_regionView.HandlePresenter.FinishDragging(_index);
				SetSizingCursor(_type); // just in case we reset the sizing mode
			}
		}

		public void SetBorderBrush(DocumentField field)
		{
			MainBorder.BorderBrush = App.GetXamlBrush(RegionBorder.GetRegionBorderBrush(field));
		}
	}
}
