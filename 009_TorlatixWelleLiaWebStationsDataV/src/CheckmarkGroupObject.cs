/*
 * Holds one checkbox group for verification: its checkmarks, the page rectangles that show the
 * group in context, the allowed range of checked items and error flags. The constructor checks
 * every input and parses the count limits from strings. After that the data is read-only apart
 * from the State inherited from VerificationObject. GetDocumentName finds the group's document
 * through the page of its first context rectangle.
 */
using System.Windows;
namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// Represents a checkbox group (list of checkboxes)
    /// </summary>
    public class CheckmarkGroupObject : VerificationObject {

        public CheckmarkGroupObject(string fieldName, string referenceString, VerificationObjectState state, CheckmarkObject[] checkmarks, ObjectRectangle[] contextRectangles,
            string minSelectedCount, string maxSelectedCount, bool hasErrors, string doubleVerificationError) : base(fieldName, referenceString, state) {
            // Both arrays must hold at least one element, so later code can index element 0
            // without a length check.
            Assertions.ArgumentValid((checkmarks != null) && (checkmarks.Length > 0));
            _checkmarks = checkmarks;
            Assertions.ArgumentValid((contextRectangles != null) && (contextRectangles.Length > 0));
            _contextRectangles = contextRectangles;
            // The limits arrive as text. int.Parse throws on null or non-numeric input before any
            // range check runs. For example, "2" and "1" parse, but then fail the min <= max check
            // below.
            _minSelectedCount = int.Parse(minSelectedCount);
            Assertions.ArgumentValid(_minSelectedCount >= 0);
            _maxSelectedCount = int.Parse(maxSelectedCount);
            Assertions.ArgumentValid(_maxSelectedCount >= 0);
            Assertions.ArgumentValid(_minSelectedCount <= _maxSelectedCount);
            _hasErrors = hasErrors;
            _doubleVerificationError = doubleVerificationError;
        }

        public CheckmarkObject[] Checkmarks {
            get { return _checkmarks; }
        }
        public ObjectRectangle[] ContextRectangles {
            get { return _contextRectangles; }
        }
        public int MinSelectedCount {
            get { return _minSelectedCount; }
        }
        public int MaxSelectedCount {
            get { return _maxSelectedCount; }
        }
        public bool HasErrors {
            get { return _hasErrors; }
        }
        public string DoubleVerificationError {
            get { return _doubleVerificationError; }
        }

        public string GetDocumentName() {
            try {
                // Only the first context rectangle's page is used. Any exception, for example from
                // a missing current task or unknown page, gives an empty name instead of
                // propagating.
                string pageId = ContextRectangles[0].PageId;
                return App.CurrentTask.GetPageInformation(pageId).DocumentName;
            } catch {
                return string.Empty;
            }
        }

        private CheckmarkObject[] _checkmarks;
        private ObjectRectangle[] _contextRectangles;
        private int _minSelectedCount;
        private int _maxSelectedCount;
        private bool _hasErrors;
        private string _doubleVerificationError;
    }
}
