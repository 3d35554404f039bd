/*
 * Orders strings so that a trailing run of ASCII digits sorts by number, for example "Page9"
 * before "Page10". Each string is split into a non-digit head and a digit tail. Heads are compared
 * with the chosen StringComparison, then tail lengths, then the tails as text.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class NaturalSortComparer : IComparer<string>
	{
		public NaturalSortComparer(StringComparison comparisonMode)
		{
			this._comparisonMode = comparisonMode;
		}

		public NaturalSortComparer()
			: this(StringComparison.CurrentCulture)
		{
		}

		#region IComparer<string> Members

		public int Compare(string string1, string string2)
		{
			// Null or empty input is not split and goes straight to a plain comparison.
			if (string.IsNullOrEmpty(string1) || string.IsNullOrEmpty(string2))
				return string.Compare(string1, string2, this._comparisonMode);

			string[] string1Parts = splitString(string1);
			string[] string2Parts = splitString(string2);

			int result = string.Compare(string1Parts[0], string2Parts[0], this._comparisonMode);
			if (result != 0)
				return result;

			// For "a7" against "a12" the tails are "7" and "12", with lengths 1 and 2, so "a7"
			// sorts first.
			result = string1Parts[1].Length.CompareTo(string2Parts[1].Length);
			if (result != 0)
				return result;

			return string.Compare(string1Parts[1], string2Parts[1], this._comparisonMode);
		}

		#endregion

		private static string[] splitString(string source)
		{
			if (string.IsNullOrEmpty(source)) 
				return new string[2] { string.Empty, string.Empty };

			// "Page" gives {"Page", ""}, and "123" ends at index -1, giving {"", "123"}.
			int lastNonDigitPosition = source.Length - 1;
			while (lastNonDigitPosition >= 0 && isDigit(source[lastNonDigitPosition]))
				--lastNonDigitPosition;

			return new string[2] { 
				source.Substring(0, lastNonDigitPosition + 1) ?? string.Empty,
				source.Substring(lastNonDigitPosition + 1) ?? string.Empty
			};
		}

		private static bool isDigit(char c)
		{
			return (((int)c) >= ((int)'0') && ((int)c) <= (int)'9');
		}

		private StringComparison _comparisonMode;
	}
}
