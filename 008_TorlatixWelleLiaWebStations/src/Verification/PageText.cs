/*
 * Holds the words recognised on one page, together with the page id.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class PageText
    {
        private int _pageId;
        private PageWord[] _words;

        /// <summary>
        /// The words array is required and is stored as passed; WordCount reads its length.
        /// </summary>
        public PageText(int pageId, PageWord[] words)
        {
            _pageId = pageId;
            Assertions.ArgumentNotNull(words != null);
            _words = words;
        }

        public int PageId
        {
            get
            {
                return _pageId;
            }
        }

        public System.Collections.Generic.IEnumerable<PageWord> Words
        {
            get
            {
                return _words;
            }
        }

        public int WordCount
        {
            get
            {
                return _words.Length;
            }
        }
    }
}
