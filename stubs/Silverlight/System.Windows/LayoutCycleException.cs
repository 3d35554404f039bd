// Compile-level stand-in for the Silverlight plug-in's System.Windows.LayoutCycleException.
using System;

namespace System.Windows
{
    /// <summary>
    /// WPF's layout never throws this stub type, unlike Silverlight's on a layout cycle.
    /// </summary>
    public class LayoutCycleException : Exception
    {
        public LayoutCycleException()
        {
        }

        public LayoutCycleException(string message) : base(message)
        {
        }

        public LayoutCycleException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
