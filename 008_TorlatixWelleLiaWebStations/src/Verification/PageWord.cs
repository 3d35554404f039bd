/*
 * Pairs a word's non-empty text with the rectangle enclosing it on the page; both values are
 * read-only after construction.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    using System.Windows;

    public class PageWord
    {
        private string _text;
        private Rect _circumscribedRectangle;

        public PageWord(string text, Rect circumscribedRectangle)
        {
            _circumscribedRectangle = circumscribedRectangle;
            // Null or empty text fails this assertion.
            Assertions.ArgumentValid(!string.IsNullOrEmpty(text));
            _text = text;
        }

        public string Text
        {
            get
            {
                return _text;
            }
        }

        public Rect CircumscribedRectangle
        {
            get
            {
                return _circumscribedRectangle;
            }
        }
    }
}
