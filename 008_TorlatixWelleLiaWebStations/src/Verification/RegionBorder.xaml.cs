/*
 * Draws one field region of a document page as two polygons on the page canvas: an outer outline
 * whose color and thickness show the field kind and active state, and an inner polygon that
 * carries the fill and, for data fields, takes the mouse. Each border sits in a tree of borders:
 * it joins its parent's child list when constructed, and correctParentBorder moves it under
 * another parent when its region becomes matched elsewhere. Region changes come through
 * SetNewRegion, MatchRegion, UnmatchRegion or, for fake-table cells, the field's RegionChanged
 * event. Each of these replaces _region, adds or removes the polygons on the view's page canvas
 * and recomputes their zoomed points. Mouse handlers, hooked on Loaded and unhooked on Unloaded,
 * pass dragging to the RegionBorderPresenter and make the border the view's active region.
 */
#region Using directives

using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;

using Torlatix.WelleLia.WebStations.Verification.Extensions;

#endregion

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class RegionBorder : UserControl, IRegionBorder
    {
        /// <summary>
        /// Outer stroke thickness of a non-data border when inactive; setOuterBorderStyle picks
        /// between this and ActiveBorderThickness.
        /// </summary>
        public const int InactiveBorderThickness = 1;

        public const int ActiveBorderThickness = 3;

        /// <summary>
        /// Smallest width and height, in unzoomed page units, that IsRectangleValid accepts.
        /// </summary>
        public const int MinimumRegionSize = 5;

        /// <summary>
        /// Added to the canvas as a separate child next to this control; its Tag points back to
        /// this border, and for data fields it is the polygon that takes clicks and drags.
        /// </summary>
        protected readonly Polygon InnerPolygon = new Polygon(); 

        /// <summary>
        /// View that supplies the page canvas, zoom, current page border, presenter and
        /// field-to-borders map used throughout.
        /// </summary>
        protected RegionView FieldRegionView;

        /// <summary>
        /// Z-index used while inactive; zero means not yet assigned, in which case SetNewRegion and
        /// cellRegionChanged derive it from the parent through findNormalZIndex.
        /// </summary>
        public int NormalZIndex;

        /// <summary>
        /// Filled in by InitializeComponent from the loaded markup, so the constructor calls that
        /// before touching it.
        /// </summary>
        internal Polygon OuterPolygon;

        /// <summary>
        /// Children add and remove themselves here; the order in which they are added is what
        /// FindPreviousMatchedSibling walks backwards through.
        /// </summary>
        private readonly List<IRegionBorder> _childBorders = new List<IRegionBorder>();
        private FieldRegion _region;
        private readonly DocumentField _field;
        /// <summary>
        /// Position of this region in the field's region list; used with Field.Regions and
        /// Field.SetRegion.
        /// </summary>
        private readonly int _index;
        private IRegionBorder _parentBorder;
        /// <summary>
        /// Read by setCoordinates for stroke offset and by setRegionBackground for fill; only
        /// setOuterBorderStyle changes it.
        /// </summary>
        private bool _isActive;
        private bool _contentLoaded;

        /// <summary>
        /// An empty rectangle fails; otherwise both sides must be at least 5, so 5 by 5 passes and
        /// 4.9 by 20 fails.
        /// </summary>
        public static bool IsRectangleValid(Rect rectangle)
        {
            return !rectangle.IsEmpty && rectangle.Width >= MinimumRegionSize && rectangle.Height >= MinimumRegionSize;
        }

        /// <summary>
        /// Returns a resource key, not a brush; the caller resolves it with App.GetXamlBrush. The
        /// table test comes before the switch, so a DocumentTable gets the table color whatever its
        /// template type, and a null field or template falls back to String and thus
        /// FieldBorderColor.
        /// </summary>
        public static string GetRegionBorderBrush(DocumentField field)
        {
            var type = (field != null && field.TemplateField != null)
                           ? field.TemplateField.Type
                           : TemplateFieldType.String;
            if (field is DocumentTable)
            {
                return "TableBorderColor";
            }

            switch (type)
            {
                case TemplateFieldType.Checkmark:
                    return "CheckmarkInGroupBorderColor";
                case TemplateFieldType.Picture:
                    return "PictureBorderColor";
                case TemplateFieldType.CheckmarkGroup:
                    return "CheckmarkGroupBorderColor";
                case TemplateFieldType.Section:
                case TemplateFieldType.Table:
                case TemplateFieldType.Group:
                case TemplateFieldType.InstanceGroup:
                    return "GroupBorderColor";
                default:
                    return "FieldBorderColor";
            }
        }

        /// <summary>
        /// Steps back from the border's position in its parent's children to the nearest earlier
        /// matched sibling. If none is matched, the parent itself is returned, matched or not.
        /// Returns null for a null border or one without a parent.
        /// </summary>
        public static IRegionBorder FindPreviousMatchedSibling(IRegionBorder border)
        {
            if (border == null || border.ParentBorder == null)
            {
                return null;
            }
            // If the border is absent from the list, IndexOf gives -1, the loop starts at -2 and
            // never runs, so the parent is returned.
            for (var i = border.ParentBorder.ChildBorders.IndexOf(border) - 1; i >= 0; i--)
            {
                var sibling = border.ParentBorder.ChildBorders[i];
                if (sibling.IsMatched)
                {
                    return sibling;
                }
            }
            return border.ParentBorder;
        }

        /// <summary>
        /// Replaces all points of the polygon; points is enumerated once.
        /// </summary>
        public static void SetPolygonPoints(Polygon polygon, IEnumerable<Point> points, bool isPolygonStrokeThicknessEven)
        {
            Assertions.ArgumentNotNull(polygon != null);
            Assertions.ArgumentNotNull(points != null);
            polygon.Points.Clear();
            if (isPolygonStrokeThicknessEven)
            {
                foreach (var pointEntry in points)
                {
                    polygon.Points.Add(pointEntry);
                }
            }
            else
            {
                // With the flag false, every point moves half a unit right and down, so (10, 20)
                // becomes (10.5, 20.5); setCoordinates always takes this branch.
                foreach (var pointEntry in points)
                {
                    polygon.Points.Add(new Point(pointEntry.X + 0.5, pointEntry.Y + 0.5));
                }
            }
        }

        /// <summary>
        /// Order matters here: InitializeComponent must run before OuterPolygon is used, and
        /// FieldRegionView must be set before Deactivate, which reads the view's current page
        /// border and zoom.
        /// </summary>
        public RegionBorder(DocumentField field, FieldRegion region, int index, IRegionBorder parentBorder, RegionView regionView)
        {
            InitializeComponent();
            if (!App.CanModifyDocumentLayout)
            {
                this.OuterPolygon.Cursor = Cursors.Arrow;
            }
            this.InnerPolygon.Style = (Style)Resources["InnerPolygonStyle"];
            InnerPolygon.Tag = this;
            _index = index;
            Assertions.ArgumentNotNull(field != null);
            _field = field;
            Assertions.ArgumentNotNull(region != null);
            _region = region;
            Assertions.ArgumentNotNull(parentBorder != null);
            _parentBorder = parentBorder;
            Assertions.ArgumentNotNull(regionView != null);
            this.FieldRegionView = regionView;
            // The border joins its parent's child list at once, before it is placed on any canvas.
            _parentBorder.ChildBorders.Add(this);
            // Data-field borders keep their default stroke and use the inner polygon as the
            // hand-cursor handle; other kinds get a stroke color chosen by field kind.
            if (!isDataFieldBorder())
            {
                this.OuterPolygon.Stroke = App.GetXamlBrush(GetRegionBorderBrush(_field));
            }
            else
            {
                this.OuterPolygon.Cursor = Cursors.Arrow;
                this.InnerPolygon.Cursor = Cursors.Hand;
            }
            // Sets thin stroke and fill, and applies NormalZIndex, which is still zero at this
            // point.
            this.Deactivate();
            this.Loaded += borderLoaded;
            this.Unloaded += borderUnloaded;
            // Fake-table cells follow the field's RegionChanged event, and SetNewRegion leaves
            // their canvas handling to cellRegionChanged; Clear removes this subscription.
            if (Field.IsCell && Field.Parent.Parent.IsFakeTable)
            {
                Field.RegionChanged += cellRegionChanged;
            }
        }

        /// <summary>
        /// Undoes only the constructor's RegionChanged subscription; mouse and re-recognition
        /// handlers are removed on Unloaded instead.
        /// </summary>
        public void Clear()
        {
            if (Field.IsCell && Field.Parent.Parent.IsFakeTable)
            {
                Field.RegionChanged -= cellRegionChanged;
            }
        }

        /// <summary>
        /// String, Currency, DateTime, Numeric and Text fields count as data fields; they use the
        /// inner polygon for input and show state by fill instead of stroke thickness.
        /// </summary>
        private bool isDataFieldBorder()
        {
            return _field.TemplateField.Type == TemplateFieldType.String ||
                   _field.TemplateField.Type == TemplateFieldType.Currency ||
                   _field.TemplateField.Type == TemplateFieldType.DateTime ||
                   _field.TemplateField.Type == TemplateFieldType.Numeric ||
                   _field.TemplateField.Type == TemplateFieldType.Text;
        }

        #region IRegionBorder Members

        public string RegionId
        {
            get
            {
                return _region.Id;
            }
        }

        public int RegionIndex
        {
            get
            {
                return _index;
            }
        }

        public int PageId
        {
            get
            {
                return _region.PageId;
            }
        }

        public bool IsMatched
        {
            get
            {
                return _region.IsMatched;
            }
        }

        /// <summary>
        /// Unmatched regions give Rect.Empty. A single rectangle is returned as is; several are
        /// combined one by one, starting from Rect.Empty.
        /// </summary>
        public Rect CommonRectangle
        {
            get
            {
                if (!IsMatched)
                {
                    return Rect.Empty;
                }
                return _region.Rectangles.Count == 1
                           ? _region.Rectangles[0]
                           : _region.Rectangles.Aggregate(Rect.Empty, (result, rectangle) => result.Combine(rectangle));
            }
        }

        public ICollection<Rect> Rectangles
        {
            get
            {
                return _region.Rectangles;
            }
        }

        public DocumentField Field
        {
            get
            {
                return _field;
            }
        }

        /// <summary>
        /// A checkmark inside a checkmark group is shown in the field view through its group, so
        /// the group is returned in that case.
        /// </summary>
        public DocumentField FieldInFieldView
        {
            get
            {
                var checkmarkGroup = _field.Parent as DocumentCheckmarkGroup;
                return checkmarkGroup == null ? _field : checkmarkGroup;
            }
        }

        public bool CanBeDeleted
        {
            get
            {
                return true;
            }
        }

        public IRegionBorder ParentBorder
        {
            get
            {
                return _parentBorder;
            }
        }

        public IList<IRegionBorder> ChildBorders
        {
            get
            {
                return _childBorders;
            }
        }

        /// <summary>
        /// Recomputes both polygons and the fill before adding them. The z-index is written only
        /// when it differs from NormalZIndex, which then stores the new value.
        /// </summary>
        public virtual void AddToCanvas(Canvas canvas, int zIndex)
        {
            Assertions.ArgumentNotNull(canvas != null);
            setCoordinates(this.OuterPolygon);
            setCoordinates(this.InnerPolygon);
            setRegionBackground();
            if (NormalZIndex != zIndex)
            {
                this.SetValue(Canvas.ZIndexProperty, zIndex);
                Canvas.SetZIndex(this.InnerPolygon, zIndex);
                NormalZIndex = zIndex;
            }
            canvas.Children.Add(this);
            canvas.Children.Add(this.InnerPolygon);
        }

        /// <summary>
        /// Removes both polygons from the view's PageCanvas, whatever canvas is passed.
        /// </summary>
        public virtual void RemoveFromCanvas(Canvas canvas)
        {
            this.FieldRegionView.PageCanvas.Children.Remove(this);
            this.FieldRegionView.PageCanvas.Children.Remove(this.InnerPolygon);
        }

        /// <summary>
        /// Returns false with Rect.Empty when this border is not hosted on the given canvas or a
        /// drag is in progress. Returns true with Rect.Empty when unmatched. Otherwise returns true
        /// with the common rectangle scaled by the current zoom.
        /// </summary>
        public virtual bool IsScrollingAllowed(Canvas pageCanvas, out Rect coordinates)
        {
            Assertions.ArgumentNotNull(pageCanvas != null);

            var hostingCanvas = Parent as Canvas;
            if (hostingCanvas != pageCanvas)
            {
                coordinates = Rect.Empty;
                return false;
            }

            if (this.FieldRegionView.RegionBorderPresenter.IsDragging)
            {
                coordinates = Rect.Empty;
                return false;
            }

            if (!IsMatched)
            {
                coordinates = Rect.Empty;
                return true;
            }

            coordinates = this.CommonRectangle.Zoom(this.FieldRegionView.CurrentZoom);

            return true;
        }

        public virtual void Deactivate()
        {
            setOuterBorderStyle(false);
            this.SetValue(Canvas.ZIndexProperty, NormalZIndex);
            Canvas.SetZIndex(InnerPolygon, NormalZIndex);
        }

        /// <summary>
        /// The outer part goes to 3001 so the active border sits above ordinary ones. A data
        /// field's inner polygon goes there too; any other inner polygon rises only to NormalZIndex
        /// + 1, so 6 when NormalZIndex is 5.
        /// </summary>
        public virtual void Activate()
        {
            setOuterBorderStyle(true);
            this.SetValue(Canvas.ZIndexProperty, 3001);
            Canvas.SetZIndex(InnerPolygon, isDataFieldBorder() ? 3001 : NormalZIndex + 1);
        }

        /// <summary>
        /// Walks up from the parent, not from this border, and returns the first matched ancestor
        /// whose field is null or not a fake table. Returns Rect.Empty when none qualifies.
        /// </summary>
        public Rect FindAncestorRectangle()
        {
            for (IRegionBorder parentRegion = ParentBorder; parentRegion != null; parentRegion = parentRegion.ParentBorder)
            {
                if (parentRegion.IsMatched)
                {
                    if (parentRegion.Field == null || !parentRegion.Field.IsFakeTable)
                    {
                        return parentRegion.CommonRectangle;
                    }
                }
            }
            return Rect.Empty;
        }

        /// <summary>
        /// Unions the rectangles of matched descendants; unmatched children are searched further
        /// down, but a matched child's own descendants are not visited.
        /// </summary>
        public virtual Rect FindDescendantsRectangle()
        {
            return addDescendantsToCommonRectangle(this, Rect.Empty);
        }

        /// <summary>
        /// Runs after the region becomes matched and needs at least one rectangle, since First() is
        /// used. A page-border parent on another page is swapped for the view's page border of the
        /// region's page. A field parent that is unmatched, on another page, or does not contain
        /// the first rectangle after Inflate(1) is swapped for the first border of the same parent
        /// field that is matched on this page and contains it. If no such border exists, the parent
        /// stays. Each move updates both child lists.
        /// </summary>
        private void correctParentBorder()
        {
            var rect = _region.Rectangles.First().Inflate(1);
            if (_parentBorder.PageId != _region.PageId && _parentBorder is PageBorder)
            {
                _parentBorder.ChildBorders.Remove(this);
                _parentBorder = FieldRegionView.PageBorders[_region.PageId];
                _parentBorder.ChildBorders.Add(this);
                return;
            }
            if (!(_parentBorder is PageBorder) &&
                (!_parentBorder.IsMatched || _parentBorder.PageId != _region.PageId || !FieldRegionHelper.IsRectangleInsideRegion(rect, _parentBorder)))
            {
                foreach (var otherBorder in FieldRegionView.FieldBorderMapping[_parentBorder.Field])
                {
                    if (otherBorder.IsMatched && otherBorder.PageId == _region.PageId && FieldRegionHelper.IsRectangleInsideRegion(rect, otherBorder))
                    {
                        _parentBorder.ChildBorders.Remove(this);
                        _parentBorder = otherBorder;
                        _parentBorder.ChildBorders.Add(this);
                        return;
                    }
                }
            }
            return;
        }

        /// <summary>
        /// The old matched state is read before _region is replaced, so the unmatched-to-matched
        /// change can be detected. Only that change runs correctParentBorder, and it runs before
        /// the field is updated.
        /// </summary>
        public virtual void SetNewRegion(FieldRegion newRegion)
        {
            Assertions.ArgumentNotNull(newRegion != null);
            var isMatched = IsMatched;
            _region = newRegion;
            if (!isMatched && newRegion.IsMatched)
            {
                correctParentBorder();
            }
            _field.SetRegion(_region, _index);
            // Fake-table cells stop here; their canvas presence is handled in cellRegionChanged.
            if (Field.IsCell && Field.Parent.Parent.IsFakeTable)
            {
                return;
            }
            if (_region.IsMatched)
            {
                // A newly matched border is put on the canvas and given a z-index if it has none.
                // A border that stays matched only gets new points.
                if (!isMatched)
                {
                    this.FieldRegionView.PageCanvas.Children.Add(this);
                    this.FieldRegionView.PageCanvas.Children.Add(this.InnerPolygon);
                    if (NormalZIndex == 0)
                    {
                        NormalZIndex = findNormalZIndex();
                        SetValue(Canvas.ZIndexProperty, NormalZIndex);
                        Canvas.SetZIndex(InnerPolygon, NormalZIndex);
                    }
                }
                setCoordinates(OuterPolygon);
                setCoordinates(InnerPolygon);
            }
            else if (isMatched)
            {
                this.FieldRegionView.PageCanvas.Children.Remove(this);
                this.FieldRegionView.PageCanvas.Children.Remove(this.InnerPolygon);
            }
        }

        /// <summary>
        /// Builds the new region with FieldRegion.MatchRegion (pageID -1 by default), applies it
        /// and records a ChangeRegionOperation holding the old and new regions for undo.
        /// </summary>
        public virtual void MatchRegion(IEnumerable<Rect> newRectangles, ICollection<IUndoableOperation> operations, int pageID = -1)
        {
            var oldRegion = _region;
            var newRegion = _region.MatchRegion(newRectangles, pageID);
            var wasMatched = IsMatched;
            SetNewRegion(newRegion);
            operations.Add(new ChangeRegionOperation(this, oldRegion, newRegion, this.FieldRegionView));

            var documentDataField = _field as DocumentDataField;
            // Data fields other than checkmark groups are marked for re-recognition when the
            // current page's cached text has no words.
            if (documentDataField != null && !(_field is DocumentCheckmarkGroup) && FieldRegionView.CurrentPageBorder.CachedText.WordCount == 0)
            {
                documentDataField.SetRerecognizeRegions(operations, true);
            }
            setRegionBackground();
            // When this border has just become matched and every border of the field is now
            // matched, an empty border is added and recorded. This needs a negative
            // MaxRegionsCount, a fake table, or fewer borders than the maximum. With maximum 3 and
            // two matched borders a third is added; with three none is.
            if (!wasMatched && IsMatched && FieldRegionView.FieldBorderMapping.ContainsKey(Field) &&
                !FieldRegionView.FieldBorderMapping[Field].Any(region => !region.IsMatched) &&
                (Field.TemplateField.MaxRegionsCount < 0 || Field.IsFakeTable || FieldRegionView.FieldBorderMapping[Field].Count() < Field.TemplateField.MaxRegionsCount))
            {
                    operations.Add(new AddRegionOperation(FieldRegionView.RegionBorderPresenter.AddFieldBorder(Field), this.FieldRegionView));
            }
        }

        /// <summary>
        /// Replaces the region with its unmatched form and records the change for undo;
        /// SetNewRegion removes the polygons from the canvas.
        /// </summary>
        public virtual void UnmatchRegion(ICollection<IUndoableOperation> operations)
        {
            var oldRegion = _region;
            var newRegion = _region.UnmatchRegion();
            SetNewRegion(newRegion);
            operations.Add(new ChangeRegionOperation(this, oldRegion, newRegion, this.FieldRegionView));
        }

        /// <summary>
        /// Starts at the parent, so it never returns this border; returns null when no ancestor is
        /// a PageBorder.
        /// </summary>
        public PageBorder FindParentPageBorder()
        {
            for (var parentRegion = _parentBorder; parentRegion != null; parentRegion = parentRegion.ParentBorder)
            {
                var pageRegion = parentRegion as PageBorder;
                if (pageRegion != null)
                {
                    return pageRegion;
                }
            }
            return null;
        }

        public IEnumerable<Point> GetBorderPoints()
        {
            return FieldRegionHelper.GetRegionBorderPoints(_region);
        }

        #endregion

        protected FieldRegion Region
        {
            get
            {
                return _region;
            }
        }

        /// <summary>
        /// The flag is stored first because setRegionBackground and setCoordinates read it.
        /// Non-data borders show activity by stroke thickness, 3 or 1; data borders show it by
        /// fill. Points are recomputed only once the view has a current page border.
        /// </summary>
        private void setOuterBorderStyle(bool isActive)
        {
            _isActive = isActive;
            if (!isDataFieldBorder())
            {
                this.OuterPolygon.StrokeThickness = isActive ? ActiveBorderThickness : InactiveBorderThickness;
            }
            else
            {
                setRegionBackground();
            }

            if (this.FieldRegionView.CurrentPageBorder != null)
            {
                setCoordinates(this.OuterPolygon);
                setCoordinates(InnerPolygon);
            }
        }

        /// <summary>
        /// Thickness is 1 when inactive and 2 when active, plus one for groups other than tables.
        /// An active group gets 3 and an inactive table 1. ZoomRectPoints uses it with the zoom
        /// before the half-unit shift.
        /// </summary>
        private void setCoordinates(Polygon polygon)
        {
            var currentZoom = FieldRegionView.CurrentZoom;
            var thickness = _isActive ? 2 : 1;

            if (_field is DocumentGroup && !(_field is DocumentTable))
            {
                ++thickness;
            }

            var points = FieldRegionHelper.ZoomRectPoints(_region, currentZoom, thickness);
            SetPolygonPoints(polygon, points, false);
        }

        private Rect addDescendantsToCommonRectangle(IRegionBorder parentRegion, Rect commonRectangle)
        {
            foreach (var childRegion in parentRegion.ChildBorders)
            {
                if (childRegion.IsMatched)
                {
                    commonRectangle = commonRectangle.Combine(childRegion.CommonRectangle);
                }
                else
                {
                    commonRectangle = addDescendantsToCommonRectangle(childRegion, commonRectangle);
                }
            }
            return commonRectangle;
        }

        /// <summary>
        /// For non-data borders the outer polygon handles press, move and release for dragging, and
        /// an inner release activates. For data borders the inner polygon handles all three.
        /// borderUnloaded removes exactly this set.
        /// </summary>
        private void borderLoaded(object sender, RoutedEventArgs e)
        {
            if (!isDataFieldBorder())
            {
                this.InnerPolygon.MouseLeftButtonUp += innerBorderReleased;
                this.OuterPolygon.MouseLeftButtonDown += outerBorderClicked;
                this.OuterPolygon.MouseMove += mouseMoved;
                this.OuterPolygon.MouseLeftButtonUp += outerBorderReleased;
            }
            else
            {
                this.InnerPolygon.MouseLeftButtonDown += outerBorderClicked;
                this.InnerPolygon.MouseMove += mouseMoved;
                this.InnerPolygon.MouseLeftButtonUp += outerBorderReleased;
            }

            var documentDataField = _field as DocumentDataField;
            if (documentDataField != null)
            {
                documentDataField.RerecognizeRegionsChanged += rerecognizeRegionsChanged;
            }
        }

        private void borderUnloaded(object sender, RoutedEventArgs e)
        {
            if (!isDataFieldBorder())
            {
                this.InnerPolygon.MouseLeftButtonUp -= innerBorderReleased;
                this.OuterPolygon.MouseLeftButtonDown -= outerBorderClicked;
                this.OuterPolygon.MouseMove -= mouseMoved;
                this.OuterPolygon.MouseLeftButtonUp -= outerBorderReleased;
            }
            else
            {
                this.InnerPolygon.MouseLeftButtonDown -= outerBorderClicked;
                this.InnerPolygon.MouseMove -= mouseMoved;
                this.InnerPolygon.MouseLeftButtonUp -= outerBorderReleased;
            }

            var documentDataField = _field as DocumentDataField;
            if (documentDataField != null)
            {
                documentDataField.RerecognizeRegionsChanged -= rerecognizeRegionsChanged;
            }
        }

        /// <summary>
        /// Reloads the region from the field by index. It works like SetNewRegion but decides from
        /// canvas membership rather than the previous matched state, so repeated events do not add
        /// the polygons twice.
        /// </summary>
        private void cellRegionChanged(object sender, System.EventArgs e)
        {
            _region = Field.Regions[_index];
            if (_region.IsMatched)
            {
                correctParentBorder();
                if (!this.FieldRegionView.PageCanvas.Children.Contains(this))
                {
                    this.FieldRegionView.PageCanvas.Children.Add(this);
                    this.FieldRegionView.PageCanvas.Children.Add(this.InnerPolygon);
                    if (NormalZIndex == 0)
                    {
                        NormalZIndex = findNormalZIndex();
                        SetValue(Canvas.ZIndexProperty, NormalZIndex);
                        Canvas.SetZIndex(InnerPolygon, NormalZIndex);
                    }
                }
                setCoordinates(OuterPolygon);
                setCoordinates(InnerPolygon);
            }
            else if (this.FieldRegionView.PageCanvas.Children.Contains(this))
            {
                this.FieldRegionView.PageCanvas.Children.Remove(this);
                this.FieldRegionView.PageCanvas.Children.Remove(InnerPolygon);
            }
        }

        /// <summary>
        /// Activates this border unless a new region is being drawn with a selection of valid size,
        /// so finishing a drawing over this border does not select it. The selection is divided by
        /// the zoom first: at zoom 2, an 8 by 20 on-screen selection becomes 4 by 10, fails, and
        /// the border activates.
        /// </summary>
        private void innerBorderReleased(object sender, MouseButtonEventArgs e)
        {
            var selectionCoordinates = Rect.Empty;
            if (FieldRegionView.RegionCreator.IsCreating)
            {
                selectionCoordinates = this.FieldRegionView.GetSelectionCoordinates().Zoom(1 / this.FieldRegionView.CurrentZoom);
            }
            if (!IsRectangleValid(selectionCoordinates))
            {
                FieldRegionView.ActiveRegion = this;
            }
        }

        /// <summary>
        /// For data borders a drag starts only when the border is already active and the modifiers
        /// are not just Alt or just Shift; otherwise the release activates it.
        /// </summary>
        private void outerBorderClicked(object sender, MouseButtonEventArgs e)
        {
            if (isDataFieldBorder() && (this.FieldRegionView.ActiveRegion != this || 
                                        Keyboard.Modifiers == ModifierKeys.Alt || Keyboard.Modifiers == ModifierKeys.Shift))
            {
                return;
            }
            var borderPolygon = !isDataFieldBorder() ? OuterPolygon : InnerPolygon;
            // Dragging starts only when the press is on the handle polygon itself. Capturing the
            // mouse keeps move and release events coming to it during the drag.
            if (e.OriginalSource == borderPolygon)
            {
                e.Handled = true;
                borderPolygon.CaptureMouse();
                FieldRegionView.RegionBorderPresenter.StartDragging(this, e);
            }
        }

        private void mouseMoved(object sender, MouseEventArgs e)
        {
            if (FieldRegionView.RegionBorderPresenter.IsDragging)
            {
                this.FieldRegionView.RegionBorderPresenter.ChangeSelectionRectangle(e);
            }
        }

        /// <summary>
        /// Ends a drag and releases the capture taken in outerBorderClicked; without a drag, a data
        /// border's release activates it, as the inner polygon does for other kinds.
        /// </summary>
        private void outerBorderReleased(object sender, MouseButtonEventArgs e)
        {
            if (FieldRegionView.RegionBorderPresenter.IsDragging)
            {
                e.Handled = true;
                var borderPolygon = !isDataFieldBorder() ? OuterPolygon : InnerPolygon;
                borderPolygon.ReleaseMouseCapture();
                this.FieldRegionView.RegionBorderPresenter.FinishDragging(e);
            }
            else if (isDataFieldBorder())
            {
                this.innerBorderReleased(sender, e);
            }
        }

        private void rerecognizeRegionsChanged(object sender, System.EventArgs e)
        {
            setRegionBackground();
        }

        /// <summary>
        /// Non-data borders get the re-recognized brush when their data field is flagged, and are
        /// transparent otherwise. Data borders show that brush only while inactive; otherwise they
        /// use the active or normal field background.
        /// </summary>
        private void setRegionBackground()
        {
            var documentDataField = _field as DocumentDataField;
            if (!isDataFieldBorder())
            {
                if (documentDataField != null && documentDataField.RerecognizeRegions)
                {
                    InnerPolygon.Fill = (Brush)Resources["RerecognizedBrush"];
                }
                else
                {
                    InnerPolygon.Fill = ColorTools.TransparentBrush;
                }
            }
            else if (!_isActive && documentDataField != null && documentDataField.RerecognizeRegions)
            {
                InnerPolygon.Fill = (Brush)Resources["RerecognizedBrush"];
            }
            else
            {
                InnerPolygon.Fill = App.GetXamlBrush(_isActive ? "ActiveFieldBorderBackground" : "FieldBorderBackground");
            }
        }

        /// <summary>
        /// A border under another RegionBorder gets its parent's value plus 2, which stays above
        /// the NormalZIndex + 1 that Activate gives the parent's inner polygon. Any other parent
        /// gives 1, so a group under a page gets 1 and its child field gets 3.
        /// </summary>
        private int findNormalZIndex()
        {
            var parentRegion = ParentBorder as RegionBorder;
            if (parentRegion == null)
            {
                return 1;
            }
            return parentRegion.NormalZIndex + 2;
        }

        /// <summary>
        /// Initializes the component.
        /// </summary>
        [DebuggerNonUserCode]
        public void InitializeComponent()
        {
            if (_contentLoaded)
            {
                return;
            }
            _contentLoaded = true;
            Application.LoadComponent(this, new System.Uri("/SilverlightVerification;component/PageImageView/RegionBorder.xaml", System.UriKind.Relative));
            this.OuterPolygon = (System.Windows.Shapes.Polygon)this.FindName("OuterPolygon");
        }
    }
}
