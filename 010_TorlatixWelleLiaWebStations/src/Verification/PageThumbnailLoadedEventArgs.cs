/*
 * Carries a loaded page thumbnail to request completion handlers, together with the error passed
 * on to the base request result.
 */
using System;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class PageThumbnailLoadedEventArgs : RequestCompletedEventArgs {
        private PageImage _pageThumbnail;

        public PageThumbnailLoadedEventArgs(PageImage pageThumbnail, Exception error)
            : base(error) {
            _pageThumbnail = pageThumbnail;
        }

        public PageImage PageThumbnail {
            get { return _pageThumbnail; }
        }
    }
}
