/*
 * Base for format rules that check a single document data field. Subclasses call
 * CheckFieldEmptyness first and keep validating only when it returns true. ConvertText lets them
 * normalize the text before checking it.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using Extensions;

	using System;
	using System.Text;
	using System.Linq;
	using System.Collections.Generic;

	public abstract class ClientFormatRule : RuleBase {
		private DocumentDataField _field;

		public DocumentDataField Field { get { return _field; } }

		/// <summary>
		/// Non-empty text returns true and leaves the error state alone. Null or empty text clears
		/// the error if emptiness is allowed and otherwise sets the empty-field error; either way
		/// it returns false so the caller stops.
		/// </summary>
		public bool CheckFieldEmptyness(string fieldText, bool canBeEmpty) {
			if (!String.IsNullOrEmpty(fieldText))
				return true;

			if (canBeEmpty)
				this.ClearError();
			else
				this.SetError(RuleErrorStrings.FieldCannotBeEmpty);

			return false;
		}

		public static string ConvertText(
			string originalText, IEnumerable<TextConversionType> textConversions) {
			if (String.IsNullOrEmpty(originalText))
				return originalText;

			// Conversions apply in sequence order, each to the previous result.
			string result = originalText;
			foreach (var conversion in textConversions) {
				result = applyConversion(result, conversion);
			}

			return result;
		}


		protected ClientFormatRule(DocumentDataField field
			, RuleErrorCriticality errorCriticality)
			: base(RuleType.FormatRule, new[] { field }, false
			, errorCriticality, string.Empty, field) {
			Assertions.ArgumentNotNull(field != null);

			_field = field;
		}


		private static string applyConversion(string original, TextConversionType conversionType) {
			switch (conversionType) {
				case TextConversionType.ToLowerCase:
					return original.ToLower();
				case TextConversionType.ToUpperCase:
					return original.ToUpper();
				case TextConversionType.RemoveSuperfluousSpaces:
					return removeSuperfluousSpaces(original);

				default:
					// An unknown conversion fails the argument assertion; if execution continues,
					// it yields an empty string.
					Assertions.ArgumentValid(false);
					return string.Empty;
			}
		}

		/// <summary>
		/// Drops leading and trailing spaces and collapses inner runs to one; only the ' '
		/// character counts, so tabs are kept. For "  a   b ": the leading spaces are skipped while
		/// atStart holds, the run before b emits one space, and the trailing space is never
		/// emitted, giving "a b".
		/// </summary>
		private static string removeSuperfluousSpaces(string original) {
			bool atStart = true;
			bool space = false;
			StringBuilder result = new StringBuilder(original.Length);
			foreach (char curChar in original) {
				if (curChar == ' ') {
					space = true;
				}
				else {
					if (space && !atStart)
						result.Append(' ');
					result.Append(curChar);
					atStart = false;
					space = false;
				}
			}

			return result.ToString();
		}
	}
}
