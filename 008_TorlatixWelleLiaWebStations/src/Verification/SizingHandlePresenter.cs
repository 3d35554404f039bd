/*
 * Lets the user reshape the active region of a RegionView, an axis-aligned outline built from
 * rectangles, by dragging handles placed on the page canvas, and adds a button that deletes that
 * region. MoveHandlesToActiveBorder puts a corner handle on each vertex, a middle handle on each
 * long enough side and the delete button. A drag runs StartDragging, then ChangeSelectionRectangle
 * for each mouse move, then FinishDragging. StartDragging copies the outline into page coordinates
 * and builds the limits the later calls clamp the mouse against: a min/max range for a side, or a
 * grid of allowed and forbidden cells for a corner. FinishDragging turns the edited outline back
 * into rectangles, checks them against parent and child regions and records the change as one
 * undoable operation.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Shows, drags and applies the sizing handles of the region view's active region; one instance
    /// keeps the state of at most one drag at a time in its fields.
    /// </summary>
    public class SizingHandlePresenter {
        /// <summary>
        /// Minimum side length, compared in MoveHandlesToActiveBorder after division by the zoom,
        /// for a side to get a middle handle as well as its corner handles.
        /// </summary>
        public const int ShortSideSize = 30;

        #region Общая логика

        /// <summary>
        /// View whose canvas, zoom, page size and active region every method here reads; set once
        /// in the constructor.
        /// </summary>
        private RegionView _regionView;

        /// <summary>
        /// Created once and reused: MoveHandlesToActiveBorder adds it to the canvas only under its
        /// conditions, and HideHandles removes it when present.
        /// </summary>
        private ToolbarButton deleteButton;

        /// <summary>
        /// True from StartDragging until FinishDragging begins.
        /// </summary>
        private bool _isDragging;

        /// <summary>
        /// Vertex at the dragged handle's index when the drag started, in page coordinates;
        /// FinishDragging measures the move against it.
        /// </summary>
        private Point _initialDraggingPoint;

        /// <summary>
        /// Whether the side ending at the dragged vertex is vertical; this decides which neighbour
        /// shares the vertex's X and which shares its Y, in moveCorner and in the helpers that find
        /// the fixed lines around a corner.
        /// </summary>
        private bool _isPreviousSideVertical;

        /// <summary>
        /// Working copy of the outline's vertices in page (unzoomed) coordinates, edited in place
        /// during a drag; null outside a drag once FinishDragging has cleared it.
        /// </summary>
        private Point[] _draggedPoints;
        /// <summary>
        /// Bounds for a side drag, applied to X for a vertical side and to Y for a horizontal one.
        /// </summary>
        private double _minCoordinate;
        private double _maxCoordinate;

        /// <summary>
        /// Corner drag grid indexed [x cell][y cell]; true marks a forbidden cell, false an allowed
        /// one. Cells lie between neighbouring values of _restrictedX and _restrictedY.
        /// </summary>
        private bool[][] _restrictedAreas;
        /// <summary>
        /// Sorted, distinct grid boundaries; n values give n - 1 cells on that axis.
        /// </summary>
        private double[] _restrictedX;
        private double[] _restrictedY;

        /// <summary>
        /// Cell where the mouse was last allowed; restrictMousePoint snaps into it when the mouse
        /// enters a forbidden cell or leaves the grid.
        /// </summary>
        private int _lastAreaXIndex;
        private int _lastAreaYIndex;

        /// <summary>
        /// Handles now on the canvas, kept so HideHandles can remove exactly these.
        /// </summary>
        private List<SizingHandle> _sizingHandles = new List<SizingHandle>();

        /// <summary>
        /// Builds the delete button with a transparent background, no border and an image loaded
        /// from a relative resource path, and wires its click handler; nothing is put on the canvas
        /// yet.
        /// </summary>
        public SizingHandlePresenter(RegionView regionView) {
            Assertions.ArgumentNotNull(regionView != null);
            _regionView = regionView;
            deleteButton = new ToolbarButton() {
                Background = ColorTools.TransparentBrush,
                BorderThickness = new Thickness(0),
                Content = new Image () { Source = new BitmapImage(new Uri("../Images/Delete2.png", UriKind.Relative)) }
            };
            deleteButton.Click += new RoutedEventHandler(deleteButton_Click);
        }

        /// <summary>
        /// Deletes only when a region is active and reports CanBeDeleted; the deletion itself is
        /// left to the view's RegionBorderPresenter.
        /// </summary>
        void deleteButton_Click(object sender, RoutedEventArgs e) {
            if (_regionView.ActiveRegion != null && _regionView.ActiveRegion.CanBeDeleted) {
                _regionView.RegionBorderPresenter.DeleteActiveRegion();
            }
        }

        /// <summary>
        /// Read by callers to tell whether a drag is in progress.
        /// </summary>
        public bool IsDragging {
            get { return _isDragging; }
        }

        /// <summary>
        /// Removes every created handle and the delete button from the canvas. The Contains check
        /// is needed because the button is added only in some cases.
        /// </summary>
        public void HideHandles() {
            foreach (var handle in _sizingHandles) {
                _regionView.PageCanvas.Children.Remove(handle);
            } 
            _sizingHandles.Clear();
            if (_regionView.PageCanvas.Children.Contains(deleteButton)) {
                _regionView.PageCanvas.Children.Remove(deleteButton);
            }
        }
        
        /// <summary>
        /// Rebuilds all handles for the active region: earlier handles are always removed first, so
        /// calling it after any change leaves one fresh set. It places nothing when the view is not
        /// focused, there is no active region, the region is not matched or it has no border
        /// points.
        /// </summary>
        public void MoveHandlesToActiveBorder() {
            HideHandles();
            if (!_regionView.IsFocused || _regionView.ActiveRegion == null || 
                !_regionView.ActiveRegion.IsMatched || _regionView.ActiveRegion.GetBorderPoints().Count() == 0) {
                return;
            }
            
            double currentZoom = _regionView.CurrentZoom;
            // Points here are zoomed, so handles are placed in canvas pixels, unlike
            // _draggedPoints later.
            var points = _regionView.ActiveRegion.Rectangles.ZoomRectPoints(currentZoom, 2).ToArray();

            // Each vertex gets one corner handle with its own index, and the side that starts at
            // that vertex may get a middle handle with the same index, so a side handle's Index
            // names the side running from that vertex to the next.
            for (int index = 0; index < points.Length; index++) {
                Point previousPoint = points[getPreviousIndex(points, index)];
                Point point = points[index];
                Point nextPoint = points[getNextIndex(points, index)];
                createHandle(getHandleType(previousPoint, point, nextPoint), index, point);
                // Uses the side's Manhattan length. Example: with zoom 2 the threshold is 30 / 2 =
                // 15, so a side from (0,0) to (0,12) gets no middle handle and one to (0,20) does.
                if (Math.Abs(nextPoint.X - point.X) + Math.Abs(nextPoint.Y - point.Y) >= ShortSideSize / currentZoom) {
                    Point centerPoint = new Point(Math.Round((point.X + nextPoint.X) / 2), Math.Round((point.Y + nextPoint.Y) / 2));
                    // Middle handles are always created as RightSide or TopSide; the side's
                    // direction, not its place in the outline, picks which one.
                    createHandle(isSideVertical(point, nextPoint) ? SizingHandleType.RightSide : SizingHandleType.TopSide, index, centerPoint);
                }
            }

            // The delete button is shown only when the document layout may be changed and the
            // field is not a matched cell; it sits 6 pixels right of the region's zoomed bounding
            // rectangle and 30 above its top.
            if (App.CanModifyDocumentLayout && !_regionView.ActiveRegion.Field.IsMatchedCell) {
                Canvas.SetZIndex(deleteButton, 4000);
                Rect activeTable = _regionView.ActiveRegion.CommonRectangle.Zoom(currentZoom);
                Canvas.SetLeft(deleteButton, activeTable.Right + 6);
                Canvas.SetTop(deleteButton, activeTable.Top - 30);
                _regionView.PageCanvas.Children.Add(deleteButton);
            }
        }

        /// <summary>
        /// Ties, including a zero-length side, count as horizontal.
        /// </summary>
        private static bool isSideVertical(Point beginning, Point end) {
            return Math.Abs(beginning.Y - end.Y) > Math.Abs(beginning.X - end.X);
        }

        /// <summary>
        /// Wraps around: the vertex before index 0 is the last one.
        /// </summary>
        private static int getPreviousIndex(Point[] points, int i) {
            return (i <= 0) ? points.Length - 1 : i - 1;
        }

        /// <summary>
        /// Wraps around: the vertex after the last one is index 0.
        /// </summary>
        private static int getNextIndex(Point[] points, int i) {
            return (i + 1 >= points.Length) ? 0 : i + 1;
        }

        /// <summary>
        /// Classifies a vertex by where it lies against the centre of the box spanned by its two
        /// neighbours; smaller Y is higher on screen. Example: previous (0,10), vertex (0,0), next
        /// (10,0) give a centre of (5,5), and (0,0) is above and left of it, so LeftTopCorner.
        /// </summary>
        private static SizingHandleType getHandleType(Point previousPoint, Point point, Point nextPoint) {
            Rect cornerTriplet = new Rect(previousPoint, nextPoint);
            Point middlePoint = cornerTriplet.GetCenter();
            if (point.Y < middlePoint.Y) {
                return (point.X < middlePoint.X) ? SizingHandleType.LeftTopCorner : SizingHandleType.RightTopCorner;
            } else {
                return (point.X < middlePoint.X) ? SizingHandleType.LeftBottomCorner : SizingHandleType.RightBottomCorner;
            }
        }

        /// <summary>
        /// Centres a new handle on the given canvas point using half its MainBorder width, draws it
        /// above the page content and records it for HideHandles.
        /// </summary>
        private void createHandle(SizingHandleType type, int index, Point point) {
            SizingHandle handle = new SizingHandle(type, index, _regionView);
            handle.SetBorderBrush(_regionView.ActiveRegion.Field);
            Canvas.SetZIndex(handle, 4000);
            double halfSize = handle.MainBorder.Width / 2;
            Canvas.SetLeft(handle, Math.Round(point.X - halfSize));
            Canvas.SetTop(handle, Math.Round(point.Y - halfSize));
            _regionView.PageCanvas.Children.Add(handle);
            _sizingHandles.Add(handle);
        }

        /// <summary>
        /// Must run before ChangeSelectionRectangle and FinishDragging, which read the copied
        /// vertices and the limits built here. Side handles get a one-axis range; corner handles
        /// get the cell grid.
        /// </summary>
        public void StartDragging(SizingHandle handle) {
            _isDragging = true;
            // Takes the border points unzoomed; mouse positions are divided by the zoom later to
            // match them.
            _draggedPoints = _regionView.ActiveRegion.GetBorderPoints().ToArray();
            _initialDraggingPoint = _draggedPoints[handle.Index];

            int previousIndex = getPreviousIndex(_draggedPoints, handle.Index);
            // The previous side is the one from the previous vertex to this one; for a side handle
            // on a horizontal side this is the vertical side before it.
            _isPreviousSideVertical = isSideVertical(_draggedPoints[handle.Index], _draggedPoints[previousIndex]);

            switch (handle.Type) {
                case SizingHandleType.RightSide:
                case SizingHandleType.LeftSide:
                    createMinMaxCoordinates(_initialDraggingPoint.X, createRestrictedX(handle.Index));
                    break;
                case SizingHandleType.TopSide:
                case SizingHandleType.BottomSide:
                    createMinMaxCoordinates(_initialDraggingPoint.Y, createRestrictedY(handle.Index));
                    break;
                case SizingHandleType.LeftTopCorner:
                case SizingHandleType.RightTopCorner:
                case SizingHandleType.RightBottomCorner:
                case SizingHandleType.LeftBottomCorner:
                    createRestrictedAreas(handle);
                    break;
                default:
                    // Reached only for a handle type outside the side and corner cases above.
                    Assertions.OperationValid(false);
                    break;
            }
            // The drag is drawn as a zoomed selection polygon while the real region stays
            // unchanged until FinishDragging.
            _regionView.ShowSelectionPolygon(_draggedPoints.ZoomPoints(_regionView.CurrentZoom));
        }

        /// <summary>
        /// Finds the first sorted stop above the handle coordinate and keeps the side 3 units
        /// inside the gap between that stop and the one before it. Example: stops [10, 50, 200] and
        /// coordinate 120 give a range of 53 to 197. When no stop after the first is greater, the
        /// fields keep their earlier values.
        /// </summary>
        private void createMinMaxCoordinates(double handleCoordinate, double[] coordinates) {
            for (int i = 1; i < coordinates.Length; i++) {
                if (handleCoordinate < coordinates[i]) {
                    _minCoordinate = coordinates[i - 1] + 3;
                    _maxCoordinate = coordinates[i] - 3;
                    break;
                }   
            }
        }

        /// <summary>
        /// Collects X stops a vertical side (handle vertex to next vertex) may not cross: the inner
        /// edges of the ancestor rectangle or page, edges of matched descendants or table columns,
        /// and some other vertical sides of the outline. Returns them sorted for
        /// createMinMaxCoordinates.
        /// </summary>
        private double[] createRestrictedX(int handleIndex) {
            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);
            int secondNextIndex = getNextIndex(_draggedPoints, nextIndex);

            double x = _draggedPoints[handleIndex].X;
            double minY = Math.Min(_draggedPoints[handleIndex].Y, _draggedPoints[nextIndex].Y);
            double maxY = Math.Max(_draggedPoints[handleIndex].Y, _draggedPoints[nextIndex].Y);

            List<double> restrictions = new List<double>();
            Rect allowedRect = _regionView.ActiveRegion.FindAncestorRectangle();
            if (allowedRect.IsEmpty) {
                allowedRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
            }
            // Shrinking by 1 keeps the side one unit inside the ancestor or page.
            allowedRect = allowedRect.Inflate(-1);
            restrictions.Add(allowedRect.Left);
            restrictions.Add(allowedRect.Right);

            addRestrictedXForChildren(_regionView.ActiveRegion, x, minY, maxY, restrictions);

            for (int i = 0; i < _draggedPoints.Length; i++) {
                // Skips the moving side itself and the side starting at the next vertex, whose
                // endpoint moves with the drag.
                if (i != handleIndex && i != nextIndex) {
                    int index2 = getNextIndex(_draggedPoints, i); 
                    Point point1 = _draggedPoints[i];
                    Point point2 = _draggedPoints[index2];
                    if (isSideVertical(point1, point2)) {
                        // These are the vertical sides two steps back and two steps ahead, joined
                        // to the moving side through its horizontal neighbours. They stop it only
                        // when they run opposite to it, as the sign of the product of Y directions
                        // shows.
                        if (index2 == previousIndex || i == secondNextIndex) {
                            if ((point2.Y - point1.Y) * (_draggedPoints[nextIndex].Y - _draggedPoints[handleIndex].Y) < 0) {
                                restrictions.Add(point1.X);
                            }
                        } else {
                            // Any other vertical side becomes a stop when its start Y is at least
                            // minY and its end Y at most maxY, or its start Y at least maxY and
                            // its end Y at most minY.
                            if (point1.Y >= minY && point2.Y <= maxY ||
                                point1.Y >= maxY && point2.Y <= minY) {
                                restrictions.Add(point1.X);
                            }
                        }
                    }
                }
            }
            restrictions.Sort();
            return restrictions.ToArray();
        }

        /// <summary>
        /// Adds X stops from matched descendants whose rectangles overlap the Y range y1..y2; for
        /// each it adds the edge facing the moving side, the left edge when x is left of it,
        /// otherwise the right. A table border ends the walk at that level, and unmatched children
        /// are skipped with all their descendants.
        /// </summary>
        private void addRestrictedXForChildren(IRegionBorder parentBorder, double x, double y1, double y2, ICollection<double> restrictions) {
            var tableBorder = parentBorder as TableBorder;
            if (tableBorder != null) {
                Rect region = tableBorder.TableRegion.Rectangles[0];
                if (region.Bottom >= y1 &&
                    tableBorder.TableRegion.Rectangles[0].Top <= y2 &&
                    tableBorder.TableRegion.Columns.Count > 1) {
                        // For a table with more than one column overlapping the range, the stops
                        // are the smallest column right edge minus 20 and the largest column left
                        // edge plus 20. Example: columns 0–100, 100–200 and 200–300 give 80 and
                        // 220.
                        restrictions.Add(tableBorder.TableRegion.Columns.Select(column => column.RightPos - 20).Min());
                        restrictions.Add(tableBorder.TableRegion.Columns.Select(column => column.LeftPos + 20).Max());
                }
                return;
            }
            foreach (var childBorder in parentBorder.ChildBorders) {               
                if (childBorder.IsMatched) {
                    foreach (var rect in childBorder.Rectangles) {
                        if (rect.Bottom >= y1 && rect.Top <= y2) {
                            restrictions.Add(x < rect.Left ? rect.Left : rect.Right); 
                        }
                    }
                    addRestrictedXForChildren(childBorder, x, y1, y2, restrictions);
                }
            }
        }

        /// <summary>
        /// Counterpart of createRestrictedX for a horizontal side, collecting Y stops. It also
        /// treats the Y of the horizontal sides beyond the two neighbouring vertical sides as stops
        /// under the conditions below.
        /// </summary>
        private double[] createRestrictedY(int handleIndex) {
            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);
            int secondNextIndex = getNextIndex(_draggedPoints, nextIndex);

            double y = _draggedPoints[handleIndex].Y;
            double minX = Math.Min(_draggedPoints[handleIndex].X, _draggedPoints[nextIndex].X);
            double maxX = Math.Max(_draggedPoints[handleIndex].X, _draggedPoints[nextIndex].X);

            List<double> restrictions = new List<double>();
            Rect allowedRect = _regionView.ActiveRegion.FindAncestorRectangle();
            if (allowedRect.IsEmpty) {
                allowedRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
            }
            allowedRect = allowedRect.Inflate(-1);
            restrictions.Add(allowedRect.Top);
            restrictions.Add(allowedRect.Bottom);

            addRestrictedYForChildren(_regionView.ActiveRegion, y, minX, maxX, restrictions);

            // Tracks the Y extent of every vertex that does not move with this side, seeded with
            // the vertex after next.
            double minFutureY = _draggedPoints[secondNextIndex].Y;
            double maxFutureY = _draggedPoints[secondNextIndex].Y;

            for (int i = 0; i < _draggedPoints.Length; i++) {
                if (i != handleIndex && i != nextIndex) {
                    minFutureY = Math.Min(minFutureY, _draggedPoints[i].Y);
                    maxFutureY = Math.Max(maxFutureY, _draggedPoints[i].Y);
                    int index2 = getNextIndex(_draggedPoints, i);
                    Point point1 = _draggedPoints[i];
                    Point point2 = _draggedPoints[index2];
                    if (!isSideVertical(point1, point2)) {
                        if (index2 == previousIndex || i == secondNextIndex) {
                            if ((point2.X - point1.X) * (_draggedPoints[nextIndex].X - _draggedPoints[handleIndex].X) < 0) {
                                restrictions.Add(point1.Y);
                            }
                        } else {
                            if (point1.X >= minX && point2.X <= maxX ||
                                point1.X >= maxX && point2.X <= minX) {
                                restrictions.Add(point1.Y);
                            }
                        }
                    }
                }
            }

            double previousY = findPreviousHorizontalSideY(handleIndex);
            double nextY = findNextHorizontalSideY(handleIndex);

            // RoughlyEqual uses double.Epsilon as its tolerance, so these tests are in practice
            // exact equality. When both neighbouring horizontal sides share a Y, that Y is a stop.
            // Otherwise each becomes a stop only when it lies on neither the top nor the bottom
            // extent of the fixed vertices.
            if (RoughlyEqual(previousY, nextY)) {
                restrictions.Add(previousY);
            } else if (!RoughlyEqual(minFutureY, previousY) && !RoughlyEqual(maxFutureY, previousY)) {
                restrictions.Add(previousY);
            }
            if (!RoughlyEqual(minFutureY, nextY) && !RoughlyEqual(maxFutureY, nextY)) {
                restrictions.Add(nextY);
            }
            restrictions.Sort();
            return restrictions.ToArray();
        }

        /// <summary>
        /// True only when the difference is at most double.Epsilon, the smallest positive double.
        /// </summary>
        public static bool RoughlyEqual(double number1, double number2) {
            return Math.Abs(number1 - number2) <= double.Epsilon;
        }

        /// <summary>
        /// Y counterpart of addRestrictedXForChildren, using overlap in X. A table with at least
        /// one horizontal separator adds its smallest separator minus 20 and its largest plus 20.
        /// </summary>
        private void addRestrictedYForChildren(IRegionBorder parentBorder, double y, double x1, double x2, ICollection<double> restrictions) {
            var tableBorder = parentBorder as TableBorder;
            if (tableBorder != null) {
                Rect region = tableBorder.TableRegion.Rectangles[0];
                if (region.Right >= x1 &&
                    tableBorder.TableRegion.Rectangles[0].Left <= x2 &&
                    tableBorder.TableRegion.HorzSeparators.Count > 0) {
                        restrictions.Add(tableBorder.TableRegion.HorzSeparators.Select(s => s - 20).Min());
                        restrictions.Add(tableBorder.TableRegion.HorzSeparators.Select(s => s + 20).Max());
                }
                return;
            }

            foreach (var childBorder in parentBorder.ChildBorders) {
                if (childBorder.IsMatched) {
                    foreach (var rect in childBorder.Rectangles) {
                        if (rect.Right >= x1 && rect.Left <= x2) {
                            restrictions.Add(y < rect.Top ? rect.Top : rect.Bottom);
                        }
                    }
                    addRestrictedYForChildren(childBorder, y, x1, x2, restrictions);
                }
            }
        }

        /// <summary>
        /// A single-rectangle region only needs to avoid its descendants and ancestor; an outline
        /// of several rectangles also needs limits from its own other sides.
        /// </summary>
        private void createRestrictedAreas(SizingHandle handle) {
            if (_regionView.ActiveRegion.Rectangles.Count == 1) {
                createRestrictedAreasForRectangle(handle.Type);
            }
            else {
                createRestrictedAreasForCompositeRegion(handle);
            }
        }

        /// <summary>
        /// Builds a grid whose outer bounds are the ancestor or page shrunk by 1 and whose inner
        /// lines are the descendants' bounding box grown by 1, then allows only the corner cell
        /// that matches the handle, so the dragged corner stays on its own side of all children.
        /// </summary>
        private void createRestrictedAreasForRectangle(SizingHandleType handleType) {
            Rect innerRect = _regionView.ActiveRegion.FindDescendantsRectangle().Inflate(1);
            Rect outerRect = _regionView.ActiveRegion.FindAncestorRectangle();
            if (outerRect.IsEmpty) {
                outerRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
            }
            outerRect = outerRect.Inflate(-1);

            createRestrictionCoordinatesForRectangle(innerRect, outerRect);
            initRestrictedAreas();
            forbidAllExceptInitial(handleType);
        }

        /// <summary>
        /// Example: outer X 0 and 1000 with inner X 200 and 400 give boundaries [0, 200, 400,
        /// 1000], three columns. An empty inner rectangle leaves one cell on each axis, and an
        /// inner size of 1 or less on an axis adds no lines on that axis.
        /// </summary>
        private void createRestrictionCoordinatesForRectangle(Rect innerClipping, Rect outerClipping) {
            var restrictedX = new List<double>();
            restrictedX.Add(outerClipping.Left);
            restrictedX.Add(outerClipping.Right);
            var restrictedY = new List<double>();
            restrictedY.Add(outerClipping.Top);
            restrictedY.Add(outerClipping.Bottom);
            if (!innerClipping.IsEmpty) {
                if (innerClipping.Width > 1) {
                    restrictedX.Add(innerClipping.Left);
                    restrictedX.Add(innerClipping.Right);
                }
                if (innerClipping.Height > 1) {
                    restrictedY.Add(innerClipping.Top);
                    restrictedY.Add(innerClipping.Bottom);
                }
            }
            _restrictedX = restrictedX.Distinct().OrderBy(x => x).ToArray();
            _restrictedY = restrictedY.Distinct().OrderBy(y => y).ToArray();
        }

        /// <summary>
        /// Cells default to false, meaning allowed; the callers then mark the forbidden ones.
        /// </summary>
        private void initRestrictedAreas() {
            _restrictedAreas = new bool[_restrictedX.Length - 1][];
            for (int xi = 0; xi < _restrictedX.Length - 1; xi++) {
                _restrictedAreas[xi] = new bool[_restrictedY.Length - 1];
            }
        }

        /// <summary>
        /// Returns the column holding x, or -1 outside the grid; a value on a boundary belongs to
        /// the lower cell. Example: with [0, 200, 400, 1000], 200 gives 0, 201 gives 1, 1000 gives
        /// 2 and -5 gives -1.
        /// </summary>
        private int findPointXIndex(double x) {
            if (x < _restrictedX[0] || x > _restrictedX[_restrictedX.Length - 1]) {
                return -1;
            }
            for (int xi = 0; xi < _restrictedX.Length - 1; xi++) {
                if (x <= _restrictedX[xi + 1]) {
                    return xi;
                }
            }
            // Reached only if the loop ends without returning, which the range test above rules
            // out for ordinary numbers.
            Assertions.OperationValid(false);
            return -1;
        }

        /// <summary>
        /// Same lookup as findPointXIndex on the Y boundaries.
        /// </summary>
        private int findPointYIndex(double y) {
            if (y < _restrictedY[0] || y > _restrictedY[_restrictedY.Length - 1]) {
                return -1;
            }
            for (int yi = 0; yi < _restrictedY.Length - 1; yi++) {
                if (y <= _restrictedY[yi + 1]) {
                    return yi;
                }
            }
            Assertions.OperationValid(false);
            return -1;
        }

        /// <summary>
        /// Forbids every cell and then re-allows one corner cell of the grid: top-left for
        /// LeftTopCorner, and so on. That cell also becomes the last allowed cell, so a stray first
        /// move snaps into it.
        /// </summary>
        private void forbidAllExceptInitial(SizingHandleType handleType) {
            int lastXIndex = _restrictedX.Length - 2;
            int lastYIndex = _restrictedY.Length - 2;
            int xIndex, yIndex;
            for (xIndex = 0; xIndex <= lastXIndex; xIndex++) {
                for (yIndex = 0; yIndex <= lastYIndex; yIndex++) {
                    _restrictedAreas[xIndex][yIndex] = true;
                }
            }

            switch (handleType) {
                case SizingHandleType.LeftTopCorner:
                    _lastAreaXIndex = 0;
                    _lastAreaYIndex = 0;
                    break;
                case SizingHandleType.RightTopCorner:
                    _lastAreaXIndex = lastXIndex;
                    _lastAreaYIndex = 0;
                    break;
                case SizingHandleType.RightBottomCorner:
                    _lastAreaXIndex = lastXIndex;
                    _lastAreaYIndex = lastYIndex;
                    break;
                case SizingHandleType.LeftBottomCorner:
                    _lastAreaXIndex = 0;
                    _lastAreaYIndex = lastYIndex;
                    break;
                default:
                    Assertions.ArgumentValid(false);
                    break;
            }

            _restrictedAreas[_lastAreaXIndex][_lastAreaYIndex] = false;
        }

        /// <summary>
        /// Grid for an outline of several rectangles. The boundaries come from the shrunk ancestor
        /// or page and from every vertex except the dragged one and its two neighbours, since those
        /// three move with the corner.
        /// </summary>
        private void createRestrictedAreasForCompositeRegion(SizingHandle handle) {
            Rect allowedRect = _regionView.ActiveRegion.FindAncestorRectangle();
            if (allowedRect.IsEmpty) {
                allowedRect = new Rect(new Point(0, 0), _regionView.CurrentPageSize);
            }

            allowedRect = allowedRect.Inflate(-1);
            createRestrictionCoordinates(handle.Index, allowedRect);
            initRestrictedAreas();
            // Starts the last allowed cell at the cell of the vertex being dragged.
            _lastAreaXIndex = findPointXIndex(_initialDraggingPoint.X);
            _lastAreaYIndex = findPointYIndex(_initialDraggingPoint.Y);

            createRestrictions(handle.Index, handle.Type);
        }

        private void createRestrictionCoordinates(int handleIndex, Rect outerClipping) {
            var restrictedX = new List<double>();
            restrictedX.Add(outerClipping.Left);
            restrictedX.Add(outerClipping.Right);
            var restrictedY = new List<double>();
            restrictedY.Add(outerClipping.Top);
            restrictedY.Add(outerClipping.Bottom);

            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);

            for (int i = 0; i < _draggedPoints.Length; i++) {
                if (i != previousIndex && i != handleIndex && i != nextIndex) {
                    restrictedX.Add(_draggedPoints[i].X);
                    restrictedY.Add(_draggedPoints[i].Y);
                }
            }

            _restrictedX = restrictedX.Distinct().OrderBy(x => x).ToArray();
            _restrictedY = restrictedY.Distinct().OrderBy(y => y).ToArray();
        }

        /// <summary>
        /// horizontalLineY and verticalLineX are the fixed far ends of the two sides that meet at
        /// the dragged corner: the end of the vertical side that does not move and the end of the
        /// horizontal side that does not move. The marks below forbid cells relative to these lines
        /// and to the outline's other sides.
        /// </summary>
        private void createRestrictions(int handleIndex, SizingHandleType handleType) {
            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);

            double horizontalLineY, verticalLineX;
            if (_isPreviousSideVertical) {
                horizontalLineY = _draggedPoints[previousIndex].Y;
                verticalLineX = _draggedPoints[nextIndex].X;
            } else {
                horizontalLineY = _draggedPoints[nextIndex].Y;
                verticalLineX = _draggedPoints[previousIndex].X;
            }

            // Order does not matter here, since each step only sets cells to forbidden.
            cannotMakeTwoRectangleAtSameY(handleIndex);
            forbidCornerBlockNearHandle(handleType, horizontalLineY, verticalLineX);

            for (int i = 0; i < _draggedPoints.Length; i++) {
                int index2 = getNextIndex(_draggedPoints, i);
                // Only sides with neither end on the dragged vertex or its neighbours are tested,
                // since sides touching those vertices move or stretch with the drag.
                if (i != previousIndex && i != handleIndex && i != nextIndex &&
                    index2 != previousIndex && index2 != handleIndex && index2 != nextIndex) {
                    Point point1 = _draggedPoints[i];
                    Point point2 = _draggedPoints[index2];
                    cannotCrossSide(point1, point2, horizontalLineY, verticalLineX);
                }
            }
        }

        /// <summary>
        /// Keeps the corner between the nearest fixed horizontal sides before and after it on the
        /// outline. Example: boundaries [0,100,200,300,400,1000], previous Y 200 in row 1 and next
        /// Y 300 in row 2 forbid rows 0–1 and rows 3–4, leaving only 200–300. When the lower row is
        /// 0, or the band below would start at the last row, that band is not forbidden.
        /// </summary>
        private void cannotMakeTwoRectangleAtSameY(int handleIndex) {
            int y1 = findPointYIndex(findPreviousHorizontalSideY(handleIndex));
            int y2 = findPointYIndex(findNextHorizontalSideY(handleIndex));
            int minIndex = Math.Min(y1, y2);
            int maxIndex = Math.Max(y1, y2) + 1;
            if (minIndex > 0) {
                forbidRectangle(0, _restrictedX.Length - 2, 0, minIndex);
            }
            if (maxIndex < _restrictedY.Length - 2) {
                forbidRectangle(0, _restrictedX.Length - 2, maxIndex, _restrictedY.Length - 2);
            }
        }

        /// <summary>
        /// Returns the Y of the nearest horizontal side after the corner whose Y does not move with
        /// it: when the side after the corner is horizontal it moves, so the walk skips one more
        /// vertex.
        /// </summary>
        private double findNextHorizontalSideY(int handleIndex) {
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);
            if (_isPreviousSideVertical) {
                nextIndex = getNextIndex(_draggedPoints, nextIndex);
            }
            return _draggedPoints[nextIndex].Y;
        }

        /// <summary>
        /// Mirror of findNextHorizontalSideY walking backwards: when the side before the corner is
        /// horizontal it moves, so one more vertex back is used.
        /// </summary>
        private double findPreviousHorizontalSideY(int handleIndex) {
            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            if (!_isPreviousSideVertical) {
                previousIndex = getPreviousIndex(_draggedPoints, previousIndex);
            }
            return _draggedPoints[previousIndex].Y;
        }

        /// <summary>
        /// Marks the inclusive cell block x1..x2 by y1..y2 as forbidden; an empty block when x1
        /// &gt; x2 or y1 &gt; y2 marks nothing.
        /// </summary>
        private void forbidRectangle(int x1, int x2, int y1, int y2) {
            for (int xi = x1; xi <= x2; xi++) {
                for (int yi = y1; yi <= y2; yi++) {
                    _restrictedAreas[xi][yi] = true;
                }
            }
        }

        /// <summary>
        /// Forbids the quadrant beyond both fixed lines on the side away from the corner's own
        /// position. Example: for LeftTopCorner, cells right of verticalLineX and below
        /// horizontalLineY together, so a top-left corner cannot pass the opposite lines on both
        /// axes at once. Because a value on a boundary belongs to the lower cell, xi + 1 and yi + 1
        /// are the first cells past the lines.
        /// </summary>
        private void forbidCornerBlockNearHandle(SizingHandleType type, double horizontalLineY, double verticalLineX) {
            int xi = findPointXIndex(verticalLineX);
            int yi = findPointYIndex(horizontalLineY);
            switch (type) {
                case SizingHandleType.LeftTopCorner:
                    forbidRectangle(xi + 1, _restrictedX.Length - 2, yi + 1, _restrictedY.Length - 2);
                    break;
                case SizingHandleType.RightTopCorner:
                    forbidRectangle(0, xi, yi + 1, _restrictedY.Length - 2);
                    break;
                case SizingHandleType.RightBottomCorner:
                    forbidRectangle(0, xi, 0, yi);
                    break;
                case SizingHandleType.LeftBottomCorner:
                    forbidRectangle(xi + 1, _restrictedX.Length - 2, 0, yi);
                    break;
                default:
                    Assertions.ArgumentValid(false);
                    break;
            }
        }
        
        /// <summary>
        /// Keeps the dragged corner from crossing a fixed side: cells past that side, on the far
        /// side from the fixed line, are forbidden. A side lying on that fixed line is skipped,
        /// since the corner's own sides end on it.
        /// </summary>
        private void cannotCrossSide(Point point, Point nextPoint, double horizontalLineY, double verticalLineX) {
            if (isSideVertical(point, nextPoint)) {
                if (RoughlyEqual(point.X, verticalLineX)) {
                    return;
                }
                int y1 = findPointYIndex(point.Y);
                int y2 = findPointYIndex(nextPoint.Y);
                forbidCrossVerticalSide(findPointXIndex(point.X), Math.Min(y1, y2), Math.Max(y1, y2), 
                    point.X < verticalLineX, compareValueAndInterval(horizontalLineY, point.Y, nextPoint.Y));
            }
            else {
                if (RoughlyEqual(point.Y, horizontalLineY)) {
                    return;
                }
                int x1 = findPointXIndex(point.X);
                int x2 = findPointXIndex(nextPoint.X);
                forbidCrossHorizontalSide(findPointYIndex(point.Y), Math.Min(x1, x2), Math.Max(x1, x2),
                    point.Y < horizontalLineY, compareValueAndInterval(verticalLineX, point.X, nextPoint.X));
            }
        }

        /// <summary>
        /// Returns 1 when the value is at or past both ends, -1 when at or before both, and 0 when
        /// strictly between. Example: (5, 0, 10) gives 0, (10, 0, 10) gives 1 and (0, 0, 10) gives
        /// -1.
        /// </summary>
        private int compareValueAndInterval(double value, double beginning, double end) {
            if (value >= beginning && value >= end)
                return 1;
            else if (value <= beginning && value <= end)
                return -1;
            else
                return 0;
        }

        /// <summary>
        /// Chooses columns left of the side, or right of it, and rows by where the horizontal line
        /// lies: lines below the side forbid rows from the top to the side's lower end, lines above
        /// forbid rows from just below its upper end to the bottom, and a line within the side's
        /// span forbids every row.
        /// </summary>
        private void forbidCrossVerticalSide(int sideX, int minSideY, int maxSideY, bool forbidToLeft, int compareToHorizontalLine) {
            int minX, maxX;
            if (forbidToLeft) {
                minX = 0;
                maxX = sideX;
            } else {
                minX = sideX + 1;
                maxX = _restrictedX.Length - 2;
            } 
            
            int minY, maxY;
            if (compareToHorizontalLine < 0) {
                minY = minSideY + 1;
                maxY = _restrictedY.Length - 2;
            }
            else if (compareToHorizontalLine > 0) {
                minY = 0;
                maxY = maxSideY;
            }
            else {
                minY = 0;
                maxY = _restrictedY.Length - 2;
            }

            forbidRectangle(minX, maxX, minY, maxY);
        }

        /// <summary>
        /// Horizontal counterpart of forbidCrossVerticalSide, with rows chosen by forbidToTop and
        /// columns by the vertical line's place against the side.
        /// </summary>
        private void forbidCrossHorizontalSide(int sideY, int minSideX, int maxSideX, bool forbidToTop, int compareToVerticalLine) {
            int minY, maxY;
            if (forbidToTop) {
                minY = 0;
                maxY = sideY;
            } else {
                minY = sideY + 1;
                maxY = _restrictedY.Length - 2;
            }

            int minX, maxX;
            if (compareToVerticalLine < 0) {
                minX = minSideX + 1;
                maxX = _restrictedX.Length - 2;
            } else if (compareToVerticalLine > 0) {
                minX = 0;
                maxX = maxSideX;
            } else {
                minX = 0;
                maxX = _restrictedX.Length - 2;
            }

            forbidRectangle(minX, maxX, minY, maxY);
        }

        /// <summary>
        /// Clamps X into the range from createMinMaxCoordinates, leaving Y as it is.
        /// </summary>
        private Point restrictMousePointHorizontally(Point mousePoint) {
            if (mousePoint.X < _minCoordinate) {
                return new Point(_minCoordinate, mousePoint.Y);
            }
            if (mousePoint.X > _maxCoordinate) {
                return new Point(_maxCoordinate, mousePoint.Y);
            }
            return mousePoint;
        }

        /// <summary>
        /// Clamps Y into the range from createMinMaxCoordinates, leaving X as it is.
        /// </summary>
        private Point restrictMousePointVertically(Point mousePoint) {
            if (mousePoint.Y < _minCoordinate) {
                return new Point(mousePoint.X, _minCoordinate);
            }
            if (mousePoint.Y > _maxCoordinate) {
                return new Point(mousePoint.X, _maxCoordinate);
            }
            return mousePoint;
        }

        /// <summary>
        /// Moves the whole side parallel to itself; the vertical sides on each side of it stretch
        /// because they share these two vertices.
        /// </summary>
        private void moveHorizontalSide(int index, Point mousePoint) {
            int nextIndex = getNextIndex(_draggedPoints, index);
            _draggedPoints[index].Y = mousePoint.Y;
            _draggedPoints[nextIndex].Y = mousePoint.Y;
        }

        /// <summary>
        /// Moves the whole vertical side to the new X; the horizontal sides next to it stretch.
        /// </summary>
        private void moveVerticalSide(int index, Point mousePoint) {
            int nextIndex = getNextIndex(_draggedPoints, index);
            _draggedPoints[index].X = mousePoint.X;
            _draggedPoints[nextIndex].X = mousePoint.X;
        }

        /// <summary>
        /// Lets the mouse through and remembers its cell when that cell is allowed. Otherwise it
        /// returns what FindNearestPoint of the last allowed cell's rectangle gives for the mouse,
        /// which also covers a mouse outside the grid.
        /// </summary>
        private Point restrictMousePoint(Point mousePoint) {
            if (_restrictedAreas == null) {
                return mousePoint;
            }
            int mouseXIndex = findPointXIndex(mousePoint.X);
            int mouseYIndex = findPointYIndex(mousePoint.Y);

            if (mouseXIndex >= 0 && mouseYIndex >= 0 && !_restrictedAreas[mouseXIndex][mouseYIndex]) {
                _lastAreaXIndex = mouseXIndex;
                _lastAreaYIndex = mouseYIndex;
                return mousePoint;
            }
            return createRectFromIndices(_lastAreaXIndex, _lastAreaYIndex).FindNearestPoint(mousePoint);
        }

        /// <summary>
        /// The rectangle of a grid cell between its two X and its two Y boundaries.
        /// </summary>
        private Rect createRectFromIndices(int xIndex, int yIndex) {
            return new Rect(new Point(_restrictedX[xIndex], _restrictedY[yIndex]),
                            new Point(_restrictedX[xIndex + 1], _restrictedY[yIndex + 1]));
        }

        /// <summary>
        /// Moves the corner and keeps both sides at it axis-aligned: the neighbour on the vertical
        /// side takes the new X and the neighbour on the horizontal side takes the new Y. The
        /// cursor is updated because the corner can change which way it faces after a drag.
        /// </summary>
        private void moveCorner(SizingHandle handle, Point mousePoint) {
            int handleIndex = handle.Index;
            int previousIndex = getPreviousIndex(_draggedPoints, handleIndex);
            int nextIndex = getNextIndex(_draggedPoints, handleIndex);

            _draggedPoints[handleIndex] = mousePoint;
            if (_isPreviousSideVertical) {
                _draggedPoints[previousIndex].X = mousePoint.X;
                _draggedPoints[nextIndex].Y = mousePoint.Y;
            } else {
                _draggedPoints[previousIndex].Y = mousePoint.Y;
                _draggedPoints[nextIndex].X = mousePoint.X;
            }
            handle.SetSizingCursor(getHandleType(_draggedPoints[previousIndex], _draggedPoints[handleIndex], _draggedPoints[nextIndex]));
        }

        /// <summary>
        /// Called for each mouse move during a drag. The mouse position is turned into page
        /// coordinates, limited, applied to _draggedPoints and redrawn zoomed.
        /// </summary>
        public void ChangeSelectionRectangle(SizingHandle handle, MouseEventArgs e) {
            double zoom = _regionView.CurrentZoom;
            Point mousePoint = e.GetPosition(_regionView.PageCanvas);
            // Math.Round rounds halves to even. Example: zoom 2 and mouse (301, 150) give (150,
            // 75).
            mousePoint = new Point(Math.Round(mousePoint.X / zoom), Math.Round(mousePoint.Y / zoom));

            switch (handle.Type) {
                case SizingHandleType.TopSide:
                case SizingHandleType.BottomSide:
                    mousePoint = restrictMousePointVertically(mousePoint);
                    moveHorizontalSide(handle.Index, mousePoint);
                    break;
                case SizingHandleType.RightSide:
                case SizingHandleType.LeftSide:
                    mousePoint = restrictMousePointHorizontally(mousePoint);
                    moveVerticalSide(handle.Index, mousePoint);
                    break;              
                // Every type other than the four side types is handled as a corner.
                default:
                    mousePoint = restrictMousePoint(mousePoint);
                    moveCorner(handle, mousePoint);
                    break;
            }

            _regionView.ShowSelectionPolygon(_draggedPoints.ZoomPoints(zoom));
        }

        /// <summary>
        /// Ends the drag and applies it when it moved enough and the new shape fits its parent and
        /// still holds its children. Any exception is logged and the region is left unchanged.
        /// </summary>
        public void FinishDragging(int handleIndex) {
            _isDragging = false;
            _regionView.HideSelectionPolygon();

            IEnumerable<Rect> newRectangles = null;
            Point initialPoint, delta;
            Point zoom;

            try {
                // Converts the outline first, while _draggedPoints is still set.
                newRectangles = makeNewRegionFromPoints();

                // For a side handle this vertex is the side's start, so its moved coordinate
                // measures the drag.
                initialPoint = _draggedPoints[handleIndex];
                _draggedPoints = null;
                _restrictedAreas = null;
                _restrictedX = null;
                _restrictedY = null;
                delta = new Point(initialPoint.X - _initialDraggingPoint.X, initialPoint.Y - _initialDraggingPoint.Y);
                zoom = new Point(_regionView.CurrentZoom * delta.X, _regionView.CurrentZoom * delta.Y);

                // Skips the change when the move is under 1 in both axes either in page units or
                // on screen. Example: zoom 0.5 and a page move of (1, 0) give a screen move of
                // (0.5, 0), so nothing is applied.
                if (Math.Abs(delta.X) < 1 && Math.Abs(delta.Y) < 1 || Math.Abs(zoom.X) < 1 && Math.Abs(zoom.Y) < 1) {
                    return;
                }
                if (!testParentRegion(_regionView.ActiveRegion, newRectangles) || !testChildRegions(_regionView.ActiveRegion, newRectangles)) {
                    return;
                }
            } catch (Exception ex) {
                ApplicationLogger.WriteExceptionToLog(ex);
                return;
            }

            // The region update and the field text refresh add their steps to one list, so a
            // single undo reverts the whole resize. The handles are then rebuilt for the new
            // shape.
            var operations = new List<IUndoableOperation>();
            _regionView.ActiveRegion.MatchRegion(newRectangles, operations, -1);
            _regionView.RegionBorderPresenter.ChangeFieldTextFromCache(_regionView.ActiveRegion as TextRegionBorder, _regionView.CurrentZoom, operations);
            App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
            _regionView.HandlePresenter.MoveHandlesToActiveBorder();
        }

        /// <summary>
        /// Turns the edited outline into horizontal bands, one for each pair of neighbouring
        /// distinct vertex Ys. Each band's X range comes from the vertical sides covering it;
        /// downward sides fill minXs and upward sides fill maxXs, and Min/Max pick the left and
        /// right edges. Example: (0,0),(10,0),(10,20),(0,20) gives one band from X 0 to 10, Y 0 to
        /// 20.
        /// </summary>
        private IEnumerable<Rect> makeNewRegionFromPoints() {
            // make horizontal separators
            double[] ySeparators = _draggedPoints.Select(point => point.Y).Distinct().OrderBy(y => y).ToArray();

            // create segments to cover every future rectangle
            double[] minXs = new double[ySeparators.Length - 1];
            // Entries a band never receives stay 0.
            double[] maxXs = new double[ySeparators.Length - 1];

            // for the every rectangle side create every segment covering the side...
            for (int p = 0; p < _draggedPoints.Length; p++) {
                // A vertical side covers every band from its upper end's separator up to, but not
                // including, its lower end's separator.
                Point point = _draggedPoints[p];
                Point nextPoint = _draggedPoints[getNextIndex(_draggedPoints, p)];
                if (isSideVertical(point, nextPoint)) {
                    int y1 = findIndex(point.Y, ySeparators);
                    int y2 = findIndex(nextPoint.Y, ySeparators);
                    if (point.Y < nextPoint.Y) {
                        for (int s = y1; s < y2; s++) {
                            minXs[s] = point.X;
                        }
                    } else {
                        for (int s = y2; s < y1; s++) {
                            maxXs[s] = point.X;
                        }
                    }
                }
            }

            // ...and use the segments to create the new rectangles
            Rect[] rectangles = new Rect[minXs.Length];
            // The bands go to FieldRegionHelper.MergeHorizonallyCoincidentRectangles, and its
            // result is returned.
            for (int s = 0; s < minXs.Length; s++) {
                double minX = Math.Min(minXs[s], maxXs[s]);
                double maxX = Math.Max(minXs[s], maxXs[s]);
                rectangles[s] = new Rect(new Point(minX, ySeparators[s]), new Point(maxX, ySeparators[s + 1]));
            }

            return FieldRegionHelper.MergeHorizonallyCoincidentRectangles(rectangles);
        }

        /// <summary>
        /// Every vertex Y is in ySeparators by construction, so a match is expected; the tolerance
        /// is double.Epsilon.
        /// </summary>
        private int findIndex(double y, double[] ySeparators) {
            for (int i = 0; i < ySeparators.Length; i++) {
                if (Math.Abs(y - ySeparators[i]) <= double.Epsilon) {
                    return i;
                }
            }
            Assertions.OperationValid(false);
            return 0;
        }

        /// <summary>
        /// Every new rectangle must lie inside the nearest matched ancestor or, when there is none,
        /// within the page from 0 to its width and height.
        /// </summary>
        private bool testParentRegion(IRegionBorder region, IEnumerable<Rect> newRectangles) {
            IRegionBorder parent = RegionBorderPresenter.FindMatchedAncestor(region);

            if (parent != null) {
                foreach (Rect rect in newRectangles) {
                    if (!FieldRegionHelper.IsRectangleInsideRegion(rect, parent)) {
                        return false;
                    }
                }
            } else {
                foreach (Rect rect in newRectangles) {
                    if (rect.Left < 0 || rect.Top < 0 || rect.Right > _regionView.CurrentPageSize.Width ||
                        rect.Bottom > _regionView.CurrentPageSize.Height) {
                            return false;
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Every rectangle of every matched descendant, at any depth, must lie within the new
        /// rectangles. Unmatched children are not tested themselves, but their descendants are
        /// still visited.
        /// </summary>
        private bool testChildRegions(IRegionBorder parent, IEnumerable<Rect> newRectangles) {
            foreach (IRegionBorder child in parent.ChildBorders) {
                if (child.IsMatched) {
                    foreach (Rect rect in child.Rectangles) {
                        if (!FieldRegionHelper.IsRectangleInsideRectangles(rect, newRectangles)) {
                            return false;
                        }
                    }
                }
                if (!testChildRegions(child, newRectangles)) {
                    return false;
                }
            }
            return true;
        }
        #endregion
    }
}
