// Compile-level stand-in for the Silverlight plug-in's System.Windows.Controls.SaveFileDialog. No user is here to
// pick a file: ShowDialog() returns false, as when the user cancels, and OpenFile() has no file to create.
using System;
using System.IO;

namespace System.Windows.Controls
{
    public sealed class SaveFileDialog
    {
        public string Filter { get; set; }

        public string DefaultExt { get; set; }

        public bool? ShowDialog()
        {
            return false;
        }

        public Stream OpenFile()
        {
            throw new InvalidOperationException("No file was selected.");
        }
    }
}
