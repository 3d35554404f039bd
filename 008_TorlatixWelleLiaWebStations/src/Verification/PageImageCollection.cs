/*
 * Caches page images by page id in separate black-and-white and color tables. It also keeps
 * template images, looked up by template, section and page index, plus per-page color flags and
 * per-template processed flags. A page shows in color if the user setting forces color, else if
 * its per-page flag says so; otherwise it shows black-and-white. GetPageImage returns only an
 * image of the chosen kind. Apart from this, a dispatcher timer runs queued picture-showing
 * callbacks one at a time, at least 50 ms apart, and pauses while RequestProcessing is set.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class PageImageCollection
    {
        public delegate void DelayedShowingPictureDelegate();

        private System.Collections.Generic.Dictionary<int, PageImage> _blackWhitePageImages = new Dictionary<int, PageImage>();
        private System.Collections.Generic.Dictionary<int, PageImage> _colorPageImages = new Dictionary<int, PageImage>();
        private System.Collections.Generic.Dictionary<int, bool> _shouldShowColorPageImageForPage = new Dictionary<int, bool>();
        private System.Collections.Generic.List<PageImage> _templateImages = new List<PageImage>();
        private System.Collections.Generic.Dictionary<int, bool> _templateImagesProcessed = new Dictionary<int, bool>();

        /// <summary>
        /// While true, each timer tick re-arms the timer and runs nothing, so queued callbacks wait
        /// until it is cleared.
        /// </summary>
        public bool RequestProcessing;

        private List<DelayedShowingPictureDelegate> delayedShowingPictureMethods = new List<DelayedShowingPictureDelegate>();

        private System.Windows.Threading.DispatcherTimer showPictureTimer = new System.Windows.Threading.DispatcherTimer();

        public PageImageCollection()
        {
            showPictureTimer.Interval = TimeSpan.FromMilliseconds(50);
            showPictureTimer.Tick += new EventHandler(delayedShowPicture);
        }

        public void AddDelayedShowingPicture(DelayedShowingPictureDelegate method)
        {
            // Stopping and starting restarts the 50 ms wait, so while callbacks keep arriving
            // within 50 ms of each other, none of them runs.
            showPictureTimer.Stop();
            delayedShowingPictureMethods.Add(method);
            showPictureTimer.Start();
        }

        public void ResetDelayedShowingPicture()
        {
            showPictureTimer.Stop();
            // Drops every queued callback without running it.
            delayedShowingPictureMethods.Clear();
        }

        private void delayedShowPicture(object sender, EventArgs e)
        {
            showPictureTimer.Stop();

            if (RequestProcessing)
            {
                showPictureTimer.Start();
                return;
            }

            // Callbacks run oldest first, one per tick. An exception is logged and the callback is
            // still removed, so a failing callback is not retried.
            try
            {
                delayedShowingPictureMethods[0].Invoke();
            }
            catch (Exception ex)
            {
                ApplicationLogger.WriteExceptionToLog(ex);
            }

            delayedShowingPictureMethods.RemoveAt(0);

            // The timer is re-armed only while callbacks remain, so three queued callbacks run on
            // three ticks about 50 ms apart.
            if (delayedShowingPictureMethods.Count > 0)
                showPictureTimer.Start();
        }

        public void AddPageImage(PageImage pageImage, bool isColorImage)
        {
            Assertions.ArgumentNotNull(pageImage != null);
            // A second image with the same Id and kind replaces the first.
            if (isColorImage)
                _colorPageImages[pageImage.Id] = pageImage;
            else
                _blackWhitePageImages[pageImage.Id] = pageImage;
        }

        public PageImage GetPageImage(int pageId)
        {
            try
            {
                // Any exception from the lookup is logged and returned as null, the same as a
                // missing image.
                PageImage pageImage = getPageImage(pageId);
                if (pageImage != null)
                    return pageImage;
                else
                    return null;
            }
            catch (Exception exp)
            {
                ApplicationLogger.WriteExceptionToLog(exp);
                return null;
            }
        }

        public void AddTemplateImage(PageImage templateImage)
        {
            Assertions.ArgumentNotNull(templateImage != null);
            // Duplicates are kept, and GetTemplateImage returns the earliest added match.
            _templateImages.Add(templateImage);
        }

        public PageImage GetTemplateImage(int templateId, int sectionId, int pageIndex)
        {
            // Any negative id or index yields null without a search.
            if (templateId < 0 || sectionId < 0 || pageIndex < 0)
                return null;

            foreach (PageImage i in _templateImages)
                if (i.TemplateId == templateId && i.SectionId == sectionId && i.PageIndex == pageIndex)
                    return i;

            return null;
        }

        public void SetTemplateImagesProcessed(int templateId)
        {
            _templateImagesProcessed[templateId] = true;
        }

        public bool IsTemplateImagesProcessed(int templateId)
        {
            bool result;
            if (_templateImagesProcessed.TryGetValue(templateId, out result))
                return result;

            return false;
        }

        public void Clear()
        {
            // Empties the image caches and flags but leaves the delayed-callback queue and the
            // timer as they are.
            _shouldShowColorPageImageForPage.Clear();
            _blackWhitePageImages.Clear();
            _colorPageImages.Clear();
            _templateImages.Clear();
            _templateImagesProcessed.Clear();
        }

        public bool GetShowInColorForPage(int pageId)
        {
            // The user setting overrides the per-page flag, and a page with no flag shows
            // black-and-white.
            if (App.CurrentUserSettings.AlwaysShowColorPageImages)
                return true;

            bool showColor;
            if (_shouldShowColorPageImageForPage.TryGetValue(pageId, out showColor))
                return showColor;
            return false;
        }

        public void SetShowInColorForPage(int pageId, bool shouldShowColorPageImage)
        {
            _shouldShowColorPageImageForPage[pageId] = shouldShowColorPageImage;
        }

        private PageImage getPageImage(int pageId)
        {
            bool shouldShowColorPageImage = this.shouldShowColorPageImage(pageId);
            PageImage result;
            // There is no fallback between kinds: if color is chosen and only a black-and-white
            // image is stored for the page, the result is null.
            if (shouldShowColorPageImage && _colorPageImages.TryGetValue(pageId, out result))
                return result;
            if (!shouldShowColorPageImage && _blackWhitePageImages.TryGetValue(pageId, out result))
                return result;
            return null;
        }

        private bool shouldShowColorPageImage(int pageId)
        {
            if (App.CurrentUserSettings.AlwaysShowColorPageImages)
                return true;

            bool showColor;
            if (_shouldShowColorPageImageForPage.TryGetValue(pageId, out showColor))
                return showColor;
            return false;
        }
    }
}
