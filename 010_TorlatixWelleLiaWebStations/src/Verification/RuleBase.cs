/*
 * Base for verification rules. Subclasses implement DoCheck and report results through SetError
 * and ClearError, which flag a change only when the error state really differs. Check runs
 * DoCheck, raises ErrorChanged if the error changed and FieldValueChanged if the subclass set
 * FieldValueHasChanges, then resets both flags so each change is reported once.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Collections.Generic;
	using Torlatix.WelleLia.WebStations.Verification.Extensions;

	public abstract class RuleBase {
		private RuleType _type;
		private DocumentField[] _fields = new DocumentField[0];
		private bool _hasError = false;
		private RuleErrorCriticality _errorCriticality;
		private string _errorMessage = string.Empty;
		private DocumentField _erroneousField = null;
		/// <summary>
		/// These are backing events for the public ErrorChanged and FieldValueChanged accessors,
		/// and Check reads them directly to test for subscribers.
		/// </summary>
		private event EventHandler _errorChanged;
		private event EventHandler _fieldValueChanged;
		private bool _errorHasChanges = false;
		private bool _fieldValueHasChanges = false;

		protected abstract void DoCheck();

		public RuleType Type { get { return _type; } }
		public IEnumerable<DocumentField> Fields { get { return _fields; } }
		public bool HasError { get { return _hasError; } }
		public RuleErrorCriticality ErrorCriticality { get { return _errorCriticality; } }
		public string ErrorMessage { get { return _errorMessage; } }
		public DocumentField ErroneousField { get { return _erroneousField; } }
		public event EventHandler ErrorChanged {
			add { _errorChanged += value; }
			remove { _errorChanged -= value; }
		}
		public event EventHandler FieldValueChanged {
			add { _fieldValueChanged += value; }
			remove { _fieldValueChanged -= value; }
		}

		public int Tag { get; set; }


		public void Check() {
			this.DoCheck();
			
			// The error notification fires before the field value notification. Both flags are
			// cleared even when no handler is attached, so an unobserved change is not reported on
			// a later check.
			if (_errorHasChanges && (_errorChanged != null))
				_errorChanged(this, EventArgs.Empty);
			_errorHasChanges = false;

			if ((_fieldValueHasChanges) && (_fieldValueChanged != null))
				_fieldValueChanged(this, EventArgs.Empty);
			this.FieldValueHasChanges = false;
		}


		protected RuleBase(RuleType type, DocumentField[] fields, bool hasError
			, RuleErrorCriticality errorCriticality, string errorMessage, DocumentField erroneousField) {
			_type = type;
			// An empty field list is only logged, not rejected; IsEmpty itself asserts that fields
			// is not null.
			if (fields.IsEmpty())
				ApplicationLogger.WriteMessageToLog("Rule without fields in document.");
			_fields = fields;
			_hasError = hasError;
			_errorCriticality = errorCriticality;
			Assertions.ArgumentNotNull(errorMessage != null);
			_errorMessage = errorMessage;
			_erroneousField = erroneousField;
		}

		protected bool ErrorHasChanges {
			get { return _errorHasChanges; }
			set { _errorHasChanges = value; }
		}

		protected bool FieldValueHasChanges {
			get { return _fieldValueHasChanges; }
			set { _fieldValueHasChanges = value; }
		}


		protected void ClearError() {
			// A change is flagged only when an error was present, so clearing twice raises
			// ErrorChanged at most once.
			if (_hasError) {
				_errorHasChanges = true;
			}

			_hasError = false;
			_errorMessage = string.Empty;
		}

		protected void SetError(string errorMessage) {
			Assertions.ArgumentValid(!String.IsNullOrEmpty(errorMessage));

			// A change is flagged when there was no error or the message differs under
			// current-culture comparison; setting the same message again stays silent.
			if (!_hasError || !errorMessage.Equals(_errorMessage, StringComparison.CurrentCulture)) {
				_errorHasChanges = true;
			}

			_hasError = true;
			_errorMessage = errorMessage;
		}
	}
}
