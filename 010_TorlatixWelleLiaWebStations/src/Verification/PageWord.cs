/*
 * Holds a word's text together with the rectangle that encloses it on the page.
 */
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class PageWord {
        private string _text;
        private Rect _circumscribedRectangle;

        public PageWord(string text, Rect circumscribedRectangle) {
            _circumscribedRectangle = circumscribedRectangle;
            // Null or empty text fails the assertion; the rectangle is stored without any check.
            Assertions.ArgumentValid(!string.IsNullOrEmpty(text));
            _text = text;
        }

        public string Text { get { return _text; } }

        public Rect CircumscribedRectangle { get { return _circumscribedRectangle; } }
    }
}
