/*
 * Holds one checkmark's name, page location, reference and verification flag, plus its checked
 * value. The value at construction is kept as the original, so Undo can restore it after edits
 * through IsChecked.
 */
using System.Windows;
namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// Represents a single check mark
    /// </summary>
    public class CheckmarkObject {

        public CheckmarkObject(string name, bool isChecked, string pageId, Rect coordinates, string referenceString, bool isVerified) {
            Assertions.ArgumentValid(!string.IsNullOrEmpty(name));
            Assertions.ArgumentValid(!string.IsNullOrEmpty(pageId));

            _name = name;
            _isChecked = isChecked;
            // Snapshot of the initial value. IsChecked can change later, but _originalValue never
            // does, so Undo always returns to the constructed state.
            _originalValue = isChecked;
            _pageId = pageId;
            _coordinates = coordinates;
            // Only null is rejected here. An empty reference string is accepted, unlike name and
            // pageId.
            Assertions.ArgumentNotNull(referenceString != null);
            _referenceString = referenceString;
            _isVerified = isVerified;
        }

        public string Name {
            get { return _name; }
        }
        public bool IsChecked {
            get { return _isChecked; }
            set { _isChecked = value; }
        }
        public string PageId {
            get { return _pageId; }
        }
        public Rect Coordinates {
            get { return _coordinates; }
        }
        public string ReferenceString {
            get { return _referenceString; }
        }
        public bool IsVerified {
            get { return _isVerified; }
            set { _isVerified = value; }
        }

        /// <summary>
        /// Restores the checked value only. IsVerified keeps whatever was last assigned.
        /// </summary>
        public void Undo() {
            _isChecked = _originalValue;
        }

        string _name;
        bool _isChecked;
        bool _originalValue;
        string _pageId;
        Rect _coordinates;
        string _referenceString;
        bool _isVerified;
    }
}
