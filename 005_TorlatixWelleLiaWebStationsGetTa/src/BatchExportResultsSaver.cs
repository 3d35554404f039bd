/*
 * Writes files handed to it one at a time into a single zip archive at the location the user
 * picked in a save dialog. StartSaving must run first, since it opens the file and the zip stream
 * that SaveNewFile writes into. StopSaving then closes both and hides the waiting window, and
 * Dispose releases whichever streams were opened.
 */
using System;
using System.Text;

using Ionic.Zip;
using Ionic.Zlib;

using System.Windows.Controls;
using System.IO;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    class BatchExportResultsSaver : IBatchExportResultsSaver, IDisposable
    {
        private SaveFileDialog fileDialog;
        private Stream fileStream;
        private ZipOutputStream zipStream;

        public BatchExportResultsSaver(SaveFileDialog _fileDialog)
        {
            fileDialog = _fileDialog;
        }

        public virtual void StartSaving()
        {
            fileStream = fileDialog.OpenFile();
            // The true argument leaves the file stream open when the zip stream closes, which is
            // why StopSaving and Dispose close the file stream themselves.
            zipStream = new ZipOutputStream(fileStream, true);
            zipStream.CompressionLevel = Ionic.Zlib.CompressionLevel.Level3;
            zipStream.AlternateEncoding = Encoding.UTF8;
            zipStream.AlternateEncodingUsage = ZipOption.Always;
            zipStream.EnableZip64 = Zip64Option.Never;
        }

        public virtual void SaveNewFile(string fileName, byte[] bytes)
        {
            string entryFileName = fileName;
            //автокорректировка fileName со стороны компонента Zip была признана бесполезной
            
            ZipEntry entry = zipStream.PutNextEntry(entryFileName);
            entry.CreationTime = DateTime.Now;

            zipStream.Write(bytes, 0, bytes.Length);  
        }

        public virtual void StopSaving()
        {
            zipStream.Close();
            fileStream.Close();

            App.HideWaitingWindow(false);
        }

        public virtual void Dispose()
        {
            if (zipStream != null)
                zipStream.Dispose();

            if (fileStream != null)
                fileStream.Dispose();

            App.HideWaitingWindow(false);
        }
    }
}
