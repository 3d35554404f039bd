/*
 * Runs a server-side rule check as a chain of asynchronous requests. The chain saves the document
 * XML, sends the batch to error checking, runs CheckErrorsForBatch, reloads the document and
 * finishes the error check by its request ID. If RuleChecked has a subscriber, the result and any
 * error go to it. Otherwise the checker manages the waiting and information windows itself, or,
 * when it was created before exit, sets IsRuleCheckFailed and raises OnClosingRulesChecked.
 */
using System;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ServerRuleChecker
	{
		/// <summary>
		/// Static, so it blocks overlapping checks across every instance; each completion and
		/// failure path in this class resets it.
		/// </summary>
		private static bool isProcessing = false;
		public event EventHandler OnClosingRulesChecked;
		public event EventHandler<RequestCompletedEventArgs> RuleChecked;

		private VerificationDocument _document;
		private int _lastRequestId;
		private bool _isBeforeExit;
		private bool _isRuleCheckFailed;
		private RegionView _pageImageView;

		public ServerRuleChecker(VerificationDocument document, RegionView pageImageView, bool isBeforeExit)
		{
			Assertions.ArgumentNotNull(document != null);
			_document = document;
			_pageImageView = pageImageView;
			_isBeforeExit = isBeforeExit;
		}

		public void CheckRules()
		{
			// A second call while a check is running returns without doing anything.
			if (isProcessing) return;
			isProcessing = true;

			// The waiting window is shown only when no RuleChecked subscriber takes the result.
			if (RuleChecked == null)
				App.ShowWaitingWindow(StrRes.CheckingRules);
			var info = _document.Information;
			//first document is saved
			XDocument xDoc = new DocumentXmlSaver(_document).SaveDocumentToXml();

			FileServiceRequestArguments saveDocumentArguments = FileServiceRequestArguments.CreateForSaveDocument(
				new Uri(info.ApplicationServerUrl),
				info.SessionId,
				info.ProjectId,
				info.BatchId,
				info.DocumentId,
				info.DocumentVersion,
				xDoc,
				-1);
			FileServiceRequest saveDocumentRequest = new FileServiceRequest(saveDocumentArguments);
			// The chain continues in documentSentToRuleCheck once the save request completes.
			saveDocumentRequest.DocumentSaved += documentSentToRuleCheck;
			saveDocumentRequest.DoRequest();
		}

		/// <summary>
		/// Extracts an integer from text such as name="digits", matching the name without regard to
		/// case, and returns 0 for empty input or when nothing matches. For RequestId="42", the
		/// match is 14 characters long, and Substring(11, 2) strips the name, the equals sign and
		/// the quotes to leave "42".
		/// </summary>
		public static int FindParameterValue(string source, string parameter)
		{
			if (string.IsNullOrEmpty(source) || string.IsNullOrEmpty(parameter))
				return 0;

			// Ищем '<параметр>="<цифры>"'
			var regex = new Regex(parameter + "=\"-?\\d+\"", RegexOptions.IgnoreCase);
			string parameterPair = regex.Match(source).Value;

			if (string.IsNullOrEmpty(parameterPair))
				return 0;

			var parameterPureValue = parameterPair.Substring(parameter.Length + 2, parameterPair.Length - parameter.Length - 3);

			return parameterPureValue.TryConvertToInt();
		}

		public bool IsRuleCheckFailed
		{
			get { return _isRuleCheckFailed; }
		}

		public VerificationDocument Document
		{
			get { return _document; }
		}

		private void raiseBeforeExit()
		{
			if (OnClosingRulesChecked != null)
				OnClosingRulesChecked(this, EventArgs.Empty);
		}

		#region Event handlers
		private void documentSentToRuleCheck(object sender, RequestCompletedEventArgs e)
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
			// The rule-check request uses the application-wide session and batch information, not
			// the document's own server URL.
			var xDoc = BatchXmlSaver.CreateXmlForRuleCheck(_document.Information.DocumentId);

			FileServiceRequestArguments sendDocumentArguments = FileServiceRequestArguments.CreateForSendToAssemblingErrorCheck(
				App.GeneralInformation.FileServiceUri,
				App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId,
				App.GeneralInformation.BatchId,
				App.GeneralInformation.TaskId,
				xDoc,
				true);
			var request = new FileServiceRequest(sendDocumentArguments);
			request.BatchSentToErrorCheck += batchSentToErrorCheck;
			request.DoRequest();
		}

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
			ServerActionRequest request = new ServerActionRequest(ServerActionType.CheckErrorsForBatch, App.GeneralInformation.SessionId.ToString());
			request.RequestCompleted += rulesChecked;
			request.DoAction();
		}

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
				var childWindow = new InformationChildWindow(StrRes.CheckRulesFailed);
				childWindow.Show();
			}
		}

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

			// The request ID stays 0 when the result carries none, and documentLoaded then skips
			// the finishing request.
			_lastRequestId = FindParameterValue(e.Result, NonLocalizedStrings.RequestIdParameter);
			CheckRulesRequestStatus rulesStatus = CheckRulesRequestStatus.Completed;
			// An empty result is treated as Completed; otherwise the status is read from the
			// result text and cast to the enum.
			if (!String.IsNullOrEmpty(e.Result))
				rulesStatus = (CheckRulesRequestStatus)FindParameterValue(e.Result, NonLocalizedStrings.RequestStatusParameter);

			switch (rulesStatus)
			{
				// A Pending status is reported as a server timeout rather than being polled again.
				case CheckRulesRequestStatus.Pending:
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
							var childWindow = new InformationChildWindow(StrRes.CheckRulesFailedTimeout);
							childWindow.Show();
						}
					}
					break;
				case CheckRulesRequestStatus.Completed:
					loadDocumentAfterRuleCheck();
					break;
				// InProcess and any unrecognised status value are both reported as a failed check.
				case CheckRulesRequestStatus.InProcess:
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
			// The training flag is carried over from the old document, because the reloaded
			// document replaces _document along with its header.
			bool useForTraining = _document.Header.UseForTraining;
			_document = loader.Document;
			_document.Header.UseForTraining = useForTraining;

			// Without a positive request ID there is nothing to finish, so the last step is called
			// directly with an empty result and no error.
			if (_lastRequestId <= 0)
			{
				temporaryFilesDeleted(null, new ServerActionRequestCompletedEventArgs(String.Empty, null));
				return;
			}
			ServerActionRequest request = new ServerActionRequest(ServerActionType.FinishBatchErrorCheck, 
				App.GeneralInformation.SessionId + " " + _lastRequestId);
			request.RequestCompleted += temporaryFilesDeleted;
			request.DoAction();
		}

		private void temporaryFilesDeleted(object sender, ServerActionRequestCompletedEventArgs e)
		{ 
			// A failure here is only logged; the check still completes normally afterwards.
			if(!e.IsSuccessful)
				ApplicationLogger.WriteExceptionToLog(e.Error);
			isProcessing = false;
			if (RuleChecked != null)
				RuleChecked(this, new RequestCompletedEventArgs(null));
			else
				showDocument();
		}
		
		private void showDocument()
		{
			// Without a page view nothing is updated, and OnClosingRulesChecked is not raised even
			// before exit.
			if (_pageImageView == null)
				return;
			int docIndex = App.FindDocumentIndex(_document.Information.DocumentId);
			// Replaces the document held by the matching document control with the reloaded one.
			App.DocumentControls[docIndex].DocumentXml = _document;
			//UI
			if (_isBeforeExit)
			{
				App.InitialFocusFieldIDs.Clear();
				_isRuleCheckFailed = false;
				raiseBeforeExit();
			}
			else
			{
				_pageImageView.ClearCurrentPageBitmap();
				App.ShowDocumentAfterRuleCheck(_document, false);
			}
		}
		#endregion
	}
}
