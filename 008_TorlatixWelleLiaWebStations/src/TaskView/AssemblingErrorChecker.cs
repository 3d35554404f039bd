/*
 * Runs a server-side check of document assembly for the current batch as a chain of asynchronous
 * requests. CheckAssemblingErrors serializes the thumbnail page's batch with BatchXmlSaver and
 * uploads it through a file-service request. Its completion handler then asks the server to check
 * the batch. The server's status reply leads either to a failure report or to a follow-up request
 * that removes the check's temporary files. A static isProcessing flag blocks a second check while
 * the chain runs; the terminal handlers reset it and raise CheckFailed or ErrorsChecked.
 */
using System;
using System.ServiceModel;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	/// <summary>
	/// Управляет проверкой ошибок сборки документов на стороне сервера.
	/// </summary>
	public class AssemblingErrorChecker
	{
		/// <summary>
		/// Raised at the end of the Completed path, after the temporary-file cleanup reply, even
		/// when that cleanup itself failed.
		/// </summary>
		public event EventHandler ErrorsChecked;
		/// <summary>
		/// When this has a subscriber, failures are handed to it, and the logging and message
		/// window below are skipped.
		/// </summary>
		public event EventHandler CheckFailed;

		public AssemblingErrorChecker(ThumbnailPage thumbnailPage)
		{
			Assertions.ArgumentNotNull(thumbnailPage != null);
			_thumbnailPage = thumbnailPage;
		}

		/// <summary>
		/// Запускает процесс передачи на сервер задания на проверку ошибок сборки.
		/// </summary>
		public void CheckAssemblingErrors()
		{
			// Защита от повторного запроса проверки.
			if (isProcessing) 
			{
				// уже идет проверка, не запускаем новую
				return;
			}
			// Set before any request is built, so a repeated call during the asynchronous chain
			// returns early.
			isProcessing = true;

			App.ShowWaitingWindow(StrRes.CheckingAssemblingErrors);

			// Задание на сборку.
			BatchXmlSaver bxs = new BatchXmlSaver(_thumbnailPage);
			// The XML carries changed and deleted documents, so the server can be brought to the
			// client's state before checking.
			XDocument batchXml = bxs.SaveBatchToXml();

			// Отправляем на сервер задание на сборку.
			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForSendToAssemblingErrorCheck(
				App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId, App.GeneralInformation.ProjectId,
				App.GeneralInformation.BatchId, App.GeneralInformation.TaskId, batchXml, true);

			FileServiceRequest fsRequest = new FileServiceRequest(arguments);
			fsRequest.BatchSentToErrorCheck += batchSentToErrorCheck;
			fsRequest.DoRequest();
		}

		// Обработчик сообщения об отправке задания на сборку.
		private void batchSentToErrorCheck(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				checkErrorsFailed(e.Error);
				return;
			}

			// The argument is the session, task and batch ids joined by single spaces: session 7,
			// task 3 and batch 12 give "7 3 12".
			ServerActionRequest request = new ServerActionRequest(ServerActionType.CheckErrorsForBatch,
				App.GeneralInformation.SessionId.ToString() + " " + App.GeneralInformation.TaskId.ToString() + " " + App.GeneralInformation.BatchId.ToString());
			request.RequestCompleted += errorsChecked;
			request.DoAction();
		}

		/// <summary>
		/// Shared failure path: it resets the guard flag and, without a CheckFailed subscriber,
		/// logs the error, hides the waiting window and shows the generic failure message.
		/// </summary>
		private void checkErrorsFailed(Exception error)
		{
			isProcessing = false;
			if (CheckFailed != null)
			{
				CheckFailed(this, EventArgs.Empty);
				return;
			}
			ApplicationLogger.WriteExceptionToLog(error);
			App.HideWaitingWindow();
			InformationChildWindow informationWindow = new InformationChildWindow(StrRes.CheckErrorsFailed);
			informationWindow.Show();
		}

		/// <summary>
		/// Same as checkErrorsFailed but shows the timeout message; it is used when the server
		/// still reports the request as pending.
		/// </summary>
		private void checkErrorsFailedTimeout(Exception error)
		{
			isProcessing = false;
			if (CheckFailed != null)
			{
				CheckFailed(this, EventArgs.Empty);
				return;
			}
			ApplicationLogger.WriteExceptionToLog(error);
			App.HideWaitingWindow();
			InformationChildWindow informationWindow = new InformationChildWindow(StrRes.CheckErrorsFailedTimeout);
			informationWindow.Show();
		}

		private void errorsChecked(object sender, ServerActionRequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				checkErrorsFailed(e.Error);
				return;
			}

			// The request id is kept for deleteTemporaryFiles, which contacts the server only when
			// the id is above zero.
			_lastRequestId = ServerRuleChecker.FindParameterValue(e.Result, NonLocalizedStrings.RequestIdParameter);
			// An empty result counts as Completed, so a reply without parameters goes straight to
			// cleanup.
			CheckRulesRequestStatus requestResultStatus = CheckRulesRequestStatus.Completed;
			if (!string.IsNullOrEmpty(e.Result))
			{
				requestResultStatus = (CheckRulesRequestStatus)ServerRuleChecker.FindParameterValue(e.Result, NonLocalizedStrings.RequestStatusParameter);
			}

			// Pending leads to the timeout message and Completed leads to cleanup; InProcess and
			// any unknown status lead to the generic failure.
			switch (requestResultStatus)
			{
				case CheckRulesRequestStatus.Pending:
					checkErrorsFailedTimeout(new InvalidOperationException("Rule check failed. Server timeout."));
					break;
				case CheckRulesRequestStatus.Completed:
					deleteTemporaryFiles();
					break;
				case CheckRulesRequestStatus.InProcess:
				default:
					checkErrorsFailed(new InvalidOperationException("Rule check failed."));
					break;
			}
		}

		// Удаляет временные файлы на сервере.
		private void deleteTemporaryFiles()
		{
			// A non-positive id means no cleanup request is sent; the else branch calls the
			// completion handler directly, so the chain still ends through temporaryFilesDeleted.
			if (_lastRequestId > 0)
			{
				ServerActionRequest request = new ServerActionRequest(ServerActionType.FinishBatchErrorCheck, App.GeneralInformation.SessionId.ToString() + " " + _lastRequestId.ToString());
				request.RequestCompleted += temporaryFilesDeleted;
				request.DoAction();
			}
			else
			{
				// Либо был старый сервер, либо до проверки не было ни одного временного файла.
				temporaryFilesDeleted(this, new ServerActionRequestCompletedEventArgs(string.Empty, null));
			}
		}

		private void temporaryFilesDeleted(object sender, ServerActionRequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				// A cleanup failure is only logged, and ErrorsChecked is still raised.
				ApplicationLogger.WriteExceptionToLog(e.Error);
			}
			isProcessing = false;
			if (ErrorsChecked != null)
			{
				ErrorsChecked(this, EventArgs.Empty);
			}
		}

		/// <summary>
		/// Static, so the guard spans every instance of this class, not just this one.
		/// </summary>
		private static bool isProcessing;
		private ThumbnailPage _thumbnailPage;
		private int _lastRequestId;
	}
}
