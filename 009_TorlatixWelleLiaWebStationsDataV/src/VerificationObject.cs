using System;
using System.Windows;
namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// The class contains the single field data:
    ///     - Field name
    ///     - Reference
    ///     - State
    /// This class is the base for each kind of verifyable fields
    /// </summary>
    public abstract class VerificationObject {
        /// <summary>
        /// The event handler whoch should be subscribed to be noticed when the object's state is changed
        /// </summary>
        public event EventHandler<ObjectStateChangedEventArgs> VerificationObjectStateChanged;

        /// <summary>
        /// Direct access to the object's state
        /// </summary>
        public VerificationObjectState State {
            get { return _state; }
            set {
                // Setting the same state again raises no event.
                if (_state == value) {
                    return;
                }
                if (VerificationObjectStateChanged != null) {
                    // Handlers run before the field changes, so during the event State still
                    // returns the old value; the new one is in the event arguments.
                    VerificationObjectStateChanged(this, new ObjectStateChangedEventArgs(_state, value));
                }
                _state = value;
            }
        }

        /// <summary>
        /// Direct access to the object's field name
        /// </summary>
        public string FieldName {
            get { return _fieldName; }
        }
        /// <summary>
        /// Direct access to the object's reference
        /// </summary>
        public string ReferenceString {
            get { return _referenceString; }
        }

        protected string _fieldName;
        protected string _referenceString;
        protected VerificationObjectState _state;

        /// <summary>
        /// The arguments are stored as given; derived classes do their own checks.
        /// </summary>
        protected VerificationObject(string fieldName, string referenceString, VerificationObjectState state) {
            _fieldName = fieldName;
            _referenceString = referenceString;
            _state = state;
        }
    }
}
