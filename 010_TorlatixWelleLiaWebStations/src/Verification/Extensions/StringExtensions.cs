using System;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification.Extensions {
	///<summary>
	///Class contains extension methods for <see cref="String"/> class 
	///</summary>
	public static class StringExtensions {
		///<summary>
		///Performs case-insensetive comparing two strings
		///</summary>
		///<param name="string1">The first string</param>
		///<param name="string2">The second string</param>
		///<returns>Returns true if strings are equal</returns>
		public static bool NoCaseEquals (this string string1, string string2)
		{
			// Throws NullReferenceException when string1 is null; a null string2 returns false.
			return string1.Equals(string2, System.StringComparison.OrdinalIgnoreCase);
		}

		///<summary>
		///Converts a unicode string to base64 string
		///</summary>
		///<param name="unicodeString">Unicode string</param>
		public static string ConvertToBase64 (this string unicodeString)
		{
			// The text is encoded as UTF-16 little-endian before base64, so "A" becomes "QQA=".
			byte[] unicodeStringBytes = System.Text.Encoding.Unicode.GetBytes(unicodeString);
			return System.Convert.ToBase64String(unicodeStringBytes);
		}

		///<summary>
		///Converts a string to int value
		///</summary>
		///<param name="intString">String to convert</param>
		///<param name="defaultValue">Value to return in case of error</param>
		public static int TryConvertToInt (this string intString, int defaultValue)
		{
			// Null, empty or unparsable input, including overflow beyond Int32, yields
			// defaultValue.
			if ((string.IsNullOrEmpty(intString) != false)) {
				return defaultValue;
			}
			int value;
			if ((int.TryParse(intString, out value) == false)) {
				return defaultValue;
			}
			return value;
		}

		///<summary>
		///Converts a string to int value
		///</summary>
		///<param name="intString">String to convert</param>
		public static int TryConvertToInt (this string intString)
		{
			return TryConvertToInt(intString, 0);
		}
	}
}
