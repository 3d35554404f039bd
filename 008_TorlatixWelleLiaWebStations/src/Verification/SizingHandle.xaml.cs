/*
 * Provides a draggable resize handle for one side or corner of a region view. Its cursor shows the
 * resize direction for its type, or a plain arrow when document layout editing is not allowed.
 * Mouse handlers are attached when the control loads and removed when it unloads; a left press
 * captures the mouse and starts dragging through the region view's handle presenter, moves update
 * the selection rectangle, and release ends the drag with this handle's index.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public partial class SizingHandle : UserControl
  {
    #region Private fields

    private SizingHandleType _type;
    private int _index;
    private RegionView _regionView;

    #endregion

    #region Initialization

    /// <summary>
    /// The index is what FinishDragging receives, letting the presenter tell handles of the same
    /// region apart.
    /// </summary>
    public SizingHandle(SizingHandleType type, int index, RegionView regionView)
    {
      InitializeComponent();

      _index = index;

			// Fails early when no region view is given, since every drag step goes through its
			// handle presenter.
			Assertions.ArgumentNotNull(regionView != null);

      _regionView = regionView;
      _type = type;
      SetSizingCursor(_type);

      Loaded += handleLoaded;
      Unloaded += handleUnloaded;
    }
    #endregion

    #region Public properties and methods

    public SizingHandleType Type
    {
      get { return _type; }
    }

    public int Index
    {
      get { return _index; }
    }

    /// <summary>
    /// Opposite sides share a vertical or horizontal cursor, and opposite corners share a diagonal
    /// one; an unknown type trips an assertion and leaves the cursor unchanged.
    /// </summary>
    public void SetSizingCursor(SizingHandleType type)
    {
      if (!App.CanModifyDocumentLayout) {
        Cursor = System.Windows.Input.Cursors.Arrow;
        return;
      }
      switch (type)
      {
        case SizingHandleType.TopSide:
        case SizingHandleType.BottomSide:
          Cursor = System.Windows.Input.Cursors.SizeNS;
          break;
        case SizingHandleType.RightSide:
        case SizingHandleType.LeftSide:
          Cursor = System.Windows.Input.Cursors.SizeWE;
          break;
        case SizingHandleType.LeftTopCorner:
        case SizingHandleType.RightBottomCorner:
          Cursor = System.Windows.Input.Cursors.SizeNWSE;
          break;
        case SizingHandleType.RightTopCorner:
        case SizingHandleType.LeftBottomCorner:
          Cursor = System.Windows.Input.Cursors.SizeNESW;
          break;
        default:
          Assertions.ArgumentValid(false);
          break;
      }
    }

    /// <summary>
    /// Border colour follows the field's region border brush, converted into a XAML brush.
    /// </summary>
    public void SetBorderBrush(DocumentField field)
    {
      MainBorder.BorderBrush = App.GetXamlBrush(RegionBorder.GetRegionBorderBrush(field));
    }
    #endregion

    #region Private methods

    /// <summary>
    /// Attaching on Loaded and detaching on Unloaded keeps an unloaded handle from reacting to
    /// mouse input.
    /// </summary>
    private void handleLoaded(Object sender, RoutedEventArgs e)
    {
      MouseLeftButtonDown += mouseClicked;
      MouseMove += mouseMoved;
      MouseLeftButtonUp += mouseReleased;
    }

    private void handleUnloaded(Object sender, RoutedEventArgs e)
    {
      MouseLeftButtonDown -= mouseClicked;
      MouseMove -= mouseMoved;
      MouseLeftButtonUp -= mouseReleased;
    }

    /// <summary>
    /// The press is marked handled before the permission check, so it does not travel on to other
    /// routed-event handlers even when editing is not allowed.
    /// </summary>
    private void mouseClicked(Object sender, MouseButtonEventArgs e)
    {
      e.Handled = true;
      if (!App.CanModifyDocumentLayout) {
        return;
      }
      // Capturing the mouse keeps move and release events coming to this handle while the pointer
      // is outside it.
      CaptureMouse();
      _regionView.HandlePresenter.StartDragging(this);
    }

    private void mouseMoved(Object sender, MouseEventArgs e)
    {
      if (_regionView.HandlePresenter.IsDragging)
      {
        _regionView.HandlePresenter.ChangeSelectionRectangle(this, e);
      }
    }

    /// <summary>
    /// Acts only during a drag: releases capture, passes the index to the presenter, then reapplies
    /// the cursor for this handle's type.
    /// </summary>
    private void mouseReleased(Object sender, MouseButtonEventArgs e)
    {
      if (_regionView.HandlePresenter.IsDragging)
      {
        e.Handled = true;
        ReleaseMouseCapture();
        _regionView.HandlePresenter.FinishDragging(_index);
        SetSizingCursor(_type);
      }
    }
    #endregion
  }
}
