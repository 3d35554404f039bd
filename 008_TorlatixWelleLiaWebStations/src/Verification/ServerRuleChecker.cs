using System;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Выполняет проверку правил на сервере.
	/// </summary>
	public class ServerRuleChecker
	{
		private VerificationDocument _document;
		/// <summary>
		/// Static, so only one check runs at a time across all instances; a call made during a
		/// check is ignored, not queued.
		/// </summary>
		private static bool isProcessing;
		private int _lastRequestId;
		private bool _isBeforeExit;
		private bool _isRuleCheckFailed;
		private RegionView _pageImageView;


		/// <summary>
		/// Инициализирует новый экземпляр <see cref="ServerRuleChecker"/>.
		/// </summary>
		/// <param name="document">Документ, для которого нужно выполнить проверку правил.</param>
		/// <param name="pageImageView">Вид страницы, на которой нужно отобразить документ.</param>
		/// <param name="isBeforeExit">Признак, что проверка выполняется перед выходом.</param>
		public ServerRuleChecker(VerificationDocument document, RegionView pageImageView, bool isBeforeExit)
		{
			Assertions.ArgumentNotNull(document != null);
			_document = document;
			_pageImageView = pageImageView;
			_isBeforeExit = isBeforeExit;
		}


		/// <summary>
		/// Выполняет проверку правил.
		/// </summary>
		public void CheckRules()
		{
			if (isProcessing)
				return;

			isProcessing = true;

			// The wait window is shown only when no RuleChecked subscriber exists; subscribers
			// handle the outcome themselves.
			if (RuleChecked == null)
				App.ShowWaitingWindow(StrRes.CheckingRules);

			var xmlSaver = new DocumentXmlSaver(_document);
			XDocument newDocumentXml = xmlSaver.SaveDocumentToXml();

			// Передаем измененный на клиенте документ на сервер
			FileServiceRequestArguments args = FileServiceRequestArguments.CreateForSaveDocument(
				new Uri(_document.Information.ApplicationServerUrl),
				_document.Information.SessionId,
				_document.Information.ProjectId,
				_document.Information.BatchId,
				_document.Information.DocumentId,
				_document.Information.DocumentVersion,
				newDocumentXml,
				-1);

			var request = new FileServiceRequest(args);
			request.DocumentSaved += documentSentToRuleCheck;
			request.DoRequest();
		}


		/// <summary>
		/// Находит в строке атрибут parameter (который должен иметь численное значение) и возвращает его значение.
		/// </summary>
		/// <param name="source">Исходная строка.</param>
		/// <param name="parameter">Имя атрибута.</param>
		/// <returns>Возвращает найденное значение, если оно найдено и =0, если значение не найдено.</returns>
		public static int FindParameterValue(string source, string parameter)
		{
			if (string.IsNullOrEmpty(source)  || string.IsNullOrEmpty(parameter))
				return 0;

			// Matches parameter="N" with an optional minus, ignoring case; the parameter is
			// inserted unescaped into the pattern.
			string expression = parameter + "=\"-?\\d+\"";
			var regex = new Regex(expression, RegexOptions.IgnoreCase);
			string text = regex.Match(source).Value;

			if (string.IsNullOrEmpty(text))
				return 0;

			// Cuts the name, '=' and both quotes. Example: for id="42" the name has 2 characters,
			// so Substring(4, 2) gives "42".
			string digitalValue = text.Substring(parameter.Length + 2, text.Length - parameter.Length - 3);
			return digitalValue.TryConvertToInt();
		}


		/// <summary>
		/// Возвращает значение, показывающее, выполнилась ли проверка правил (например, таймаут) неуспешно.
		/// </summary>
		public bool IsRuleCheckFailed
		{
			get { return _isRuleCheckFailed; }
		}

		/// <summary>
		/// Возвращает документ, для работы с которым было создано данное средство проверки правил.
		/// </summary>
		public VerificationDocument Document
		{
			get { return _document; }
		}

		/// <summary>
		/// Происходит по завершении проверки правил, выполняемой перед выходом.
		/// </summary>
		public event EventHandler BeforeExit;

		/// <summary>
		/// Происходит по завершении проверки правил.
		/// </summary>
		public event EventHandler<RequestCompletedEventArgs> RuleChecked;


		private void raiseBeforeExit()
		{
			if (BeforeExit != null)
				BeforeExit(this, EventArgs.Empty);
		}


		// После передачи измененного документа на сервер создаем файл команды и отправляем его на проверку правил
		private void documentSentToRuleCheck(object sender, RequestCompletedEventArgs e)
		{
			// Each step of the chain reports failure the same way: to RuleChecked if subscribed,
			// otherwise through checkRulesFailed, which also clears isProcessing.
			if (!e.IsSuccessful)
			{
				if (RuleChecked != null)
				{
					// Cleared before raising the event so a handler can start a new check right
					// away.
					isProcessing = false;
					RuleChecked(this, e);
				}
				else
					checkRulesFailed(e.Error);

				return;
			}

			var batchXmlSaver = new BatchXmlSaver(null);
			XDocument commandDocument = batchXmlSaver.CreateXmlForRuleCheck(_document.Information.DocumentId);

			FileServiceRequestArguments args = FileServiceRequestArguments.CreateForSendToAssemblingErrorCheck(
				App.GeneralInformation.FileServiceUri,
				App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId,
				App.GeneralInformation.BatchId,
				App.GeneralInformation.TaskId,
				commandDocument,
				true);

			var request = new FileServiceRequest(args);
			request.BatchSentToErrorCheck += batchSentToErrorCheck;
			request.DoRequest();
		}


		// После отправки файла команды на сервер
		private void batchSentToErrorCheck(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				if (RuleChecked != null)
				{
					isProcessing = false;
					RuleChecked(this, e);
				}
				else
					checkRulesFailed(e.Error);

				return;
			}

			// Посылаем команду проверки правил
			var request = new ServerActionRequest(ServerActionType.CheckErrorsForBatch,
				App.GeneralInformation.SessionId.ToString() + " " +
				App.GeneralInformation.TaskId.ToString() + " " +
				App.GeneralInformation.BatchId.ToString());

			request.RequestCompleted += rulesChecked;
			request.DoAction();
		}


		/// <summary>
		/// Before exit, failure is reported through BeforeExit with the failed flag instead of a
		/// message window.
		/// </summary>
		private void checkRulesFailed(Exception error)
		{
			App.InitialFocusFieldIDs.Clear();
			ApplicationLogger.WriteExceptionToLog(error);
			isProcessing = false;

			if (_isBeforeExit)
			{
				_isRuleCheckFailed = true;
				raiseBeforeExit();
			}
			else
			{
				App.HideWaitingWindow();
				var window = new InformationChildWindow(StrRes.CheckRulesFailed);
				window.Show();
			}
		}


		// После успешного (неуспешного) выполнения команды проверки на сервера - загрузка измененного на сервере документа
		private void rulesChecked(object sender, ServerActionRequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				if (RuleChecked != null)
				{
					isProcessing = false;
					RuleChecked(this, e);
				}
				else
					checkRulesFailed(e.Error);

				return;
			}

			// Запоминаем информацию об идентификаторе запроса - очистку этой информации выполнит сервер
			_lastRequestId = FindParameterValue(e.Result, NonLocalizedStrings.RequestIdParameter);

			// An empty result counts as completed; a result without the status parameter parses to
			// 0 and is cast as is.
			CheckRulesRequestStatus requestStatusId = CheckRulesRequestStatus.Completed;

			if (!string.IsNullOrEmpty(e.Result))
				requestStatusId = (CheckRulesRequestStatus)FindParameterValue(e.Result, NonLocalizedStrings.RequestStatusParameter);

			switch (requestStatusId)
			{
				// A pending status after the command returns is treated as a server timeout.
				case CheckRulesRequestStatus.Pending: // Значит таймаут !			
					isProcessing = false;

					if (RuleChecked != null)
						RuleChecked(this, new RequestCompletedEventArgs(new InvalidOperationException(StrRes.CheckRulesFailedTimeout)));
					else
					{
						App.InitialFocusFieldIDs.Clear();
						ApplicationLogger.WriteExceptionToLog(new InvalidOperationException("Rule check failed. Server timeout."));

						if (_isBeforeExit)
						{
							_isRuleCheckFailed = true;
							raiseBeforeExit();
						}
						else
						{
							App.HideWaitingWindow();
							var window = new InformationChildWindow(StrRes.CheckRulesFailedTimeout);
							window.Show();
						}
					}
					break;

				case CheckRulesRequestStatus.Completed:
					loadDocumentAfterRuleCheck();
					break;

				// InProcess and any unknown status are treated as failures.
				case CheckRulesRequestStatus.InProcess: // если это не отработало, то значит на сервере какая-то ошибка
				default:
					if (RuleChecked != null)
					{
						isProcessing = false;
						RuleChecked(this, new RequestCompletedEventArgs(new InvalidOperationException("Rule check failed.")));
					}
					else
						checkRulesFailed(new InvalidOperationException("Rule check failed."));
					break;
			}
		}


		// В результате проверки правил на сервере был обновлен документ - загружаем его и сохраняем только информацию об обучении
		private void loadDocumentAfterRuleCheck()
		{
			var loader = new VerificationDocumentLoader(_document.Information, false, _document.Template);
			loader.DocumentLoaded += documentLoaded;
			loader.Load();
		}


		private void documentLoaded(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				if (RuleChecked != null)
				{
					isProcessing = false;
					RuleChecked(this, e);
				}
				else
					checkRulesFailed(e.Error);

				return;
			}

			var loader = (VerificationDocumentLoader)sender;
			Assertions.OperationValid(!loader.IsDocumentUnprocessed);

			// The training flag is kept from the client document, since the reloaded document
			// replaces it.
			bool remainingForTraning = _document.Header.UseForTraining;
			_document = loader.Document;
			_document.Header.UseForTraining = remainingForTraning;

			// Очистка временной информация о запросе на сервере
			if (_lastRequestId > 0)
			{
				var request = new ServerActionRequest(ServerActionType.FinishBatchErrorCheck,
					App.GeneralInformation.SessionId.ToString() + " " + _lastRequestId.ToString());

				request.RequestCompleted += temporaryFilesDeleted;
				request.DoAction();
			}
			else
				temporaryFilesDeleted(null, new ServerActionRequestCompletedEventArgs(String.Empty, null));
		}


		// После получения документа с правильными значениями полей и удаления файла проверки - отображаем документ на странице редактирования
		private void temporaryFilesDeleted(object sender, ServerActionRequestCompletedEventArgs e)
		{
			// A failed cleanup is only logged; the check itself still counts as successful.
			if (!e.IsSuccessful)
				ApplicationLogger.WriteExceptionToLog(e.Error);

			isProcessing = false;

			if (RuleChecked != null)
				RuleChecked(this, new RequestCompletedEventArgs(null));
			else
				showDocument();
		}


		private void showDocument()
		{
			// Without a page view the reloaded document is kept only in this checker and not
			// pushed to the editor.
			if (_pageImageView == null)
				return;

			int documentIndex = App.FindDocumentIndex(_document.Information.DocumentId);
			App.DocumentControls[documentIndex].DocumentXml = _document;

			if (_isBeforeExit)
			{
				App.InitialFocusFieldIDs.Clear();
				_isRuleCheckFailed = false;
				raiseBeforeExit();
			}
			else
			{
				_pageImageView.ClearCurrentPageBitmap();
				App.ShowDocumentAfterRuleCheck(false, _document, null, false);
			}
		}
	}
}
