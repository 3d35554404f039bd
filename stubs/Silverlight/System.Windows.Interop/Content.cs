// Compile-level stand-in for the Silverlight plug-in's System.Windows.Interop.Content (the plug-in's display area).
using System;

namespace System.Windows.Interop
{
    public sealed class Content
    {
        public Content()
        {
            ActualWidth = 1024;
            ActualHeight = 768;
            ZoomFactor = 1.0;
        }

        public double ActualWidth { get; set; }

        public double ActualHeight { get; set; }

        public double ZoomFactor { get; set; }

        public bool IsFullScreen { get; set; }

        public event EventHandler Resized;

        public event EventHandler FullScreenChanged;

        public event EventHandler Zoomed;
    }
}
