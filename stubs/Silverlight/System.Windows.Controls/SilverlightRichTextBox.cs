// Compile-level stand-in: the members of Silverlight's RichTextBox that WPF's lacks (Blocks, ContentStart,
// ContentEnd, ContentChanged). Each Silverlight app project links Shadows/RichTextBox.cs, which names this class
// RichTextBox inside the app, so classes deriving from RichTextBox get these members.
using System;
using System.Windows.Documents;

namespace System.Windows.Controls
{
    public class SilverlightRichTextBox : RichTextBox
    {
        public SilverlightRichTextBox()
        {
            TextChanged += (sender, e) => OnContentChanged(new ContentChangedEventArgs(e.RoutedEvent, this));
        }

        public SilverlightBlockCollection Blocks
        {
            get { return new SilverlightBlockCollection(Document.Blocks); }
        }

        public TextPointer ContentStart
        {
            get { return Document.ContentStart; }
        }

        public TextPointer ContentEnd
        {
            get { return Document.ContentEnd; }
        }

        public event ContentChangedEventHandler ContentChanged;

        protected virtual void OnContentChanged(ContentChangedEventArgs e)
        {
            ContentChangedEventHandler handler = ContentChanged;
            if (handler != null)
                handler(this, e);
        }
    }
}
