/*
 * Event data for a finished request. A null error means success, which is exactly what
 * IsSuccessful reports.
 */
using System;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class RequestCompletedEventArgs : EventArgs
    {
        Exception _error;

        public RequestCompletedEventArgs(Exception error)
        {
            _error = error;
        }

        public bool IsSuccessful
        {
            get { return _error == null; }
        }

        public Exception Error
        {
            get { return _error; }
        }
    }
}
