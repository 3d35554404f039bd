/*
 * Small string helpers: case-insensitive ordinal equality, Base64 of a string's UTF-16 bytes, and
 * integer parsing that falls back to a default instead of throwing.
 */
using System;

namespace Torlatix.WelleLia.WebStations.Verification.Extensions {
	public static class StringExtensions {
		public static bool NoCaseEquals(this string string1, string string2) {
			return string1.Equals(string2, StringComparison.OrdinalIgnoreCase);
		}

		public static string ConvertToBase64(this string unicodeString) {
			var data = System.Text.Encoding.Unicode.GetBytes(unicodeString);
			return Convert.ToBase64String(data);
		}

		public static int TryConvertToInt(this string intString, int defaultValue) {
			if (string.IsNullOrEmpty(intString)) {
				return defaultValue;
			}
			int result = defaultValue;
			// For example, "12a" fails to parse and returns the default, while "42" returns 42;
			// the overload below uses 0.
			if (!int.TryParse(intString, out result)) {
				return defaultValue;
			}
			return result;
		}

		public static int TryConvertToInt(this string intString) {
			return TryConvertToInt(intString, 0);
		}
	}
}
