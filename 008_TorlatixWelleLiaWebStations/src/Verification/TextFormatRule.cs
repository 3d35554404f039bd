using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Правило формата текстового поля на клиенте.
	/// </summary>
	public class TextFormatRule : ClientFormatRule
	{
		private readonly DocumentTextField _textField;


		/// <summary>
		/// Инициализирует новый экземпляр класса <see cref="TextFormatRule"/>.
		/// </summary>
		/// <param name="textField">Поле, которое проверяется данным правилом.</param>
		/// <param name="errorCriticality">Критичность нарушения данного правила.</param>
		public TextFormatRule(DocumentTextField textField, RuleErrorCriticality errorCriticality)
			: base(textField, errorCriticality)
		{
			_textField = textField;
		}


		/// <summary>
		/// Выполняет проверку правила.
		/// </summary>
		protected override void DoCheck()
		{
			var templateTextField = (TemplateTextField)_textField.TemplateField;

			if (templateTextField.RuleSettings.HasTextConversions)
			{
				// The flag is set whenever conversions are configured, even if the text does not
				// change.
				FieldValueHasChanges = true;

				string convertedText = ConvertText(_textField.Text, templateTextField.RuleSettings.TextConversions);

				// The new text is marked with one false flag per character and is not added to
				// undo history.
				if (convertedText != _textField.Text)
					_textField.SetTextNoUndo(convertedText, Enumerable.Repeat(false, convertedText.Length).ToArray());
			}

			// Emptiness is checked on the converted text, so text cleared by space removal counts
			// as empty.
			if (!CheckFieldEmptyness(_textField.Text, templateTextField.RuleSettings.CanBeEmpty))
				return;

			// A MaxLength of zero or less means no limit. Example: MaxLength 10 with 12 characters
			// sets the error.
			if (templateTextField.MaxLength > 0  &&  _textField.Text.Length > templateTextField.MaxLength)
				SetError(string.Format(RuleErrorStrings.MaxTextLengthExceeded, templateTextField.MaxLength));
			else
				ClearError();
		}
	}
}
