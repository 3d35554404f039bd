/*
 * Treats a field region as a stack of rectangles ordered top to bottom, with one horizontal span
 * per vertical band, and builds, edits, outlines and tests such stacks. NormalizeRectangles brings
 * any set of rectangles into that form through addRectangleToMinMaxX and
 * MergeHorizonallyCoincidentRectangles, and the add and remove helpers pass their edited lists
 * back through it. GetRegionBorderPoints turns a stack into the points of one outline, which the
 * zoom and shift helpers scale and move with rounding.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{

	public static class FieldRegionHelper
	{

		/// <summary>
		/// Cuts at every distinct top and bottom edge and gives each band the span from the
		/// smallest Left to the largest Right of the rectangles covering it. For (0,0)-(10,10) and
		/// (5,10)-(20,30) the edges are 0, 10 and 30, and the bands come out as those same two
		/// rectangles. A band covered by nothing, meaning a vertical gap, makes the result null.
		/// </summary>
		public static IEnumerable<Rect> NormalizeRectangles(IEnumerable<Rect> rectangles)
		{
			if (rectangles == null || rectangles.Count() <= 1)
				return rectangles;

			IEnumerable<Double> topYs = rectangles.Select(rectangle => rectangle.Top);
			IEnumerable<Double> bottomYs = rectangles.Select(rectangle => rectangle.Bottom);

			Double[] ySeparators = topYs.Concat(bottomYs).Distinct().OrderBy(y => y).ToArray();

			// -1 marks a band no rectangle has reached yet, so the spans rely on coordinates not
			// being negative.
			Double[] minXs = Enumerable.Repeat(-1.0, ySeparators.Length - 1).ToArray();
			Double[] maxXs = Enumerable.Repeat(-1.0, ySeparators.Length - 1).ToArray();

			foreach (Rect rectangle in rectangles)
				addRectangleToMinMaxX(rectangle, ySeparators, ref minXs, ref maxXs);

			Rect[] result = new Rect[ySeparators.Length - 1];
			for (Int32 i = 0; i < result.Length; i++)
			{
				if (minXs[i] < 0 || maxXs[i] < 0)
					return null;

				result[i] = new Rect(new Point(minXs[i], ySeparators[i]),
					new Point(maxXs[i], ySeparators[i + 1]));
			}

			return MergeHorizonallyCoincidentRectangles(result);
		}

		/// <summary>
		/// Walks down the left edges, then back up the right edges in reverse order, adding two
		/// points wherever an edge steps sideways. For (0,0)-(10,10) over (5,10)-(20,30) it yields
		/// (0,0), (0,10), (5,10), (5,30), (20,30), (20,10), (10,10), (10,0).
		/// </summary>
		public static IEnumerable<Point> GetRegionBorderPoints(IEnumerable<Rect> rectangles)
		{
			List<Point> result = new List<Point>();

			Double lastX = -1;
			Double lastY = -1;

			foreach (Rect rectangle in rectangles)
			{
				if (lastX < 0)
				{
					result.Add(new Point(rectangle.Left, rectangle.Top));
				}
				else if (!SizingHandlePresenter.RoughlyEqual(lastX, rectangle.Left))
				{
					result.Add(new Point(lastX, lastY));
					result.Add(new Point(rectangle.Left, lastY));
				}

				lastX = rectangle.Left;
				lastY = rectangle.Bottom;
			}

			result.Add(new Point(lastX, lastY));

			lastX = -1;
			lastY = -1;

			foreach (Rect rectangle in rectangles.Reverse())
			{
				if (lastX < 0)
				{
					result.Add(new Point(rectangle.Right, rectangle.Bottom));
				}
				else if (Math.Abs(lastX - rectangle.Right) > Double.Epsilon)
				{
					result.Add(new Point(lastX, lastY));
					result.Add(new Point(rectangle.Right, lastY));
				}

				lastX = rectangle.Right;
				lastY = rectangle.Top;
			}

			result.Add(new Point(lastX, lastY));

			return result;
		}

		/// <summary>
		/// Math.Round here uses its default midpoint rounding to even.
		/// </summary>
		public static IEnumerable<Point> ZoomPoints(this IEnumerable<Point> points, Double zoom)
		{
			return points.Select(point => new Point(Math.Round(zoom * point.X), Math.Round(zoom * point.Y)));
		}

		/// <summary>
		/// If inflate is not zero, NormalizeRectangles is run again over the changed rectangles.
		/// When that returns null, the outline is traced from the zoomed rectangles without
		/// inflating.
		/// </summary>
		public static IEnumerable<Point> ZoomRectPoints(this IEnumerable<Rect> rects, Double zoom, Int32 inflate)
		{
			IEnumerable<Rect> zoomedRects = rects.Select(rect => rect.Zoom(zoom).Inflate(inflate));
			if (inflate != 0)
				zoomedRects = NormalizeRectangles(zoomedRects);

			return GetRegionBorderPoints(zoomedRects ??
				rects.Select(rect => rect.Zoom(zoom)));
		}

		public static IEnumerable<Point> ShiftPoints(this IEnumerable<Point> points, Point shift)
		{
			return points.Select(point => new Point(Math.Round(point.X + shift.X), Math.Round(point.Y + shift.Y)));
		}

		/// <summary>
		/// The bounding box test against CommonRectangle rejects a region that sticks out anywhere
		/// before the check runs on each inner rectangle.
		/// </summary>
		public static Boolean IsRegionInsideRegion(FieldRegion innerRegion, IRegionBorder region)
		{
			Assertions.ArgumentValid(innerRegion != null);
			Assertions.ArgumentNotNull(region != null);
			Assertions.ArgumentValid(innerRegion.IsMatched);
			Assertions.ArgumentValid(region.IsMatched);

			Rect innerCommonRect = innerRegion.Rectangles.Count == 1 ? innerRegion.Rectangles[0]
				: innerRegion.Rectangles.Aggregate(Rect.Empty, (result, rectangle) => result.Combine(rectangle));

			if (!innerCommonRect.IsInside(region.CommonRectangle))
				return false;

			foreach (Rect rectangle in innerRegion.Rectangles)
			{
				if (!IsRectangleInsideRegion(rectangle, region))
					return false;
			}

			return true;
		}

		public static Boolean IsRectangleInsideRegion(Rect rectangle, IRegionBorder region)
		{
			Assertions.ArgumentValid(!rectangle.IsEmpty);
			Assertions.ArgumentNotNull(region != null);
			Assertions.ArgumentValid(region.IsMatched);

			if (!rectangle.IsInside(region.CommonRectangle))
				return false;

			return IsRectangleInsideRectangles(rectangle, region.Rectangles);
		}

		/// <summary>
		/// Each rectangle that overlaps the tested one vertically must reach at least as far left
		/// and right as it does. The strict comparisons ignore rectangles that only touch at an
		/// edge. An empty set returns true.
		/// </summary>
		public static Boolean IsRectangleInsideRectangles(Rect rectangle, IEnumerable<Rect> rectangles)
		{
			foreach ( Rect curRectangle in rectangles ) {
				if (rectangle.Top < curRectangle.Bottom && curRectangle.Top < rectangle.Bottom) {
					if (rectangle.Left < curRectangle.Left || curRectangle.Right < rectangle.Right)
						return false;
				}
			}

			return true;
		}

		public static IEnumerable<Rect> AddRectangleAndNormalize(IEnumerable<Rect> rectangles, Rect newRectangle)
		{
			Assertions.ArgumentNotNull(rectangles != null);
			Assertions.ArgumentValid(!newRectangle.IsEmpty);

			List<Rect> allRectangles = rectangles.ToList();
			allRectangles.Add(newRectangle);

			return NormalizeRectangles(allRectangles);
		}

		/// <summary>
		/// Cuts each rectangle into its parts above, left of, right of and below the removed one.
		/// Removing (0,6)-(10,10) from (0,0)-(10,10) leaves (0,0)-(10,6). Removing the strip
		/// (0,4)-(10,6) leaves an empty band between 4 and 6, so the result is null.
		/// </summary>
		public static IEnumerable<Rect> RemoveRectangleAndNormalize(IEnumerable<Rect> rectangles, Rect rectangle)
		{
			Assertions.ArgumentNotNull(rectangles != null);
			Assertions.ArgumentValid(!rectangle.IsEmpty);

			List<Rect> allRectangles = rectangles.ToList();
			List<Rect> topRects = new List<Rect>();
			List<Rect> bottomRects = new List<Rect>();
			List<Rect> leftRects = new List<Rect>();
			List<Rect> rightRects = new List<Rect>();

			Boolean hasBorderPointLeftTop = false;
			Boolean hasBorderPointRightTop = false;
			Boolean hasBorderPointLeftBottom = false;
			Boolean hasBorderPointRightBottom = false;

			foreach (Rect frameRect in allRectangles)
			{
				if (frameRect.Bottom < rectangle.Top)
					topRects.Add(frameRect);
				else if (frameRect.Top < rectangle.Top)
					topRects.Add(new Rect(new Point(frameRect.Left, frameRect.Top),
						new Point(frameRect.Right, rectangle.Top)));

				if (frameRect.Right < rectangle.Left)
					leftRects.Add(frameRect);
				else if (frameRect.Left < rectangle.Left)
					leftRects.Add(new Rect(new Point(frameRect.Left, frameRect.Top),
						new Point(rectangle.Left, frameRect.Bottom)));

				if (frameRect.Left > rectangle.Right)
					rightRects.Add(frameRect);
				else if (frameRect.Right > rectangle.Right)
					rightRects.Add(new Rect(new Point(rectangle.Right, frameRect.Top),
						new Point(frameRect.Right, frameRect.Bottom)));

				if (frameRect.Top > rectangle.Bottom)
					bottomRects.Add(frameRect);
				else if (frameRect.Bottom > rectangle.Bottom)
					bottomRects.Add(new Rect(new Point(frameRect.Left, rectangle.Bottom),
						new Point(frameRect.Right, frameRect.Bottom)));

				// Check for border rectangle corners
				if (!hasBorderPointLeftTop && frameRect.Contains(new Point(rectangle.Left, rectangle.Top)))
					hasBorderPointLeftTop = true;

				if (!hasBorderPointRightTop && frameRect.Contains(new Point(rectangle.Right, rectangle.Top)))
					hasBorderPointRightTop = true;

				if (!hasBorderPointLeftBottom && frameRect.Contains(new Point(rectangle.Left, rectangle.Bottom)))
					hasBorderPointLeftBottom = true;

				if (!hasBorderPointRightBottom && frameRect.Contains(new Point(rectangle.Right, rectangle.Bottom)))
					hasBorderPointRightBottom = true;
			}

			// A band keeps only one span from its smallest Left to its largest Right. Keeping left
			// and right parts together would stretch across the removed area again, so the right
			// parts are dropped when both top corners or both bottom corners lie inside the
			// region.
			Boolean showSideLeft = (hasBorderPointLeftTop && hasBorderPointRightTop) ||
				(hasBorderPointLeftBottom && hasBorderPointRightBottom);

			allRectangles.Clear();
			allRectangles.AddRange(topRects);
			allRectangles.AddRange(leftRects);
			if (!showSideLeft)
				allRectangles.AddRange(rightRects);
			allRectangles.AddRange(bottomRects);

			return NormalizeRectangles(allRectangles);
		}

		/// <summary>
		/// A rectangle is extended downward while the next one has the same Left and Right within
		/// Double.Epsilon. (0,0)-(10,10) followed by (0,10)-(10,20) becomes (0,0)-(10,20). Only
		/// neighbouring entries merge, so equal bands must be adjacent in the input.
		/// </summary>
		public static IEnumerable<Rect> MergeHorizonallyCoincidentRectangles(Rect[] rectangles)
		{
			if (rectangles.Length <= 1)
				return rectangles;

			List<Rect> result = new List<Rect>();

			Double minX = rectangles[0].Left;
			Double maxX = rectangles[0].Right;
			Double minY = rectangles[0].Top;
			Double maxY = rectangles[0].Bottom;

			for (Int32 i = 1; i < rectangles.Length; i++)
			{
				if (Math.Abs(minX - rectangles[i].Left) <= Double.Epsilon && Math.Abs(maxX - rectangles[i].Right) <= Double.Epsilon)
				{
					maxY = rectangles[i].Bottom;
				}
				else
				{
					result.Add(new Rect(new Point(minX, minY), new Point(maxX, maxY)));
					minX = rectangles[i].Left;
					maxX = rectangles[i].Right;
					minY = rectangles[i].Top;
					maxY = rectangles[i].Bottom;
				}
			}

			result.Add(new Rect(new Point(minX, minY), new Point(maxX, maxY)));

			return result;
		}

		/// <summary>
		/// The rectangle's own edges are among the separators, so band i lies inside it exactly
		/// when Top &lt;= ySeparators[i] &lt; Bottom. Because the separators are sorted, the loop
		/// can stop at the first band that starts at or below Bottom.
		/// </summary>
		private static void addRectangleToMinMaxX(Rect rectangle, Double[] ySeparators, ref Double[] minX, ref Double[] maxX)
		{
			for (Int32 i = 0; i < ySeparators.Length - 1; i++)
			{
				if (rectangle.Bottom <= ySeparators[i])
					return;

				if (rectangle.Top <= ySeparators[i] )
				{
					if (minX[i] < 0)
					{
						minX[i] = rectangle.Left;
						maxX[i] = rectangle.Right;
					}
					else
					{
						minX[i] = Math.Min(minX[i], rectangle.Left);
						maxX[i] = Math.Max(maxX[i], rectangle.Right);
					}
				}
			}

		}
	}
}
