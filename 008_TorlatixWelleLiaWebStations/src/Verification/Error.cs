/*
 * Holds one rule error as a read-only value: its criticality, rule type, message, and the document
 * field paths for its context, its focus and the fields it involves. Every value is set once in
 * the constructor and exposed through getter-only properties.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class Error
    {
        private RuleErrorCriticality _criticality;
        private RuleType _type;
        private string _message;
        private DocumentFieldPath _contextFieldPath;
        private DocumentFieldPath _focusedFieldPath;
        private List<DocumentFieldPath> _errorFieldPaths;

        public RuleErrorCriticality Criticality
        {
            get { return _criticality; }
        }
        public RuleType Type
        {
            get { return _type; }
        }
        public string Message
        {
            get { return _message; }
        }
        public DocumentFieldPath ContextFieldPath
        {
            get { return _contextFieldPath; }
        }
        public DocumentFieldPath FocusedFieldPath
        {
            get { return _focusedFieldPath; }
        }
        /// <summary>
        /// The stored list is exposed as IEnumerable, so callers can enumerate it but cannot add to
        /// it through this property.
        /// </summary>
        public IEnumerable<DocumentFieldPath> ErrorFieldPaths
        {
            get { return _errorFieldPaths; }
        }

        /// <summary>
        /// Message and all three path arguments are asserted non-null, while criticality and type
        /// are taken as given.
        /// </summary>
        public Error(RuleErrorCriticality criticality, RuleType type, string message, DocumentFieldPath contextFieldPath, DocumentFieldPath focusedFieldPath, IEnumerable<DocumentFieldPath> errorFieldPaths)
        {
            _criticality = criticality;
            _type = type;

            Assertions.ArgumentNotNull(message != null);
            _message = message;

            Assertions.ArgumentNotNull(contextFieldPath != null);
            _contextFieldPath = contextFieldPath;

            Assertions.ArgumentNotNull(focusedFieldPath != null);
            _focusedFieldPath = focusedFieldPath;

            Assertions.ArgumentNotNull(errorFieldPaths != null);
            // The sequence is copied into a new list, so later changes to the caller's collection
            // do not alter this error.
            _errorFieldPaths = new List<DocumentFieldPath>(errorFieldPaths);
        }
    }
}
