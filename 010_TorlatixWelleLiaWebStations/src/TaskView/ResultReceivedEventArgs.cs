/*
 * Pairs an error, kept by the base class, with a result of any type T. The result is stored as
 * given, with no check against the error.
 */
using System;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ResultReceivedEventArgs<T> : RequestCompletedEventArgs
    {
        private T _result;

        public ResultReceivedEventArgs(Exception error, T result)
            : base(error)
        {
            _result = result;
        }

        public T Result
        {
            get
            {
                return _result;
            }
        }
    }
}
