// Compile-level stand-in for the Silverlight plug-in's System.Windows.Controls.OpenFileDialog. No user is here to
// pick files: ShowDialog() takes the paths set in NextFileNames (the user's choice; used once) and returns true,
// or returns false (cancelled) when none is set.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace System.Windows.Controls
{
    public sealed class OpenFileDialog
    {
        private FileInfo[] _files = new FileInfo[0];

        /// <summary>The paths the user picks at the next ShowDialog().</summary>
        public static string[] NextFileNames { get; set; }

        public string Filter { get; set; }

        public int FilterIndex { get; set; }

        public bool Multiselect { get; set; }

        public FileInfo File
        {
            get { return _files.FirstOrDefault(); }
        }

        public IEnumerable<FileInfo> Files
        {
            get { return _files; }
        }

        public bool? ShowDialog()
        {
            string[] names = NextFileNames;
            NextFileNames = null;
            if (names == null || names.Length == 0)
                return false;
            _files = (Multiselect ? names : names.Take(1)).Select(n => new FileInfo(n)).ToArray();
            return true;
        }

        public Stream OpenFile()
        {
            if (File == null)
                throw new InvalidOperationException("No file was selected.");
            return File.OpenRead();
        }
    }
}
