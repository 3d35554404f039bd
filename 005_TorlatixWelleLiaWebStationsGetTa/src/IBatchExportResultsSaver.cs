/*
 * Declares saving of exported result files by name and bytes, bracketed by start and stop calls.
 */
using System;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public interface IBatchExportResultsSaver : IDisposable
    {
        void StartSaving();

        void SaveNewFile(string fileName, byte[] bytes);

        void StopSaving();
    }
}
