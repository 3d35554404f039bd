/*
 * Base for document fields that hold data rather than child fields. It tracks verification state,
 * suggestions and attached rules, and raises change events when the rule-error or re-recognition
 * flag changes. Derived classes supply the XML value element, and SetRerecognizeRegions both
 * changes the flag and records an undoable operation.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
	public abstract class DocumentDataField : DocumentField {
		public event EventHandler RerecognizeRegionsChanged;
		public event EventHandler HasRuleErrorChanged;

		public abstract XElement CreateFieldValueElement();

		public bool IsVerified {
			get { return _isVerified; }
			set { _isVerified = value; }
		}

		public bool NeedVerification {
			// A field needs verification only while it was flagged for it and is not yet verified;
			// setting IsVerified to true clears this.
			get { return _needVerification && !_isVerified; }
		}

		public bool NeedDoubleVerification {
			get { return _needDoubleVerification; }
		}

		public bool IsMerged {
			get { return _isMerged; }
		}

		public virtual bool IsUncertain {
			// && binds tighter than ||, so a field is uncertain when it needs verification and is
			// unverified, or whenever a rule error is set, even after verification.
			get { return _needVerification && !_isVerified || _hasRuleError; }
		}

		public bool HasSuggests {
			get { return _suggests.Count > 0; }
		}

		public IEnumerable<string> Suggests {
			get { return _suggests; }
		}

		public ICollection<RuleBase> Rules {
			get { return _rules; }
		}

		public bool HasRuleError {
			get { return _hasRuleError; }
			set {
				// The event fires only on an actual change, so assigning the same value twice
				// raises it once.
				if (_hasRuleError != value) {
					_hasRuleError = value;
					if (HasRuleErrorChanged != null) {
						HasRuleErrorChanged(this, EventArgs.Empty);
					}
				}
			}
		}

		public bool RerecognizeRegions {
			get { return _rerecognizeRegions; }
			set {
				if (_rerecognizeRegions != value) {
					_rerecognizeRegions = value;
					if (RerecognizeRegionsChanged != null) {
						RerecognizeRegionsChanged(this, EventArgs.Empty);
					}
				}
			}
		}

		public void SetRerecognizeRegions(ICollection<IUndoableOperation> operations, bool newValue) {
			// No operation is recorded when the value is unchanged, so the undo list gets no empty
			// steps; setting the property before Add also raises RerecognizeRegionsChanged.
			if (newValue != RerecognizeRegions) {
				RerecognizeRegions = newValue;
				operations.Add(new ChangeRecognizeRegionsOperation(this, newValue));
			}
		}

		protected DocumentDataField(int id, string name, bool isVisible, IEnumerable<DocumentField> descendants,
			IEnumerable<FieldRegion> regions, bool isVerified, bool needVerification,
			bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests, TemplateFieldBase templateField) :
			base(id, name, isVisible, descendants, regions, templateField) {
			_isVerified = isVerified;
			_needVerification = needVerification;
			_needDoubleVerification = needDoubleVerification;
			_isMerged = isMerged;
			Assertions.ArgumentNotNull(suggests != null);
			// The suggestions are copied into a new list, so later changes to the passed sequence
			// do not reach the field.
			_suggests = new List<string>(suggests);
		}

		protected DocumentDataField(int id, string name, bool isVisible, IEnumerable<FieldRegion> regions,
		bool isVerified, bool needVerification, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests,
		TemplateFieldBase templateField) : this(id, name, isVisible, new DocumentField[] { }, regions,
			isVerified, needVerification, needDoubleVerification, isMerged, suggests, templateField) { }

		public override bool HasDescendants {
			get { return false; }
		}

		private bool _isVerified;
		private bool _needVerification;
		private bool _needDoubleVerification;
		private bool _isMerged;
		private List<string> _suggests;
		private List<RuleBase> _rules = new List<RuleBase>();
		private bool _hasRuleError;
		private bool _rerecognizeRegions;
	}
}
