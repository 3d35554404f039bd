using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Provides information about a completed request.
  /// </summary>
  public class RequestCompletedEventArgs : EventArgs
  {
    /// <summary>
    /// Null when the request succeeded.
    /// </summary>
    private Exception _error;

    /// <summary>
    /// Initializes a new instance of the <see cref="RequestCompletedEventArgs"/> class.
    /// </summary>
    /// <param name="error">The error that occured during the operation.</param>
    public RequestCompletedEventArgs(Exception error)
    {
      _error = error;
    }

    /// <summary>
    /// Gets the value indicating whether the request completed without an error.
    /// </summary>
    public bool IsSuccessful
    {
      // Success is defined only by the absence of an error; a result may still be null.
      get { return _error == null; }
    }

    /// <summary>
    /// Gets the error that occured during the operation.
    /// </summary>
    public Exception Error
    {
      get { return _error; }
    }
  }
}
