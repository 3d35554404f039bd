// Compile-level stand-in, linked into each Silverlight app project (not compiled into the stand-in assembly):
// Silverlight's RichTextBox (Blocks, ContentStart, ContentEnd, ContentChanged), with its body in the stand-in's
// SilverlightRichTextBox. It shadows WPF's RichTextBox inside the app's C# code (warning CS0436); a RichTextBox
// written in XAML is still WPF's.
namespace System.Windows.Controls
{
    public class RichTextBox : SilverlightRichTextBox
    {
    }
}
