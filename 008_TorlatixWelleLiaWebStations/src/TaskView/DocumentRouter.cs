/*
 * Closes the current task through a chain of three asynchronous requests. First the batch, saved
 * to XML from the thumbnail page, goes to the file service for an error check. Then routing
 * information built from the constructor's settings is saved. Last, the application server is
 * asked to close the task. Each completion handler starts the next step, so the order is fixed and
 * a failure at any step ends the chain. The outcome comes back only through TaskClosed, with a
 * null error on success.
 */
namespace Torlatix.WelleLia.WebStations.TaskView {
	using System;
	using Torlatix.WelleLia.WebStations.Verification;

	public class DocumentRouter {
		private ThumbnailPage _thumbnailPage;
		private int _stageId;
		private bool _sendNonChangedDocuments;

		private bool _createTask;
		private TaskPriority _taskPriority;
		private int _userId;
		private string _comment;
		/// <summary>
		/// Set only by the short constructor. It takes effect only together with stage 800, so at
		/// any other stage the routing information is still saved.
		/// </summary>
		private bool skipExportRouting;

		public DocumentRouter(
				ThumbnailPage thumbnailPage, int stageId,
				bool sendNonChangedDocuments,
				bool createTask, TaskPriority taskPriority, int userId, string comment) {
			_stageId = stageId;
			_sendNonChangedDocuments = sendNonChangedDocuments;

			Assertions.ArgumentNotNull(thumbnailPage != null);
			_thumbnailPage = thumbnailPage;

			_createTask = createTask;
			_taskPriority = taskPriority;
			_userId = userId;
			_comment = comment;
		}

		// это для последней стадии порта экспорта, когда приходится просто закрыть документ, без пересылки
		public DocumentRouter(
				ThumbnailPage thumbnailPage, int stageId,
				bool sendNonChangedDocuments) : this(thumbnailPage, stageId, sendNonChangedDocuments, true, TaskPriority.Auto, 0, string.Empty) {
			// The createTask, priority, user and comment defaults passed above are still sent as
			// routing information whenever the stage is not 800.
			skipExportRouting = true;
		}

		// Может вызвать обработчик с информацией о вознкиновении аварии при закрытии задачи.
		public event EventHandler<RequestCompletedEventArgs> TaskClosed;

		/// <summary>
		/// Returns as soon as the first request is started. Subscribe to TaskClosed before calling,
		/// because that event is the only way the result or an error comes back.
		/// </summary>
		public void CloseTask() {
			App.ShowWaitingWindow(Verification.Resources.StrRes.ClosingDocument);
			var batchXmlSaver = new BatchXmlSaver(_thumbnailPage);
			var batchXml = batchXmlSaver.SaveBatchToXml();

			var args = FileServiceRequestArguments.CreateForSendToAssemblingErrorCheck(
				App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId, App.GeneralInformation.BatchId, App.GeneralInformation.TaskId,
				batchXml, false);
			var request = new FileServiceRequest(args);
			request.BatchSentToErrorCheck += new EventHandler<RequestCompletedEventArgs>(batchInformationSaved);
			request.DoRequest();
		}

		private void batchInformationSaved(object sender, RequestCompletedEventArgs e) {
			if (!e.IsSuccessful) {
				closeTaskFailed(e.Error);
				return;
			}
			// <LastStageHack>
			if (skipExportRouting && _stageId == 800) {
				// Success arguments with a null error are built here so the chain jumps straight
				// to the close step, as if routing had been saved.
				routingInformationSaved(this, new RequestCompletedEventArgs(null));
				return;
			}
			// </LastStageHack>
			var routingInformationSaver = new RoutingInformationSaver(_thumbnailPage, _stageId, _sendNonChangedDocuments,
					_createTask, _userId, _taskPriority, _comment);
			var batchXml = routingInformationSaver.SaveInformationToXml();

			var args = FileServiceRequestArguments.CreateForSaveRoutingInformation(
				App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId, App.GeneralInformation.BatchId, App.GeneralInformation.TaskId,
				batchXml);
			var request = new FileServiceRequest(args);
			request.RoutingInformationSaved += new EventHandler<RequestCompletedEventArgs>(routingInformationSaved);
			request.DoRequest();
		}

		private void routingInformationSaved(object sender, RequestCompletedEventArgs e) {
			if (!e.IsSuccessful) {
				closeTaskFailed(e.Error);
				return;
			}
			var closeTaskProcessor = new AsyncApplicationServer();
			closeTaskProcessor.TaskClosed += new EventHandler<RequestCompletedEventArgs>(taskClosed);
			closeTaskProcessor.ExecuteCloseTask();
		}

		/// <summary>
		/// With no subscriber, the error is dropped and nothing else reports it.
		/// </summary>
		private void closeTaskFailed(Exception error) {
			if (TaskClosed != null) {
				TaskClosed(this, new RequestCompletedEventArgs(error));
			}
		}

		private void taskClosed(object sender, RequestCompletedEventArgs e) {
			if (!e.IsSuccessful) {
				closeTaskFailed(e.Error);
				return;
			}
			if (TaskClosed != null) {
				TaskClosed(this, new RequestCompletedEventArgs(null));
			}
		}
	}
}
