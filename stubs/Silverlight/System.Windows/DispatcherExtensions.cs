// Compile-level stand-in for Silverlight's Dispatcher.BeginInvoke(Action), which takes an anonymous method
// (delegate { ... }) that WPF's BeginInvoke(Delegate, params object[]) cannot take.
using System;
using System.Windows.Threading;

namespace System.Windows
{
    public static class DispatcherExtensions
    {
        public static DispatcherOperation BeginInvoke(this Dispatcher dispatcher, Action action)
        {
            return dispatcher.BeginInvoke((Delegate)action);
        }
    }
}
