using System;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification.Extensions
{
  /// <summary>
  /// Provides a set of static methods for Rect structure.
  /// </summary>
  public static class RectangleExtensions
  {
    /// <summary>
    /// Determines the smallest rectangle that contains both source rectangles.
    /// </summary>
    /// <param name="thisRectangle">The source rectangle.</param>
    /// <param name="rectangle">The rectangle to combine.</param>
    /// <returns>The smallest rectangle that contains both source rectangles.</returns>
    /// <remarks>
    /// If one of the source rectangles is Rect.Empty, the method returns the other rectangle as a result.
    /// If both source rectangles are Rect.Empty, the method returns Rect.Empty.
    /// </remarks>
    public static Rect Combine(this Rect thisRectangle, Rect rectangle)
    {
      // An empty rectangle is treated as the identity for combining rather than as a point at its
      // coordinates.
      if (thisRectangle.IsEmpty || rectangle.IsEmpty)
      {
        return thisRectangle.IsEmpty ? rectangle : thisRectangle;
      }

      return new Rect(
        new Point(Math.Min(thisRectangle.Left, rectangle.Left), Math.Min(thisRectangle.Top, rectangle.Top)),
        new Point(Math.Max(thisRectangle.Right, rectangle.Right), Math.Max(thisRectangle.Bottom, rectangle.Bottom)));
    }

    /// <summary>
    /// Adds the specified deltas to the width and height of this Rect, in a way that it would never become Rect.Empty (zero area).
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <param name="delta">Delta, which value to add to each side of this Rect.</param>
    /// <returns>The inflated rectangle.</returns>
    public static Rect Inflate(this Rect rectangle, int delta)
    {
      if (rectangle.IsEmpty)
      {
        return Rect.Empty;
      }

      // Sides no wider than 1 are left as they are, so a zero-width or zero-height rectangle stays
      // degenerate instead of gaining area; e.g. a 0x10 rect with delta 2 becomes 0x14.
      int deltaWidth = rectangle.Width > 1 ? delta : 0;
      int deltaHeight = rectangle.Height > 1 ? delta : 0;

      return new Rect(
        rectangle.Left - deltaWidth,
        rectangle.Top - deltaHeight,
        rectangle.Width + 2 * deltaWidth,
        rectangle.Height + 2 * deltaHeight);
    }

    /// <summary>
    /// Multiplies the width and height of this Rect by the specified factor.
    /// </summary>
    /// <param name="rectangle">Source rectagnle.</param>
    /// <param name="zoom">Zoom factor.</param>
    /// <returns>The zoomed rectangle.</returns>
    public static Rect Zoom(this Rect rectangle, double zoom)
    {
      if (rectangle.IsEmpty)
      {
        return Rect.Empty;
      }

      // Corners are scaled and rounded separately, so the size can differ from the rounded scaled
      // size; e.g. Left 0.4, Right 1.4 at zoom 1 gives 0..1.
      return new Rect(
        new Point(Math.Round(zoom * rectangle.Left), Math.Round(zoom * rectangle.Top)),
        new Point(Math.Round(zoom * rectangle.Right), Math.Round(zoom * rectangle.Bottom)));
    }

    /// <summary>
    /// Returns the center of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectagnle.</param>
    /// <returns>The center of the rectangle.</returns>
    public static Point GetCenter(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return new Point(rectangle.Left + rectangle.Width / 2, rectangle.Top + rectangle.Height / 2);
    }

    /// <summary>
    /// Gets the left top corner of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The left top corner of the rectangle.</returns>
    public static Point GetLeftTop(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return new Point(rectangle.Left, rectangle.Top);
    }

    /// <summary>
    /// Gets the right top corner of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The right top corner of the rectangle.</returns>
    public static Point GetRightTop(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return new Point(rectangle.Right, rectangle.Top);
    }

    /// <summary>
    /// Gets the right bottom corner of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The right bottom corner of the rectangle.</returns>
    public static Point GetRightBottom(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return new Point(rectangle.Right, rectangle.Bottom);
    }

    /// <summary>
    /// Gets the left bottom corner of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The left bottom corner of the rectangle.</returns>
    public static Point GetLeftBottom(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return new Point(rectangle.Left, rectangle.Bottom);
    }

    /// <summary>
    /// Clips the rectangle with the specified clipping rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <param name="clipping">Clipping rectangle.</param>
    /// <returns>The result of clipping.</returns>
    public static Rect ClipWith(this Rect rectangle, Rect clipping)
    {
      if (rectangle.IsEmpty || clipping.IsEmpty)
      {
        return rectangle;
      }

      // Rectangles that merely touch on an edge still give a zero-width or zero-height result
      // rather than Rect.Empty.
      if (rectangle.Bottom < clipping.Top || clipping.Bottom < rectangle.Top ||
        rectangle.Right < clipping.Left || clipping.Right < rectangle.Left)
      {
        return Rect.Empty;
      }

      return new Rect(
        new Point(Math.Max(rectangle.Left, clipping.Left), Math.Max(rectangle.Top, clipping.Top)),
        new Point(Math.Min(rectangle.Right, clipping.Right), Math.Min(rectangle.Bottom, clipping.Bottom)));
    }

    /// <summary>
    /// Inflates thisRectangle to contain specified rectangle.
    /// </summary>
    /// <param name="thisRectangle">Source rectagnle.</param>
    /// <param name="rectangle">Rectangle to contain.</param>
    /// <returns>The inflated rectangle.</returns>
    /// <remarks>
    /// If one of the source rectangles is Rect.Empty, the method returns the first rectangle as a result.
    /// </remarks>
    public static Rect InflateToContain(this Rect thisRectangle, Rect rectangle)
    {
      if (thisRectangle.IsEmpty || rectangle.IsEmpty)
      {
        return thisRectangle;
      }

      double left = thisRectangle.Left;
      double right = thisRectangle.Right;
      double top = thisRectangle.Top;
      double bottom = thisRectangle.Bottom;

      // Не трогаем невидимые части хода (нулевой ширины или высоты)
      if (rectangle.Width > 1)
      {
        left = Math.Min(left, rectangle.Left);
        right = Math.Max(right, rectangle.Right);
      }

      if (rectangle.Height > 1)
      {
        top = Math.Min(top, rectangle.Top);
        bottom = Math.Max(bottom, rectangle.Bottom);
      }

      return new Rect(new Point(left, top), new Point(right, bottom));
    }

    /// <summary>
    /// Returns true if the specified rectangle is equal to this rectangle. 
    /// </summary>
    /// <param name="thisRectangle">Source rectangle.</param>
    /// <param name="rectangle">The rectangle to compare with this rectangle.</param>
    /// <returns>true if the specified rectangle is coincident to this rectangle; otherwise, false.</returns>
    /// <remarks>
    /// The difference in each side must be less than 1 point.
    /// Two Rect.Empty rectangles are coincident.
    /// </remarks>
    public static bool IsCoincident(this Rect thisRectangle, Rect rectangle)
    {
      if (thisRectangle.IsEmpty || rectangle.IsEmpty)
      {
        return thisRectangle.IsEmpty && rectangle.IsEmpty;
      }

      // Width and height are compared rather than Right and Bottom, so each side must match within
      // less than 1 unit.
      return Math.Abs(thisRectangle.Left - rectangle.Left) < 1
        && Math.Abs(thisRectangle.Top - rectangle.Top) < 1
        && Math.Abs(thisRectangle.Width - rectangle.Width) < 1
        && Math.Abs(thisRectangle.Height - rectangle.Height) < 1;
    }

    /// <summary>
    /// Shifts the rectangle with specified value.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <param name="shift">Shift vector.</param>
    /// <returns>The shifted rectangle.</returns>
    public static Rect Shift(this Rect rectangle, Point shift)
    {
      if (rectangle.IsEmpty)
      {
        return Rect.Empty;
      }

      // Position and size are rounded separately, so the result always lies on whole units.
      return new Rect(
        Math.Round(rectangle.Left + shift.X), Math.Round(rectangle.Top + shift.Y),
        Math.Round(rectangle.Width), Math.Round(rectangle.Height));
    }

    /// <summary>
    /// Finds a nearest point to the specified point.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <param name="point">Source point.</param>
    /// <returns>A nearest point.</returns>
    public static Point FindNearestPoint(this Rect rectangle, Point point)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      // Clamps each coordinate into the rectangle; a point inside returns itself.
      double resultX = Math.Max(point.X, rectangle.Left);
      resultX = Math.Min(resultX, rectangle.Right);

      double resultY = Math.Max(point.Y, rectangle.Top);
      resultY = Math.Min(resultY, rectangle.Bottom);

      return new Point(resultX, resultY);
    }

    /// <summary>
    /// Returns true if the specified rectangle contains this rectangle.
    /// </summary>
    /// <param name="thisRectangle">Source rectangle.</param>
    /// <param name="rectangle">Rectangle to check.</param>
    /// <returns>true if the specified rectangle contains this rectangle; otherwise, false.</returns>
    /// <remarks>
    /// Rect.Empty isn't inside another rectangle.
    /// </remarks>
    public static bool IsInside(this Rect thisRectangle, Rect rectangle)
    {
      if (thisRectangle.IsEmpty || rectangle.IsEmpty)
      {
        return false;
      }

      // Edges may coincide, so a rectangle counts as inside itself.
      return thisRectangle.Left >= rectangle.Left
        && thisRectangle.Right <= rectangle.Right
        && thisRectangle.Top >= rectangle.Top
        && thisRectangle.Bottom <= rectangle.Bottom;
    }

    /// <summary>
    /// Gets an area of the rectangle.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The area.</returns>
    public static double GetArea(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      return rectangle.Width * rectangle.Height;
    }

    /// <summary>
    /// Gets a sequence of rectangle corners.
    /// </summary>
    /// <param name="rectangle">Source rectangle.</param>
    /// <returns>The sequence of rectangle corners.</returns>
    public static Point[] GetCorners(this Rect rectangle)
    {
      Assertions.ArgumentValid(!rectangle.IsEmpty);

      // Corners go left-top, left-bottom, right-bottom, right-top, tracing the outline in order.
      return new Point[]
        {
          new Point(rectangle.Left, rectangle.Top),
          new Point(rectangle.Left, rectangle.Bottom),
          new Point(rectangle.Right, rectangle.Bottom),
          new Point(rectangle.Right, rectangle.Top)
        };
    }
  }
}
