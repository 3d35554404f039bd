using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Arguments of <see cref="ServerActionRequest.RequestCompleted"/>: the response text of the server action page,
    /// or the error that ended the request.
    /// </summary>
    public class ServerActionRequestCompletedEventArgs : RequestCompletedEventArgs
    {
        private readonly string _result;

        public ServerActionRequestCompletedEventArgs(string result, Exception error)
            : base(error)
        {
            _result = result;
        }

        /// <summary>
        /// Gets the response body; null when the request failed.
        /// </summary>
        public string Result
        {
            get { return _result; }
        }
    }
}
