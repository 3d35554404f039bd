// Compile-level stand-in for Silverlight's Cursors.Eraser, which WPF lacks; the nearest WPF cursor stands for it.
using System;
using System.Windows.Input;

namespace System.Windows.Input
{
    public static class CursorsExtensions
    {
        extension(Cursors)
        {
            public static Cursor Eraser
            {
                get { return Cursors.Cross; }
            }
        }
    }
}
