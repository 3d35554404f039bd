/*
 * Wraps the assembling errors that the document XML parser produces in an enumerable list. The
 * list is built once at construction. It offers quick checks for whether any error exists and
 * whether any error is a key field mismatch.
 */
using System.Collections;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class AssemblingErrors : IEnumerable<AssemblingError> {
		public AssemblingErrors(DocumentXmlParser parser) {
			_errors = parser.CreateAssemblingErrors();
		}

		public bool HasErrors {
			get { return _errors.Count > 0; }
		}

		public bool HasKeyFieldMismatch {
			get {
				foreach (var error in _errors) {
					if (error.Type == AssemblingErrorType.KeyFieldMismatch) {
						return true;
					}
				}
				return false;
			}
		}

		public IEnumerator<AssemblingError> GetEnumerator() {
			return _errors.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator() {
			return _errors.GetEnumerator();
		}

		private List<AssemblingError> _errors = new List<AssemblingError>();
	}
}
