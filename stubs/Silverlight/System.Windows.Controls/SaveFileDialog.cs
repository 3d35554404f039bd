// Compile-level stand-in for the Silverlight plug-in's System.Windows.Controls.SaveFileDialog. No user is here to
// pick a file: ShowDialog() takes the path set in NextFileName (the user's choice; it is used once) and returns
// true, or returns false (cancelled) when none is set. OpenFile() creates that file.
using System;
using System.IO;

namespace System.Windows.Controls
{
    public sealed class SaveFileDialog
    {
        private string _fileName;

        /// <summary>The path the user picks at the next ShowDialog().</summary>
        public static string NextFileName { get; set; }

        public string Filter { get; set; }

        public int FilterIndex { get; set; }

        public string DefaultExt { get; set; }

        public string DefaultFileName { get; set; }

        public string SafeFileName
        {
            get { return _fileName == null ? string.Empty : Path.GetFileName(_fileName); }
        }

        public bool? ShowDialog()
        {
            _fileName = NextFileName;
            NextFileName = null;
            if (string.IsNullOrEmpty(_fileName))
                return false;
            if (!string.IsNullOrEmpty(DefaultExt) && !Path.HasExtension(_fileName))
                _fileName += "." + DefaultExt.TrimStart('.');
            return true;
        }

        public Stream OpenFile()
        {
            if (_fileName == null)
                throw new InvalidOperationException("No file was selected.");
            return new FileStream(_fileName, FileMode.Create, FileAccess.ReadWrite);
        }
    }
}
