// Compile-level stand-in for the Silverlight form FocusManager.GetFocusedElement() (no argument): the element
// that has keyboard focus.
using System;
using System.Windows;
using System.Windows.Input;

namespace System.Windows.Input
{
    public static class FocusManagerExtensions
    {
        extension(FocusManager)
        {
            public static object GetFocusedElement()
            {
                return Keyboard.FocusedElement;
            }
        }
    }
}
