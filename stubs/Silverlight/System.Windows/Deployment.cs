// Compile-level stand-in for the Silverlight plug-in's System.Windows.Deployment (Current and its Dispatcher).
using System;
using System.Windows.Threading;

namespace System.Windows
{
    public sealed class Deployment : DependencyObject
    {
        private static Deployment _current;

        public static Deployment Current
        {
            get
            {
                if (_current == null)
                    _current = new Deployment();
                return _current;
            }
        }
    }
}
