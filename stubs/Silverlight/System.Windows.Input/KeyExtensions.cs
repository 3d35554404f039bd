// Compile-level stand-in for Silverlight's Key.Alt (WPF names the two Alt keys LeftAlt and RightAlt; Silverlight
// reports either as Alt, which here is LeftAlt).
using System;
using System.Windows.Input;

namespace System.Windows.Input
{
    public static class KeyExtensions
    {
        extension(Key)
        {
            public static Key Alt
            {
                get { return Key.LeftAlt; }
            }
        }
    }
}
