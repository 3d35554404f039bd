// Compile-level stand-in for Silverlight's System.Windows.Controls.ContentChangedEventHandler.
namespace System.Windows.Controls
{
    public delegate void ContentChangedEventHandler(object sender, ContentChangedEventArgs e);
}
