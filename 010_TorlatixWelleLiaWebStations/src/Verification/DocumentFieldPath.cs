/*
 * Holds a backslash-delimited path of numeric field ids and parses it into non-negative ints on
 * demand.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class DocumentFieldPath {
		public const string Delimiters = "\\";

		/// <summary>
		/// Empty is a shared instance whose Ids fails the assertion, so check IsEmpty before
		/// reading Ids.
		/// </summary>
		public static readonly DocumentFieldPath Empty = new DocumentFieldPath(string.Empty);

		private string _path;

		public string Path {
			get { return this._path; }
		}

		public System.Collections.Generic.IEnumerable<int> Ids {
			get {
				// Empty segments are dropped and each segment goes through Math.Abs, so the path
				// \3\-5\ gives 3 and 5. A path with no segments fails the assertion. A non-numeric
				// segment throws from int.Parse only when the lazy sequence is enumerated.
				var stringIds = this._path.Split(Delimiters.ToCharArray(), System.StringSplitOptions.RemoveEmptyEntries);
				Assertions.OperationValid((stringIds.Length > 0));
				return ((System.Collections.Generic.IEnumerable<string>)(stringIds)).Select<string, int>(delegate (string stringId) { return System.Math.Abs(int.Parse(stringId)); });
			}
		}

		public bool IsEmpty {
			get { return string.IsNullOrEmpty(this._path); }
		}

		public DocumentFieldPath (string path)
		{
			Assertions.ArgumentNotNull((path != null));
			this._path = path;
		}
	}
}
