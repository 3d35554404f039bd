/*
 * Base for client-side format rules that check one data field, which is passed to RuleBase as both
 * the only checked field and the erroneous field. Subclasses call CheckFieldEmptyness from DoCheck
 * to settle the empty case, and the static ConvertText to rewrite text before validating it.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Правило формата на клиенте.
	/// </summary>
	public abstract class ClientFormatRule : RuleBase
	{
		private readonly DocumentDataField _field;


		// Возвращает true, если текст поля fieldText заполнен; для пустого поля задает состояние правила
		public bool CheckFieldEmptyness(string fieldText, bool canBeEmpty)
		{
			// A non-empty text returns true and leaves the error state alone, so the caller goes
			// on with its own checks. A false result means the state is already settled and the
			// caller should stop.
			if (!string.IsNullOrEmpty(fieldText))
				return true;

			if (canBeEmpty)
				ClearError();
			else
				SetError(RuleErrorStrings.FieldCannotBeEmpty);

			return false;
		}


		/// <summary>
		/// Производит заданное в конвертации преобразование исходного текста.
		/// </summary>
		public static string ConvertText(string originalText, IEnumerable<TextConversionType> textConversions)
		{
			if (string.IsNullOrEmpty(originalText))
				return originalText;

			string result = originalText;
			// Conversions run in enumeration order, each on the previous result. Null or empty
			// input returns above without enumerating.
			foreach (TextConversionType conversionType in textConversions)
				result = applyConversion(result, conversionType);

			return result;
		}


		/// <summary>
		/// Возвращает поле данного правила формата.
		/// </summary>
		public DocumentDataField Field
		{
			get { return _field; }
		}


		protected ClientFormatRule(DocumentDataField field, RuleErrorCriticality errorCriticality)
			: base(RuleType.FormatRule, new DocumentField[] { field }, false, errorCriticality, string.Empty, field)
		{
			Assertions.ArgumentNotNull(field != null);
			_field = field;
		}


		// Применяет к строке original заданное преобразование
		private static string applyConversion(string original, TextConversionType conversionType)
		{
			switch (conversionType)
			{
				case TextConversionType.ToLowerCase:
					return original.ToLower();

				case TextConversionType.ToUpperCase:
					return original.ToUpper();

				case TextConversionType.RemoveSuperfluousSpaces:
					return removeSuperfluousSpaces(original);

				default:
					// An unrecognized conversion value fails the assertion and yields an empty
					// string.
					Assertions.ArgumentValid(false);
					return string.Empty;
			}
		}


		// Удаление лишних пробелов между словами
		private static string removeSuperfluousSpaces(string original)
		{
			// Only ' ' counts as a space, so tabs are kept. For example, "  a   b  " gives "a b":
			// leading spaces are dropped while firstSymbolSkipped is true, runs collapse to one,
			// and trailing spaces are never followed by a symbol, so they are dropped too.
			bool firstSymbolSkipped = true;
			bool isPreviousSymbolSpace = false;
			var sb = new StringBuilder(original.Length);

			foreach (char symbol in original)
			{
				if (symbol == ' ')
				{
					isPreviousSymbolSpace = true;
					continue;
				}

				if (isPreviousSymbolSpace  &&  !firstSymbolSkipped)
					sb.Append(' ');

				sb.Append(symbol);
				firstSymbolSkipped = false;
				isPreviousSymbolSpace = false;
			}

			return sb.ToString();
		}
	}
}
