/*
 * Wraps the assembling errors that a DocumentXmlParser produces and enumerates them in list order.
 * It also reports whether any errors exist and whether any of them is a key-field mismatch. The
 * constructor replaces the initial empty list with the parser's list.
 */
using System;
using System.Collections;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class AssemblingErrors : IEnumerable<AssemblingError> {
		private List<AssemblingError> _errors = new List<AssemblingError>();

		public AssemblingErrors (DocumentXmlParser parser)
		{
			_errors = parser.CreateAssemblingErrors();
		}

		public bool HasErrors {
			get { return (_errors.Count > 0); }
		}

		public bool HasKeyFieldMismatch {
			get {
				bool hasKeyFieldMismatch = false;
				// The loop stops at the first KeyFieldMismatch, and an empty list gives false.
				foreach (AssemblingError error in _errors) {
					if ((error.Type == AssemblingError.ErrorType.KeyFieldMismatch)) {
						hasKeyFieldMismatch = true;
						break;
					}
				}
				return hasKeyFieldMismatch;
			}
		}

		public System.Collections.Generic.IEnumerator<AssemblingError> GetEnumerator ()
		{
			return ((System.Collections.Generic.IEnumerator<AssemblingError>)(_errors.GetEnumerator()));
		}

		System.Collections.IEnumerator IEnumerable.GetEnumerator ()
		{
			return ((System.Collections.IEnumerator)(_errors.GetEnumerator()));
		}
	}
}
