// Compile-level stand-in for Silverlight's System.Windows.Controls.ContentChangedEventArgs (RichTextBox.ContentChanged).
using System;

namespace System.Windows.Controls
{
    /// <summary>
    /// SilverlightRichTextBox passes WPF's TextChanged event here, so RoutedEvent names that event.
    /// </summary>
    public class ContentChangedEventArgs : RoutedEventArgs
    {
        public ContentChangedEventArgs()
        {
        }

        public ContentChangedEventArgs(RoutedEvent routedEvent, object source) : base(routedEvent, source)
        {
        }
    }
}
