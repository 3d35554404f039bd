using System;
using System.Collections.Generic;


namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Performs string comparisons that order items in the "natural" way.
	/// </summary>
	public class NaturalSortComparer : IComparer<string>
	{
		private readonly StringComparison _comparisonMode;


		public NaturalSortComparer( StringComparison comparisonMode )
		{
			_comparisonMode = comparisonMode;
		}

		public NaturalSortComparer()
			: this( StringComparison.CurrentCulture )
		{
		}


		/// <summary>
		/// A natural sorting comparer.
		/// </summary>
		/// <param name="string1">The first string to compare.</param>
		/// <param name="string2">The second string to compare.</param>
		/// <returns>Less than zero: string1 is less than the string2.</returns>
		/// <returns>Zero: string1 equals to string2.</returns>
		/// <returns>Greater than zero: string1 is greater than string2.</returns>
		public int Compare( string string1, string string2 )
		{
			// Null or empty input skips the suffix split and uses a plain comparison in the
			// configured mode.
			if( string.IsNullOrEmpty( string1 ) || string.IsNullOrEmpty( string2 ) )
			{
				return string.Compare( string1, string2, _comparisonMode );
			}

			string[] first = splitString( string1 );
			string[] second = splitString( string2 );

			// Compare two string parts
			int result = string.Compare( first[0], second[0], _comparisonMode );
			// The text prefixes decide the order first; trailing digits only break ties, e.g.
			// "Field10" and "Group2" are ordered by "Field" against "Group".
			if( result != 0 )
			{
				return result;
			}

			// Compare the numeric suffixes by length (to avoid breaking comparison on integer overflow)
			result = first[1].Length.CompareTo( second[1].Length );
			// A longer digit run is larger, e.g. "Page10" sorts after "Page9" because 2 digits
			// beat 1. Leading zeros count toward the length, so "Page010" sorts after "Page10".
			if( result != 0 )
			{
				return result;
			}

			// Compare the numeric suffixes by value
			return string.Compare( first[1], second[1], _comparisonMode );
		}

		/// <summary>
		/// Extract the numeric suffix from the string.
		/// </summary>
		/// <param name="source">The value from which to extract the numeric suffix.</param>
		/// <returns>Array containing string part and a numeric suffix.</returns>
		private static string[] splitString( string source )
		{
			if( string.IsNullOrEmpty( source ) )
			{
				return new[] { string.Empty, string.Empty }; // Actually impossible as we check for empty value before calling the method.
			}

			// Walk the end of the string backwards until no longer matching the numeric "mask".
			int index = source.Length - 1;
			// Only ASCII digits 0-9 form the suffix. An all-digit string gives an empty prefix and
			// index ends at -1.
			while( index >= 0 && isDigit( source[index] ) )
				index--;

			return new[]
				{
					source.Substring( 0, index + 1 ) ?? string.Empty, // Get only string's part without the trailing number
					source.Substring( index + 1 ) ?? string.Empty // Get only number's part of the string
				};
		}

		/// <summary>
		/// Is a character a decimal digit (0-9).
		/// </summary>
		/// <param name="c">The character to test.</param>
		private static bool isDigit( char c )
		{
			return ( c >= '0' ) && ( c <= '9' ); // Basic test for regular expression '\d' mask.
		}
	}
}
