// Compile-level stand-in for the Silverlight plug-in's System.Windows.Controls.OpenFileDialog. No user is here to
// pick files: ShowDialog() returns false, as when the user cancels, and no file is selected.
using System;
using System.Collections.Generic;
using System.IO;

namespace System.Windows.Controls
{
    public sealed class OpenFileDialog
    {
        public string Filter { get; set; }

        public bool Multiselect { get; set; }

        public FileInfo File
        {
            get { return null; }
        }

        public IEnumerable<FileInfo> Files
        {
            get { return new FileInfo[0]; }
        }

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
