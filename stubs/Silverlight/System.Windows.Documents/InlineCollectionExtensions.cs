// Compile-level stand-in for Silverlight's InlineCollection.RemoveAt(int), which WPF's InlineCollection lacks.
using System;
using System.Linq;
using System.Windows.Documents;

namespace System.Windows.Documents
{
    public static class InlineCollectionExtensions
    {
        public static void RemoveAt(this InlineCollection inlines, int index)
        {
            inlines.Remove(inlines.ElementAt(index));
        }
    }
}
