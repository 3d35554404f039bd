/*
 * Requests one page image by identifier from the server as a POST. When the response arrives, it
 * builds a PageImage from the response stream, stores it in the current task's page images on the
 * dispatcher, then raises PageImageLoaded. The request body carries the page, its modification and
 * a stream name picked from the redaction flag and the color choice. A failed response is retried
 * a bounded number of times, then a PageImageLoadingException naming the page and task is thrown.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
    using System;
    using System.IO;
    using System.Net;
    using System.Threading;

    using Resources;

    /// <summary>
    /// Loads page image from a server.
    /// </summary>
    public class LoadPageImageRequest : PostRequestBase
    {
        /// <summary>
        /// Retries allowed after the first failure; with 3, a page can be requested up to four
        /// times in all.
        /// </summary>
        private const int MaxAttemptCount = 3;
        private const int DelayBetweenAttemptsInMilliseconds = 300;

        private static readonly string BlackWhitePageImageStreamName;
        private static readonly string ColorPageImageStreamName;
        private static readonly string RedactedBlackWhitePageImageStreamName;
        private static readonly string RedactedColorPageImageStreamName;

        private string _pageId;
        private bool _shouldUseColorImages;
        private int _failedAttemptCount;

        static LoadPageImageRequest()
        {
            BlackWhitePageImageStreamName = NonLocalizedStrings.BlackWhitePageImageStreamName;
            RedactedBlackWhitePageImageStreamName = NonLocalizedStrings.RedactedBlackWhitePageImageStreamName;
            ColorPageImageStreamName = NonLocalizedStrings.ColorPageImageStreamName;
            RedactedColorPageImageStreamName = NonLocalizedStrings.RedactedColorPageImageStreamName;
        }

        /// <summary>
        /// Initializes a new instance of the LoadPageImageRequest class with required parameters.
        /// </summary>
        /// <param name="pageId">An identifier of a page image which should be loaded.</param>
        public LoadPageImageRequest(string pageId)
        {
            Assertions.ArgumentValid(!String.IsNullOrEmpty(pageId));

            _pageId = pageId;
            // The color preference is read once here, so the stream named in the request and the
            // flag passed when the image is stored always agree.
            _shouldUseColorImages = App.CurrentTask.PageImages.ShouldUseColorImages;
        }

        /// <summary>
        /// Page image is loaded.
        /// </summary>
        public event EventHandler<LoadPageImageEventArgs> PageImageLoaded;

        /// <inheritdoc />
        protected override string getRequestContentType()
        {
            return NonLocalizedStrings.DefaultContentType;
        }

        /// <inheritdoc />
        protected override void writeToRequestStream(StreamWriter writer)
        {
            PageInformation pageInfo = App.CurrentTask.GetPageInformation(_pageId);
            // When areas without verification data are hidden, "0" is sent in place of the page's
            // own modification.
            string pageModificationForRequest = App.CurrentTask.TaskInformation.HideAreaWithoutVerificationData
                                                ? "0"
                                                : pageInfo.PageModification;

            string requestContent = createLoadRequestString(
                                                    "1",
                                                    _pageId,
                                                    pageModificationForRequest,
                                                    getStreamName(pageInfo.HasColorImage));
            writer.Write(requestContent);
        }

        /// <inheritdoc />
        protected override void getResponse(IAsyncResult result)
        {
            try
            {
                WebRequest request = (WebRequest)result.AsyncState;
                PageImage pageImage = null;

                // The PageImage is built while the response stream is open, and both are disposed
                // before work is posted, so only the finished PageImage crosses threads.
                using (WebResponse response = request.EndGetResponse(result))
                using (Stream responseStream = response.GetResponseStream())
                {
                    pageImage = new PageImage(_pageId, responseStream);
                }

                // Storing runs before PageImageLoaded on the dispatcher thread, so handlers find
                // the image already in the store.
                App.CurrentDispatcher.BeginInvoke(
                    () =>
                    {
                        App.CurrentTask.PageImages.AddPageImage(pageImage, _shouldUseColorImages);

                        if (PageImageLoaded != null)
                        {
                            PageImageLoaded(this, new LoadPageImageEventArgs(pageImage));
                        }
                    });
            }
            catch (Exception e)
            {
                // Failures one to three raise the count to 1, 2 and 3, and each reissues the
                // request after 300 ms; the fourth finds the count at 3 and throws.
                if (_failedAttemptCount < MaxAttemptCount)
                {
                    _failedAttemptCount++;
                    Thread.Sleep(DelayBetweenAttemptsInMilliseconds);
                    // The pause blocks the callback thread; the new attempt is started through
                    // DoRequest on the dispatcher.
                    App.CurrentDispatcher.BeginInvoke(() => DoRequest());
                    return;
                }

                throw new PageImageLoadingException("PageId = " + _pageId + Environment.NewLine +
                                                    "TaskId = " + App.CurrentTask.TaskInformation.TaskId,
                                                    e);
            }
        }

        /// <summary>
        /// The redaction flag picks the redacted or plain pair; within it, color is used only when
        /// both the preference and the page's color image are true, so preference on but page
        /// without color gives black-white.
        /// </summary>
        private string getStreamName(bool hasPageColorImage)
        {
            if (App.CurrentTask.TaskInformation.HideAreaWithoutVerificationData)
            {
                if (!_shouldUseColorImages || !hasPageColorImage)
                {
                    return RedactedBlackWhitePageImageStreamName;
                }
                return RedactedColorPageImageStreamName;
            }

            if (!_shouldUseColorImages || !hasPageColorImage)
            {
                return BlackWhitePageImageStreamName;
            }
            return ColorPageImageStreamName;
        }
    }
}
