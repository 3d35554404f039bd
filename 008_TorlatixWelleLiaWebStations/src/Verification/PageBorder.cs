/*
 * Represents a whole page as a region border, so a page can sit at the root of the border tree
 * beside field borders. Page-level data such as the id, section, resolution, color flag, version
 * and cached text is forwarded to the wrapped `PageInformation`. Field-related members return
 * fixed values: no region id, no field, always matched, not deletable and no parent. Drawing,
 * activation and matching methods do nothing. Only `ChildBorders` holds state of its own.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class PageBorder : IRegionBorder
  {
    /// <summary>
    /// `index` is stored without a range check and is returned by `Index`.
    /// </summary>
    public PageBorder(PageInformation information, int index)
    {
      _index = index;
      Assertions.ArgumentNotNull(information != null);
      _information = information;
    }

    #region IRegionBorder Members

    public string RegionId
    {
      get { return string.Empty; }
    }

    public int RegionIndex
    {
      get { return 0; }
    }

    public int PageId
    {
      get { return _information.Id; }
    }

    public bool IsMatched
    {
      get { return true; }
    }

    public System.Windows.Rect CommonRectangle
    {
      get { return Rect.Empty; }
    }

    public ICollection<Rect> Rectangles
    {
      // The result is a one-element array holding `Rect.Empty`, not an empty collection, so
      // callers see a count of 1.
      get { return new Rect[] { Rect.Empty }; }
    }

    public Torlatix.WelleLia.WebStations.Verification.DocumentField Field
    {
      get { return null; }
    }

    public DocumentField FieldInFieldView
    {
      get { return null; }
    }

    public bool CanBeDeleted
    {
      get { return false; }
    }

    public Torlatix.WelleLia.WebStations.Verification.DocumentSection Section
    {
      get { return _information.Section; }
    }

    public IRegionBorder ParentBorder
    {
      get { return null; }
    }

    /// <summary>
    /// The live list is returned, so callers attach child borders by changing it directly.
    /// </summary>
    public IList<IRegionBorder> ChildBorders
    {
      get { return _childBorders; }
    }

    public int Index
    {
      get { return _index; }
    }

    public int Resolution
    {
      get { return _information.Resolution; }
    }
 
    public bool HasColorImage
    {
      get { return _information.HasColorImage; }
    }

    public int PageVersion
    {
      get { return _information.Version; }
    }

    /// <summary>
    /// Writing goes through to the `PageInformation`, so the cached text is shared with anything
    /// else holding that object.
    /// </summary>
    public PageText CachedText
    {
      get { return _information.UnmatchedText; }
      set { _information.UnmatchedText = value; }
    }

    public void AddToCanvas(Canvas canvas, int zIndex)
    { }

    public void RemoveFromCanvas(Canvas canvas)
    { }

    /// <summary>
    /// Scrolling to a page is always allowed, and the empty rectangle signals that no target area
    /// is given.
    /// </summary>
    public bool IsScrollingAllowed(Canvas pageCanvas, out System.Windows.Rect coordinates)
    {
      coordinates = System.Windows.Rect.Empty;
      return true;
    }

    public void Deactivate()
    { }

    public void Activate()
    { }

    public Rect FindAncestorRectangle()
    {
      return Rect.Empty;
    }

    public Rect FindDescendantsRectangle()
    {
      return Rect.Empty;
    }

    public void SetNewRegion(Torlatix.WelleLia.WebStations.Verification.FieldRegion newRegion)
    { }

    public void MatchRegion(IEnumerable<Rect> newRectangles, ICollection<IUndoableOperation> operations, int pageID = -1)
    { }

    public void UnmatchRegion(ICollection<IUndoableOperation> operations)
    { }

    public IEnumerable<System.Windows.Point> GetBorderPoints()
    {
      return new Point[0];
    }

    public void Clear()
    { }
    #endregion

    PageInformation _information;
    int _index;
    private List<IRegionBorder> _childBorders = new List<IRegionBorder>();
  }
}
