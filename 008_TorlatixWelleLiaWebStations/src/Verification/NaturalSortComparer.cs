/*
 * Orders strings by splitting each into a prefix and a trailing run of ASCII digits. Prefixes are
 * compared in the chosen mode, then the trailing numbers by digit count and then by text, so
 * "item9" sorts before "item10".
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class NaturalSortComparer : IComparer<string> {
		public NaturalSortComparer(StringComparison comparisonMode) {
			_comparisonMode = comparisonMode;
		}

		public NaturalSortComparer() : this(StringComparison.CurrentCulture) { }

		public int Compare(string string1, string string2) {
			if (string.IsNullOrEmpty(string1) || string.IsNullOrEmpty(string2)) {
				return string.Compare(string1, string2, _comparisonMode);
			}

			string[] str1 = splitString(string1);
			string[] str2 = splitString(string2);

			int result = string.Compare(str1[0], str2[0], _comparisonMode);
			if (result != 0) {
				return result;
			}
			// Fewer digits sort first: "a9" against "a10" compares 1 digit with 2, so "a9" is
			// smaller; equal lengths fall back to a text comparison.
			result = str1[1].Length.CompareTo(str2[1].Length);
			if (result != 0) {
				return result;
			}
			return string.Compare(str1[1], str2[1], _comparisonMode);
		}

		private static string[] splitString(string source) {
			if (string.IsNullOrEmpty(source)) {
				return new string[] { string.Empty, string.Empty };
			}

			int index = source.Length - 1;
			// Walks back from the end over digits. For "page12" the index stops at 3, giving
			// "page" and "12"; an all-digit string gives an empty prefix.
			while (index >= 0 && isDigit(source[index])) {
				index--;
			}
			return new string[] { source.Substring(0, index + 1) ?? string.Empty, source.Substring(index + 1) ?? string.Empty };
		}

		private static bool isDigit(char c) {
			return c >= '0' && c <= '9';
		}

		private StringComparison _comparisonMode;
	}
}
