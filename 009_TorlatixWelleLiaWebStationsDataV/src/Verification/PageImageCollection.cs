using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;

namespace Torlatix.WelleLia.WebStations.DataVerification.Verification {
    /// <summary>
    /// This class manages page images of the current task, makes sure that there is no redundant data to downlaod between transitions from one task to another
    /// </summary>
    public class PageImageCollection {
        /// <summary>
        /// Chooses which of the two stores GetPageImage reads from; changing it does not reload or
        /// clear anything.
        /// </summary>
        public bool ShouldUseColorImages {
            get { return _shouldUseColorImages; }
            set { _shouldUseColorImages = value; }
        }

        /// <summary>
        /// Adds page image to the storage
        /// </summary>
        /// <param name="pageImage">page image</param>
        /// <param name="isColorPage">whether the image is a color one</param>
        public void AddPageImage(PageImage pageImage, bool isColorPage) {
            Assertions.ArgumentNotNull(pageImage != null);
            if (isColorPage) {
                // A second image with the same Id replaces the earlier one in that store.
                _colorPageImages[pageImage.Id] = pageImage;
            } else {
                _blackWhitePageImages[pageImage.Id] = pageImage;
            }
        }

        /// <summary>
        /// Recieves information about the speicified image 
        /// </summary>
        /// <param name="pageId">Page identifier</param>
        public PageImage GetPageImage(string pageId) {
            PageImage pageImage;
            // There is no fallback to the other colour mode: if only a black and white image is
            // stored and colour is selected, null is returned.
            if (_shouldUseColorImages && _colorPageImages.TryGetValue(pageId, out pageImage)) {
                return pageImage;
            }
            if (!_shouldUseColorImages && _blackWhitePageImages.TryGetValue(pageId, out pageImage)) {
                return pageImage;
            }
            return null;
        }

        Dictionary<string, PageImage> _blackWhitePageImages = new Dictionary<string, PageImage>();
        Dictionary<string, PageImage> _colorPageImages = new Dictionary<string, PageImage>();
        bool _shouldUseColorImages;
    }

    /// <summary>
    /// This class represents a page image
    /// </summary>
    public class PageImage {
        public PageImage(string pageId, Stream stream) {
            Assertions.ArgumentValid(!String.IsNullOrEmpty(pageId));
            _pageId = pageId;

            Assertions.ArgumentNotNull(stream != null);
            // The length is cast to int, so the stream must be seekable and must report its
            // length.
            int streamLength = (int)stream.Length;
            Assertions.ArgumentValid(streamLength > 0);
            _pngImage = new byte[streamLength];

            int bytesLeft = streamLength;
            int offset = 0;
            while (bytesLeft > 0) {
                int result = stream.Read(_pngImage, offset, bytesLeft);
                // If the stream ends early, the rest of the buffer stays zero-filled and the
                // constructor returns without an error.
                if (result == 0) {
                    return;
                }
                offset += result;
                bytesLeft -= result;
            }
        }

        public string Id {
            get { return _pageId; }
        }

        public byte[] PngImage {
            get { return _pngImage; }
        }

        public Size Size {
            get { return _pageSize; }
            set { _pageSize = value; }
        }

        string _pageId;
        byte[] _pngImage;
        /// <summary>
        /// Size.Empty until a caller sets the real page size.
        /// </summary>
        Size _pageSize = Size.Empty;
    }
}
