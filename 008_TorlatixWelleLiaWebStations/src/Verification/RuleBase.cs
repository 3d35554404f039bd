using System;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Базовый класс для правил проверки.
	/// </summary>
	public abstract class RuleBase
	{
		private readonly RuleType _type;
		private readonly DocumentField[] _fields;
		private bool _hasError;
		private RuleErrorCriticality _errorCriticality;
		private string _errorMessage;
		private readonly DocumentField _erroneousField;
		private bool _errorHasChanges; // Вызывать ли ErrorChanged
		/// <summary>
		/// Both flags are raised by DoCheck and are reset by Check after the matching events are
		/// raised, so each event fires at most once per check.
		/// </summary>
		private bool _fieldValueHasChanges; // Вызывать ли ChangeFieldValues


		/// <summary>
		/// Выполняет проверку текущего значения полей документа.
		/// </summary>
		protected abstract void DoCheck();

		/// <summary>
		/// Возвращает тип правила проверки.
		/// </summary>
		public RuleType Type
		{
			get { return _type; }
		}

		/// <summary>
		/// Возвращает массив полей, проверяемых данным правилом.
		/// </summary>
		public DocumentField[] Fields
		{
			get { return _fields; }
		}

		/// <summary>
		/// Возвращает значение, показывающее, было ли найдено нарушение правила в текущих значениях полей документа.
		/// </summary>
		public bool HasError
		{
			get { return _hasError; }
		}

		/// <summary>
		/// Возвращает критичность нарушения правила.
		/// </summary>
		public RuleErrorCriticality ErrorCriticality
		{
			get { return _errorCriticality; }
		}

		/// <summary>
		/// Возвращает сообщение об ошибке, которая произошла при проверке нарушения правила.
		/// </summary>
		public string ErrorMessage
		{
			get { return _errorMessage; }
		}

		/// <summary>
		/// Возвращает поле, вызвавшее нарушение правила.
		/// </summary>
		/// <remarks>Может быть равен null, если причина нарушения правила не в конкретном локальном поле (например, отсутствует регион),
		/// или поле не определяется на пользовательской станции (глобальные поля, поля не на первой странице документа).</remarks>
		public DocumentField ErroneousField
		{
			get { return _erroneousField; }
		}

		/// <summary>
		/// Происходит при изменении признака нарушения правила.
		/// </summary>
		public event EventHandler ErrorChanged;

		/// <summary>
		/// Происходит при изменении значений полей.
		/// </summary>
		public event EventHandler FieldValueChanged;

		/// <summary>
		/// Возвращает или задает индекс правила проверки.
		/// </summary>
		public int Tag { get; set; }


		/// <summary>
		/// Выполняет проверку правила.
		/// </summary>
		public void Check()
		{
			// DoCheck must run first: it sets the change flags that decide which events fire
			// below.
			DoCheck();

			if (_errorHasChanges  &&  ErrorChanged != null)
				ErrorChanged(this, EventArgs.Empty);

			// Reset even with no subscribers, so a change is not reported again on the next check.
			_errorHasChanges = false;

			// Raised after ErrorChanged, so error handlers see the rule state before handlers that
			// react to new field values.
			if (FieldValueHasChanges  &&  FieldValueChanged != null)
				FieldValueChanged(this, EventArgs.Empty);

			FieldValueHasChanges = false;
		}


		/// <summary>
		/// Инициализирует новый экземпляр класса <see cref="RuleBase"/>.
		/// </summary>
		/// <param name="type">Тип правила.</param>
		/// <param name="fields">Поля, проверяемые данным правилом.</param>
		/// <param name="hasError">Признак, обнаружены ли в текущих значениях полей документа нарушения правила.</param>
		/// <param name="errorCriticality">Критичность нарушения данного правила.</param>
		/// <param name="errorMessage">Ошибка, не позволяющая завершить проверку правила, или пустая строка, если проверка завершена успешно.</param>
		/// <param name="erroneousField">Поле, вызвавшее нарушение правила, или <c>null</c>, если нет нарушения или нарушение определено не в локальном поле.</param>
		protected RuleBase(RuleType type, DocumentField[] fields, bool hasError, RuleErrorCriticality errorCriticality, string errorMessage, DocumentField erroneousField)
		{
			_type = type;

			// An empty field array is only logged, not rejected; the rule is still created with no
			// fields.
			if (fields.IsEmpty())
				ApplicationLogger.WriteMessageToLog("Rule without fields in document.");

			_fields = fields;
			_hasError = hasError;
			_errorCriticality = errorCriticality;

			// An empty message is allowed here and means the check finished; only null is
			// rejected.
			Assertions.ArgumentNotNull(errorMessage != null);

			_errorMessage = errorMessage;
			_erroneousField = erroneousField;
		}


		/// <summary>
		/// Возвращает или задает значение, показывающее, нужно ли сообщить об изменении признака нарушения правила.
		/// </summary>
		protected bool ErrorHasChanges
		{
			get { return _errorHasChanges; }
			set { _errorHasChanges = value; }
		}

		/// <summary>
		/// Возвращает или задает значение, показывающее, нужно ли сообщить о том, что значения полей были изменены в результате применения правила.
		/// </summary>
		protected bool FieldValueHasChanges
		{
			get { return _fieldValueHasChanges; }
			set { _fieldValueHasChanges = value; }
		}

		/// <summary>
		/// Очищает текущее состояние признака нарушения правила.
		/// </summary>
		/// <remarks>
		/// Значение свойства <see cref="ErrorHasChanges"/> будет измнено, если <see cref="HasError"/> был равне <c>true</c>.
		/// </remarks>
		protected void ClearError()
		{
			// Flags a change only when an error is actually removed, so repeated clears on a valid
			// field raise no event.
			if (_hasError)
				_errorHasChanges = true;

			_hasError = false;
			_errorMessage = string.Empty;
		}

		/// <summary>
		/// Задает текущее состояние правила - найдено нарушение.
		/// </summary>
		/// <param name="errorMessage">Задает сообщение об ошибке, вызванной нарушением правила. Не может быть <c>null</c> или пустой строкой.</param>
		protected void SetError(string errorMessage)
		{
			Assertions.ArgumentValid(!string.IsNullOrEmpty(errorMessage));

			// A second error with the same text is not a change; a new text on an existing error
			// is, so the shown message stays current.
			if ((!_hasError  ||  !errorMessage.Equals(_errorMessage, StringComparison.Ordinal)))
				_errorHasChanges = true;

			_hasError = true;
			_errorMessage = errorMessage;
		}
	}
}
