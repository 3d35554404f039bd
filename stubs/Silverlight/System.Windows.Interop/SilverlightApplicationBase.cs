// Compile-level stand-in: the members of the Silverlight plug-in's Application that WPF's Application lacks
// (RootVisual, Host, UnhandledException). Each Silverlight app project links Shadows/Application.cs, which makes
// System.Windows.Application derive from this class, so App code that says RootVisual or UnhandledException compiles.
using System;
using System.Windows.Threading;

namespace System.Windows.Interop
{
    public class SilverlightApplicationBase : global::System.Windows.Application
    {
        private UIElement _rootVisual;
        private readonly SilverlightHost _host = new SilverlightHost();

        public SilverlightApplicationBase()
        {
            DispatcherUnhandledException += OnDispatcherUnhandledException;
        }

        public static new SilverlightApplicationBase Current
        {
            get { return global::System.Windows.Application.Current as SilverlightApplicationBase; }
        }

        /// <summary>The plug-in's root visual; as in the plug-in, only the first value set is kept.</summary>
        public UIElement RootVisual
        {
            get { return _rootVisual; }
            set
            {
                if (_rootVisual != null)
                    return;
                _rootVisual = value;
                if (MainWindow != null)
                    MainWindow.Content = value;
            }
        }

        public SilverlightHost Host
        {
            get { return _host; }
        }

        public event EventHandler<ApplicationUnhandledExceptionEventArgs> UnhandledException;

        private void OnDispatcherUnhandledException(object sender, DispatcherUnhandledExceptionEventArgs e)
        {
            ApplicationUnhandledExceptionEventArgs args = new ApplicationUnhandledExceptionEventArgs(e.Exception, false);
            EventHandler<ApplicationUnhandledExceptionEventArgs> handler = UnhandledException;
            if (handler != null)
                handler(this, args);
            e.Handled = args.Handled;
        }
    }
}
