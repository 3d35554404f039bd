/*
 * Shows one checkmark of a checkmark group as a row with a cropped page image, a toggle button and
 * a bold-when-checked name, and adds that row to a parent panel. Clicks on the image, name or
 * button, and Tab pressed on the button, do not change the check themselves; they raise
 * CheckChanged, and the owner decides what to check by setting IsChecked. The checkmark image
 * comes either from a group bitmap or from its page image, which is loaded on demand when not yet
 * available. The tooltip shows the enclosing group rectangle from the page image and is closed
 * whenever IsChecked is set.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class CheckmarkControl
	{
		/// <summary>
		/// Backing delegate behind the explicit CheckChanged accessors, raised only through
		/// fireCheckChanged.
		/// </summary>
		private event EventHandler<CheckChangedEventArgs> _checkChanged = null;

		public event EventHandler<CheckChangedEventArgs> CheckChanged
		{
			add { _checkChanged += value; }
			remove { _checkChanged -= value; }
		}

		private CheckmarkObject _checkmark = null;
		private CheckmarkGroupObject _checkmarkGroup = null;

		private StackPanel _parentPanel = null;
		private StackPanel _checkmarkPanel = new StackPanel();
		private Image _checkmarkImage = new Image();
		private ToggleButton _checkmarkButton = null;
		private TextBlock _checkmarkName = new TextBlock();
		private ToolTip _toolTip = null;
		private Image _toolTipImage = null;			

		public CheckmarkControl(CheckmarkGroupObject checkmarkGroup, int index, StackPanel parentPanel)
		{
			Assertions.ArgumentNotNull(checkmarkGroup != null);

			_checkmarkGroup = checkmarkGroup;
			// The group is read at index to pick this control's checkmark, so index must be within
			// the group's Checkmarks.
			_checkmark = _checkmarkGroup.Checkmarks[index];

			Assertions.ArgumentNotNull(parentPanel != null);

			_parentPanel = parentPanel;

			_checkmarkPanel.Style = App.GetXamlStyle("CheckmarkStackPanelStyle");
			_checkmarkImage.Style = App.GetXamlStyle("CheckmarkImageStyle");			
			
			_checkmarkImage.MouseLeftButtonDown += checkmarkAreaClicked;

			initCheckmarkButton();
			initCheckmarkName();			

			_checkmarkPanel.Children.Add(_checkmarkImage);
			_checkmarkPanel.Children.Add(_checkmarkButton);
			_checkmarkPanel.Children.Add(_checkmarkName);

			_parentPanel.Children.Add(_checkmarkPanel);

			// Focus goes to the checked entry, or to the first one.
			if (_checkmark.IsChecked || (index == 0))
				_checkmarkButton.Focus();
		}		

		public bool IsChecked
		{
			get { return _checkmark.IsChecked; }
			// Keeps the model, the button and the bold name in step, and does not raise
			// CheckChanged, so programmatic changes cause no event loop.
			set
			{
				HideToolTip();

				_checkmark.IsChecked = value;
				_checkmarkButton.IsChecked = value;
				_checkmarkName.FontWeight = value ? FontWeights.Bold : FontWeights.Normal;
			}
		}

		public string PageId { get { return _checkmark.PageId; } }

		public void CreateImageFromGroupImage(PageBitmap checkmarkGroupBitmap)
		{
			Assertions.ArgumentNotNull(checkmarkGroupBitmap != null);

			var bitmap = checkmarkGroupBitmap.CreateCroppedBitmap(_checkmark.Coordinates);
			bitmap.SetAsSourceForImage(_checkmarkImage);
		}

		public void ClearImage()
		{
			WriteableBitmapWrapper.ClearImageSource(_checkmarkImage);
		}

		public void CreateImage()
		{
			// A page image already present is cropped at once; otherwise a load request is issued
			// and cropping finishes in checkmarkPageImageLoaded.
			var pageImage = App.CurrentTask.PageImages.GetPageImage(_checkmark.PageId);

			if (pageImage != null)
			{
				createImage(pageImage);
				return;
			}

			var loadPageImageRequest = new LoadPageImageRequest(_checkmark.PageId);

			loadPageImageRequest.PageImageLoaded += checkmarkPageImageLoaded;
			loadPageImageRequest.DoRequest();
		}		

		public bool HasFocus()
		{
			return _checkmarkButton.IsFocused;
		}

		public void SetFocus()
		{
			_checkmarkButton.Focus();
		}

		public void ShowToolTip()
		{
			var findedRectangle = findGroupRectangle();
			var pageImage = App.CurrentTask.PageImages.GetPageImage(findedRectangle.PageId);

			// Unlike CreateImage, no load is requested here, so no tooltip appears until the page
			// image exists.
			if (pageImage == null)
				return;

			var pageBitmap = new PageBitmap(pageImage);
			var bitmap = pageBitmap.CreateCroppedBitmap(findedRectangle.Coordinates);

			pageBitmap.Clear();

			_toolTipImage = new Image();

			bitmap.SetAsSourceForImage(_toolTipImage);

			// Shown at half size, e.g. a 400x200 group rectangle yields a 200x100 tooltip image.
			_toolTipImage.Width = findedRectangle.Coordinates.Width / 2;
			_toolTipImage.Height = findedRectangle.Coordinates.Height / 2;

			_toolTip = new ToolTip();
			_toolTip.Style = App.GetXamlStyle("CheckmarkToolTipStyle");

			_toolTip.PlacementTarget = _checkmarkName;

			_toolTip.Content = _toolTipImage;

			_toolTip.IsOpen = true;
		}

		public void HideToolTip()
		{
			if (_toolTip != null)
			{
				if (_toolTipImage != null)
					WriteableBitmapWrapper.ClearImageSource(_toolTipImage);

				_toolTip.IsOpen = false;
				_toolTip = null;
			}
		}

		private void initCheckmarkButton()
		{
			_checkmarkButton = new CheckmarkRadioButton();
			_checkmarkButton.Style = App.GetXamlStyle("CheckmarkRadioStyle");
			_checkmarkButton.IsChecked = _checkmark.IsChecked;

			// Passing true registers for events already marked handled, so the button's own
			// handling of keys and mouse-up does not hide them from this control.
			_checkmarkButton.AddHandler(UIElement.KeyDownEvent, new KeyEventHandler(keyPressed), true);
			_checkmarkButton.AddHandler(UIElement.MouseLeftButtonUpEvent, new MouseButtonEventHandler(checkmarkAreaClicked), true);
		}

		private void initCheckmarkName()
		{
			_checkmarkName.Style = App.GetXamlStyle("CheckmarkNameStyle");
			_checkmarkName.Text = _checkmark.Name;
			_checkmarkName.FontWeight = _checkmark.IsChecked ? FontWeights.Bold : FontWeights.Normal;

			// Green-light brush when the checkmark itself is verified or the whole group is
			// confirmed.
			_checkmarkName.Foreground = App.GetXamlBrush(_checkmark.IsVerified ||
				_checkmarkGroup.State == VerificationObjectState.Confirmed ?
				"CertainCheckmarkBrush" : "UncertainCheckmarkBrush");

			_checkmarkName.MouseLeftButtonDown += checkmarkAreaClicked;
		}

		private void checkmarkAreaClicked(object sender, MouseButtonEventArgs e)
		{
			_checkmarkButton.Focus();
			// Others are unchecked unless exactly Ctrl is held; Ctrl+Shift differs from Control
			// alone and so still unchecks them.
			fireCheckChanged(Keyboard.Modifiers != ModifierKeys.Control);
			e.Handled = true;
		}

		private void keyPressed(object sender, KeyEventArgs e)
		{
			if (e.Key == Key.Tab)
				fireCheckChanged(Keyboard.Modifiers != ModifierKeys.Control);
		}

		private void fireCheckChanged(Boolean shouldUncheckTheOthers)
		{
			if (_checkChanged != null)
				_checkChanged(this, new CheckChangedEventArgs(this, shouldUncheckTheOthers));
		}

		private void checkmarkPageImageLoaded(object sender, LoadPageImageEventArgs e)
		{
			createImage(e.PageImage);
		}

		private void createImage(PageImage pageImage)
		{
			var pageBitmap = new PageBitmap(pageImage);
			var bitmap = pageBitmap.CreateCroppedBitmap(_checkmark.Coordinates);

			bitmap.SetAsSourceForImage(_checkmarkImage);
			// The full page bitmap is cleared only after the crop has been taken from it.
			pageBitmap.Clear();
		}

		private ObjectRectangle findGroupRectangle()
		{
			// Picks the first context rectangle on the same page that contains all four corners of
			// the checkmark, e.g. a checkmark at (10,10)-(20,20) inside a rectangle
			// (0,0)-(100,100).
			foreach (var rect in _checkmarkGroup.ContextRectangles)
			{
				if (_checkmark.PageId == rect.PageId &&
					rect.Coordinates.Contains(new Point(_checkmark.Coordinates.Left, _checkmark.Coordinates.Top)) &&
					rect.Coordinates.Contains(new Point(_checkmark.Coordinates.Right, _checkmark.Coordinates.Top)) &&
					rect.Coordinates.Contains(new Point(_checkmark.Coordinates.Left, _checkmark.Coordinates.Bottom)) &&
					rect.Coordinates.Contains(new Point(_checkmark.Coordinates.Right, _checkmark.Coordinates.Bottom)))
					return rect;
			}

			// Fallback when none encloses it, which requires at least one context rectangle in the
			// group.
			return _checkmarkGroup.ContextRectangles[0];
		}
	}
}
