// Compile-level stand-in for Silverlight's TextSelection.Insert(Inline): the inline replaces the selected content.
using System;
using System.Windows.Documents;

namespace System.Windows.Documents
{
    public static class TextSelectionExtensions
    {
        public static void Insert(this TextSelection selection, Inline inline)
        {
            if (inline == null)
                throw new ArgumentNullException("inline");
            selection.Text = string.Empty;
            // A Span built at a position inserts itself, with the inline as its child, into the document there.
            Span holder = new Span(inline, selection.Start);
            selection.Select(holder.ElementEnd, holder.ElementEnd);
        }
    }
}
