// Compile-level stand-in for Silverlight's VisualTreeHelper.FindElementsInHostCoordinates: the UIElements of a
// subtree under a point or touching a rectangle given in host (root visual) coordinates, top-most first.
// Done with WPF's hit testing.
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;

namespace System.Windows.Media
{
    public static class VisualTreeHelperExtensions
    {
        extension(VisualTreeHelper)
        {
            public static IEnumerable<UIElement> FindElementsInHostCoordinates(Point intersectingPoint, UIElement subtree)
            {
                GeneralTransform toSubtree = HostToSubtree(subtree);
                Point point = toSubtree == null ? intersectingPoint : toSubtree.Transform(intersectingPoint);
                return Collect(subtree, new PointHitTestParameters(point));
            }

            public static IEnumerable<UIElement> FindElementsInHostCoordinates(Rect intersectingRect, UIElement subtree)
            {
                GeneralTransform toSubtree = HostToSubtree(subtree);
                Rect rect = toSubtree == null ? intersectingRect : toSubtree.TransformBounds(intersectingRect);
                return Collect(subtree, new GeometryHitTestParameters(new RectangleGeometry(rect)));
            }
        }

        /// <summary>
        /// Host coordinates are taken as those of the subtree's top-most visual ancestor, such as
        /// the window. A subtree that is itself that root gets null, so points and rectangles pass
        /// through unchanged.
        /// </summary>
        private static GeneralTransform HostToSubtree(UIElement subtree)
        {
            Visual root = subtree;
            DependencyObject parent = VisualTreeHelper.GetParent(subtree);
            while (parent is Visual)
            {
                root = (Visual)parent;
                parent = VisualTreeHelper.GetParent(parent);
            }
            return ReferenceEquals(root, subtree) ? null : root.TransformToDescendant(subtree);
        }

        private static IEnumerable<UIElement> Collect(UIElement subtree, HitTestParameters parameters)
        {
            List<UIElement> found = new List<UIElement>();
            HitTestResultCallback onHit = result =>
            {
                // Each hit adds itself and its ancestors up to the subtree, as Silverlight lists them.
                DependencyObject current = result.VisualHit;
                while (current != null)
                {
                    UIElement element = current as UIElement;
                    if (element != null && !found.Contains(element))
                        found.Add(element);
                    if (ReferenceEquals(current, subtree))
                        break;
                    current = VisualTreeHelper.GetParent(current);
                }
                return HitTestResultBehavior.Continue;
            };
            VisualTreeHelper.HitTest(subtree, null, onHit, parameters);
            return found;
        }
    }
}
