// Compile-level stand-in: Silverlight's UIElementCollection is generic (IList<UIElement>), so LINQ's First/Last
// apply to it; WPF's is not. These give the same calls.
using System;
using System.Linq;
using System.Windows;

namespace System.Windows.Controls
{
    public static class UIElementCollectionExtensions
    {
        public static UIElement First(this UIElementCollection collection)
        {
            return collection.Cast<UIElement>().First();
        }

        public static UIElement Last(this UIElementCollection collection)
        {
            return collection.Cast<UIElement>().Last();
        }
    }
}
