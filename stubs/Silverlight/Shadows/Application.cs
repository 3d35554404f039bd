// Compile-level stand-in, linked into each Silverlight app project (not compiled into the stand-in assembly):
// gives System.Windows.Application the Silverlight members (RootVisual, Host, UnhandledException) by deriving
// from the stand-in's SilverlightApplicationBase. It shadows WPF's Application inside the app (warning CS0436).
namespace System.Windows
{
    public class Application : System.Windows.Interop.SilverlightApplicationBase
    {
    }
}
