// Compile-level stand-in: Silverlight's ItemCollection is generic (IList<object>), so LINQ's First/Last apply
// to it; WPF's is not. These give the same calls.
using System;
using System.Linq;
using System.Windows.Controls;

namespace System.Windows.Controls
{
    public static class ItemCollectionExtensions
    {
        public static object First(this ItemCollection collection)
        {
            return collection.Cast<object>().First();
        }

        public static object Last(this ItemCollection collection)
        {
            return collection.Cast<object>().Last();
        }
    }
}
