/*
 * Drives one verification task. It loads the task XML, preferring a matching local copy from
 * isolated storage over the server's copy, and parses it into group, checkmark and context sets
 * plus page information. It then picks the first verification stage that has work. Group
 * verification results are folded into checkmarks and context fields, and sets that need no
 * checking are dropped. Finishing, cancelling or sending to exceptions first writes edits back
 * into the XML and saves it to the server, then calls the server and navigates away. A lost
 * connection tries to store the task locally and switches to offline mode.
 */
using System;
using System.IO;
using System.Linq;
using System.Collections.Generic;
using System.IO.IsolatedStorage;
using System.Threading;
using System.Windows;
using System.Windows.Browser;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class VerificationTask
	{
		/// <summary>
		/// Names of the two files kept in the application's isolated storage: the task identity
		/// lines and the saved task XML.
		/// </summary>
		public const string TaskDataFile = "TaskData.txt";
		public const string XmlFile = "Task.xml";

		/// <summary>
		/// ParseXml fills these on load and UpdateContextSetsAfterGroupVerification prunes them.
		/// SaveChangesToXml reads them back when saving.
		/// </summary>
		List<GroupVerificationSet> _groupSets = new List<GroupVerificationSet>();
		List<CheckmarkGroupSet> _checkmarkSets = new List<CheckmarkGroupSet>();
		List<ContextVerificationSet> _contextSets = new List<ContextVerificationSet>();

		/// <summary>
		/// Keyed by page id and filled by ParseXml alongside the sets.
		/// </summary>
		Dictionary<string, PageInformation> _pageInformations = new Dictionary<string, PageInformation>();
		PageImageCollection _pageImages = new PageImageCollection();
		TaskInformation _taskInformation = new TaskInformation();
		TaskStatistics _taskStatistics = new TaskStatistics();

		/// <summary>
		/// Keeps the timer referenced, because an unreferenced System.Threading.Timer can be
		/// collected and stop firing.
		/// </summary>
		Timer _updateTicketTimer;

		public IList<GroupVerificationSet> GroupSets
		{
			get { return _groupSets; }
		}

		public IList<CheckmarkGroupSet> CheckmarkSets
		{
			get { return _checkmarkSets; }
		}

		public IList<ContextVerificationSet> ContextSets
		{
			get { return _contextSets; }
		}

		public PageImageCollection PageImages
		{
			get { return _pageImages; }
		}

		public TaskInformation TaskInformation
		{
			get { return _taskInformation; }
		}

		public TaskStatistics TaskStatistics
		{
			get { return _taskStatistics; }
		}

		public PageInformation GetPageInformation(string pageId)
		{
			// The id must be non-empty; an unknown page id returns null.
			Assertions.ArgumentValid(!string.IsNullOrEmpty(pageId));
			PageInformation result;
			if (_pageInformations.TryGetValue(pageId, out result))
			{
				return result;
			}
			return null;
		}

		/// <summary>
		/// Cleared before each step that navigates away, and set back to true when that step fails
		/// so the user stays on a page that asks again.
		/// </summary>
		public bool ShouldConfirmExit
		{
			get { return _shouldConfirmExit; }
			set { _shouldConfirmExit = value; }
		}

		bool _shouldConfirmExit = true;
		/// <summary>
		/// Set when a server save reports a lost connection; only the public setter turns it back
		/// off.
		/// </summary>
		bool _isInOfflineMode = false;
		VerificationXmlProcessor _verificationXmlProcessor = new VerificationXmlProcessor();

		public bool IsInOfflineMode
		{
			get { return _isInOfflineMode; }
			set { _isInOfflineMode = value; }
		}

		/// <summary>
		/// Starts the asynchronous load; taskXmlLoaded continues once the server's document
		/// arrives.
		/// </summary>
		public void LoadXml()
		{
			LoadXmlRequest l = new LoadXmlRequest();
			l.XmlLoaded += new EventHandler<XmlLoadedEventArgs>(taskXmlLoaded);
			l.DoRequest();
		}

		void taskXmlLoaded(object sender, XmlLoadedEventArgs e)
		{
			// Started before parsing, so the ticket is refreshed even if the XML turns out to be
			// invalid.
			startUpdateTicketTimer();

			bool isLoadedFromLocalStorage = false;
			try
			{
				//  get the xml document
				XDocument taskXml = tryLoadXmlFromIsolatedStorage();
				// A local copy is returned only when it was saved for this same task, user,
				// project and batch. It then replaces the server's document, so locally stored
				// edits are resumed.
				if (taskXml != null)
				{
					isLoadedFromLocalStorage = true;
				}
				else
				{
					taskXml = e.Document;
				}

				//  parse the xml document
				_verificationXmlProcessor.VerificationXml = taskXml;
				// Fills all four collections in one pass. Any exception from parsing or from the
				// steps below sends the application to the invalid-XML stage.
				_verificationXmlProcessor.ParseXml(_groupSets, _checkmarkSets, _contextSets, _pageInformations);

				//  set general info
				_taskInformation.BatchName = _verificationXmlProcessor.GetBatchName();
				_taskInformation.HideAreaWithoutVerificationData = _verificationXmlProcessor.HideAreaWithoutVerificationData;

				initStatistics();
			}
			catch (Exception ex)
			{
				App.SetInvalidXmlError(ex);
				App.ChangeVerificationStage(VerificationStage.InvalidXml);
				return;
			}

			// Stages are tried in a fixed order: groups, then checkmarks, then context fields.
			// Context and checkmark sets are pruned here only when there is no group stage,
			// because group results feed into them.
			if (_groupSets.Count > 0)
			{
				App.ChangeVerificationStage(VerificationStage.GroupVerification);
				return;
			}
			UpdateContextSetsAfterGroupVerification();
			if (_checkmarkSets.Count > 0)
			{
				App.ChangeVerificationStage(VerificationStage.CheckmarkGroupVerification);
				return;
			}
			if (_contextSets.Count > 0)
			{
				App.ChangeVerificationStage(VerificationStage.ContextVerification);
				return;
			}
			// The two nothing-to-verify stages differ only in whether the task came from local
			// storage.
			if (isLoadedFromLocalStorage)
			{
				App.ChangeVerificationStage(VerificationStage.NothingToVerifyFromLocalStorage);
			}
			else
			{
				App.ChangeVerificationStage(VerificationStage.NothingToVerify);
			}
		}

		/// <summary>
		/// Registers every object of every set before any pruning happens, so the counts include
		/// objects that are later filtered out.
		/// </summary>
		void initStatistics()
		{
			foreach (GroupVerificationSet set in _groupSets)
			{
				foreach (GroupVerificationObject obj in set.Symbols)
				{
					_taskStatistics.InitStatisticsForGroupVerificationObject(obj);
				}
			}

			foreach (CheckmarkGroupSet set in _checkmarkSets)
			{
				foreach (CheckmarkGroupObject groupObj in set.CheckmarkGroups)
				{
					_taskStatistics.InitStatisticsForCheckmarkVerificationObject(groupObj);
				}
			}

			foreach (ContextVerificationSet set in _contextSets)
			{
				foreach (ContextVerificationObject obj in set.Fields)
				{
					_taskStatistics.InitStatisticsForContextVerificationObject(obj);
				}
			}
		}

		void startUpdateTicketTimer()
		{
			// The first tick comes after ten minutes, then it repeats every ten minutes.
			_updateTicketTimer = new Timer(updateTicketTimerFired, null,
				TimeSpan.FromMinutes(10), TimeSpan.FromMinutes(10));
		}

		void updateTicketTimerFired(object state)
		{
			// System.Threading.Timer calls back on a thread-pool thread, so the server request is
			// queued onto the UI dispatcher.
			App.CurrentDispatcher.BeginInvoke(() =>
				{
					AsyncApplicationServer s = new AsyncApplicationServer();
					s.TicketUpdated += new EventHandler<RequestCompletedEventArgs>(ticketUpdated);
					s.ExecuteUpdateTicket();
				});
		}

		void ticketUpdated(object sender, RequestCompletedEventArgs e)
		{
			// A failed refresh is only logged and the task carries on.
			if (!e.IsSuccessful)
			{
				ApplicationLogger.WriteExceptionToLog(e.Error);
			}
		}

		public void SendToExceptions()
		{
			SendToExceptionsChildWindow w = new SendToExceptionsChildWindow();
			w.Closed += exceptionsWindowClosed;
			w.Show();
		}

		void exceptionsWindowClosed(object sender, EventArgs e)
		{
			SendToExceptionsChildWindow send = (SendToExceptionsChildWindow)sender;
			// Any result other than the two save choices leaves the task as it is.
			switch (send.Result)
			{
				case SendToExceptionsResult.SaveChanges:
					sendToExceptions(send.Comment, true);
					break;
				case SendToExceptionsResult.DoNotSaveChanges:
					sendToExceptions(send.Comment, false);
					break;
			}
		}

		/// <summary>
		/// Kept in a field because the server call happens later, after the XML save completes
		/// asynchronously.
		/// </summary>
		string _sendToExceptionsComment;

		public void SendToExceptionsSilently(string comment)
		{
			// Sends without saving and without showing the dialog.
			sendToExceptions(comment, false);
		}

		void sendToExceptions(string comment, bool shouldSaveChanges)
		{
			// A non-empty comment is required.
			Assertions.ArgumentValid(!string.IsNullOrEmpty(comment));
			_sendToExceptionsComment = comment;
			App.ShowWaitWindow(StringRes.WaitSendToExceptions);
			// Restored by taskSentToExceptions on failure, or by connectionToServerLost if the
			// save loses the connection.
			_shouldConfirmExit = false;
			if (shouldSaveChanges)
			{
				// Edits are written into the XML document before it is handed to the request.
				_verificationXmlProcessor.SaveChangesToXml(_groupSets, _checkmarkSets, _contextSets);
				SaveXmlRequest s = new SaveXmlRequest(_verificationXmlProcessor.VerificationXml);
				s.ConnectionLost += new EventHandler(connectionToServerLost);
				s.XmlSaved += new EventHandler(sendToExceptionsXmlSaved);
				s.DoRequest();
			}
			else
			{
				sendToExceptionsAtServer(false);
			}
		}

		void sendToExceptionsXmlSaved(object sender, EventArgs e)
		{
			sendToExceptionsAtServer(true);
		}

		void sendToExceptionsAtServer(bool shouldSaveChanges)
		{
			// Both the save path and the direct path end here and send the stored comment from the
			// UI dispatcher.
			App.CurrentDispatcher.BeginInvoke(() =>
				{
					AsyncApplicationServer s = new AsyncApplicationServer();
					s.TaskSentToExceptions += new EventHandler<RequestCompletedEventArgs>(taskSentToExceptions);
					s.ExecuteSendTaskToExceptions(_sendToExceptionsComment);
				});
		}

		void taskSentToExceptions(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				// On failure the wait window is hidden, exit confirmation is re-armed, and the
				// user stays on the page with a message.
				ApplicationLogger.WriteExceptionToLog(e.Error);
				
				App.HideWaitWindow();
				_shouldConfirmExit = true;

				MessageBoxChildWindow w = new MessageBoxChildWindow(StringRes.ServerNotFound);
				w.Show();
			}
			else
			{
				_shouldConfirmExit = false;
                // Goes to the documents page when the task was opened from the document view,
                // otherwise to the queue list.
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(this.TaskInformation.ShouldReturnToDocView ?
                    NonLocalizedStrings.DocumentsPagePath :
                    NonLocalizedStrings.QueueListPagePath)));
			}
		}

		/// <summary>
		/// Saves first; request_XmlSaved then closes the task through goToCloseTask, and taskClosed
		/// navigates away.
		/// </summary>
		public void FinishVerification()
		{
			App.ShowWaitWindow(StringRes.WaitSaveChanges);
			_shouldConfirmExit = false;
			_verificationXmlProcessor.SaveChangesToXml(_groupSets, _checkmarkSets, _contextSets);
			SaveXmlRequest s = new SaveXmlRequest(_verificationXmlProcessor.VerificationXml);
			s.ConnectionLost += new EventHandler(connectionToServerLost);
			s.XmlSaved += new EventHandler(request_XmlSaved);
			s.DoRequest();
		}

		/// <summary>
		/// Closes the task without saving. It is also reached after the save done by
		/// SaveChangesAndNothingToVerify.
		/// </summary>
		public void NothingToVerify()
		{
			App.ShowWaitWindow(StringRes.WaitCloseTask);
			AsyncApplicationServer s = new AsyncApplicationServer();
			s.TaskClosed += new EventHandler<RequestCompletedEventArgs>(taskClosed);
			s.ExecuteCloseTask();
		}

		void taskClosed(object sender, RequestCompletedEventArgs e)
		{
			// Unlike cancelling and sending to exceptions, a failed close is only logged and the
			// page still navigates away.
			if (!e.IsSuccessful)
			{
				ApplicationLogger.WriteExceptionToLog(e.Error);
			}

			_shouldConfirmExit = false;
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(this.TaskInformation.ShouldReturnToDocView ?
                NonLocalizedStrings.DocumentsPagePath :
                NonLocalizedStrings.QueueListPagePath)));
		}

		/// <summary>
		/// Saves first, then tells the user there is nothing to verify and closes the task.
		/// </summary>
		public void SaveChangesAndNothingToVerify()
		{
			App.ShowWaitWindow(StringRes.WaitSaveChanges);
			_shouldConfirmExit = false;
			_verificationXmlProcessor.SaveChangesToXml(_groupSets, _checkmarkSets, _contextSets);
			SaveXmlRequest s = new SaveXmlRequest(_verificationXmlProcessor.VerificationXml);
			s.ConnectionLost += new EventHandler(connectionToServerLost);
			s.XmlSaved += new EventHandler(nothingToVerifyAfterSave);
			s.DoRequest();
		}

		void nothingToVerifyAfterSave(object sender, EventArgs e)
		{
			// The message box blocks until it is dismissed; NothingToVerify then closes the task.
			App.CurrentDispatcher.BeginInvoke(() =>
				{
					MessageBox.Show(StringRes.NothingToVerify, StringRes.MessageBoxCaption, MessageBoxButton.OK);
					NothingToVerify();
				});
		}

		void connectionToServerLost(object sender, EventArgs e)
		{
			// Reached from any of the save requests. The edits are already in the XML, so they are
			// stored locally and a later load of the same task can resume from them. A failure
			// while storing is ignored and the message is shown anyway.
			App.HideWaitWindow();
			_shouldConfirmExit = true;

			//  try to save changes to local storage
			try
			{
				using (IsolatedStorageFile isf = IsolatedStorageFile.GetUserStoreForApplication())
				{
					App.CurrentTask.SaveXmlToIsolatedStorage(isf);
				}
			}
			catch (Exception)
			{
			}
			MessageBoxChildWindow w = new MessageBoxChildWindow(StringRes.ConnectionLost);
			w.Show();
			_isInOfflineMode = true;
		}

		public void SaveChangesAndCancelTask()
		{
			App.ShowWaitWindow(StringRes.WaitSaveChanges);
			_shouldConfirmExit = false;
			_verificationXmlProcessor.SaveChangesToXml(_groupSets, _checkmarkSets, _contextSets);
			SaveXmlRequest s = new SaveXmlRequest(_verificationXmlProcessor.VerificationXml);
			s.ConnectionLost += new EventHandler(connectionToServerLost);
			s.XmlSaved += new EventHandler(request_CancelAfterSavingChanges);
			s.DoRequest();
		}

		void request_XmlSaved(object sender, EventArgs e)
		{
			// The task is closed at the server only after the save has succeeded.
			App.CurrentDispatcher.BeginInvoke(() =>
				{
					goToCloseTask();
				});
		}

		public void Cancel()
		{
			// Cancels without saving; cancelCurrentTask clears the local copies.
			App.ShowWaitWindow(StringRes.WaitCancelTask);
			_shouldConfirmExit = false;
			cancelCurrentTask();
		}

		void request_CancelAfterSavingChanges(object sender, EventArgs e)
		{
			// Cancels at the server only after the save has succeeded.
			App.CurrentDispatcher.BeginInvoke(() =>
				{
					cancelCurrentTask();
				});
		}

		void cancelCurrentTask()
		{
			// Removing the local copy first keeps a later load of this task from reopening the
			// cancelled edits.
			clearIsolatedStorage();
			AsyncApplicationServer s = new AsyncApplicationServer();
			s.TaskCanceled += new EventHandler<RequestCompletedEventArgs>(taskCanceled);
			s.ExecuteCancelTaskAndCloseSession();
		}

		void taskCanceled(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				// A failed cancel leaves the user on the page, with exit confirmation re-armed and
				// a message shown.
				ApplicationLogger.WriteExceptionToLog(e.Error);

				App.HideWaitWindow();
				_shouldConfirmExit = true;

				MessageBoxChildWindow w = new MessageBoxChildWindow(StringRes.ServerNotFound);
				w.Show();
			}
			else
			{
				_shouldConfirmExit = false;
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(this.TaskInformation.ShouldReturnToDocView ? 
                    NonLocalizedStrings.DocumentsPagePath : 
                    NonLocalizedStrings.QueueListPagePath)));
			}
		}

		void goToCloseTask()
		{
			AsyncApplicationServer s = new AsyncApplicationServer();
			s.TaskClosed += new EventHandler<RequestCompletedEventArgs>(taskClosed);
			s.ExecuteCloseTask();
		}

		public void UpdateContextSetsAfterGroupVerification()
		{
			var contextCorrections = new List<Tuple<GroupVerificationObject, ContextVerificationObject, int>>();
			foreach (GroupVerificationSet set in _groupSets)
			{
				// Sets whose original value is "true" or "false" hold checkmark symbols, and their
				// results are applied to the matching checkmarks.
				if (set.OriginalSymbolValue == "true" || set.OriginalSymbolValue == "false")
				{
					foreach (GroupVerificationObject obj in set.Symbols)
					{
						correctCheckmarkGroups(obj);
					}
				}

				foreach (GroupVerificationObject obj in set.Symbols)
				{
					ContextVerificationObject contextObject = null;
					int symbolIndex = 0;
					// Corrections are collected first and applied later in one ordered pass.
					if (findContextObject(obj, ref contextObject, ref symbolIndex))
					{
						contextCorrections.Add(Tuple.Create(obj, contextObject, symbolIndex));
					}
				}
			}
			// Highest symbol index first, so a deletion does not shift the indexes still to apply.
			foreach (var correction in contextCorrections.OrderByDescending(c => c.Item3))
			{
				correctContextObject(correction.Item1, correction.Item2, correction.Item3);
			}
			// Walks backwards so that RemoveAt on the current index does not skip the next set;
			// the inner loop does the same for fields.
			for (int i = _contextSets.Count - 1; i >= 0; i--)
			{
				ContextVerificationSet set = _contextSets[i];
				var fields = set.Fields;
				switch (set.VerificationMode)
				{
					// Keeps only fields that have errors or still have a symbol flagged Uncertain.
					// A field whose only uncertain symbol was confirmed above now has flag None
					// and is removed here.
					case FieldVerificationMode.VerifyUncertain:
						for (int j = fields.Count - 1; j >= 0; j--)
						{
							if (!fields[j].HasErrors && !fields[j].SymbolFlags.Contains(SymbolProperties.Uncertain))
							{
								fields.RemoveAt(j);
							}
						}
						break;
					case FieldVerificationMode.VerifyNever:
						fields.Clear();
						break;
					case FieldVerificationMode.VerifyAlways:
						//  no-op
						break;
					default:
						// Any other mode fails the assertion.
						Assertions.ArgumentValid(false);
						break;
				}
				// A set left with no fields is removed, whatever its mode.
				if (fields.Count == 0)
				{
					_contextSets.RemoveAt(i);
				}
			}
			removeCertainCheckmarkGroups();
		}

		bool findContextObject(GroupVerificationObject groupObject, ref ContextVerificationObject contextObject, ref int symbolIndex)
		{
			// References have the form field_index, e.g. "F7_2" gives field F7 and symbol 2.
			// Postponed and rejected symbols are never applied.
			if (groupObject.State == VerificationObjectState.Postponed ||
				groupObject.State == VerificationObjectState.Rejected)
			{
				contextObject = null;
				symbolIndex = 0;
				return false;
			}
			string[] ids = groupObject.ReferenceString.Split('_');
			// Exactly one underscore is allowed, so "A_B_2" or a non-numeric index yields no
			// match.
			if (ids.Length != 2 || !int.TryParse(ids[1], out symbolIndex))
			{
				contextObject = null;
				symbolIndex = 0;
				return false;
			}
			// A negative index, an index at or past the end of the field's text, or an unknown
			// field returns false. contextObject may still be set when false is returned, so
			// callers rely on the return value.
			if (symbolIndex >= 0 &&
				_verificationXmlProcessor.FieldReferenceStrings.TryGetValue(ids[0], out contextObject) &&
				symbolIndex < contextObject.Text.Length)
			{
				return true;
			}
			return false;
		}

		void correctContextObject(GroupVerificationObject groupObject, ContextVerificationObject contextObject,
			int symbolIndex)
		{
			if (groupObject.State == VerificationObjectState.Confirmed)
			{
				contextObject.SymbolFlags[symbolIndex] = SymbolProperties.None;
			}
			else if (groupObject.State == VerificationObjectState.Corrected)
			{
				// Clears the flag and swaps the character for the corrected value, e.g. "a?c" with
				// index 1 and value "b" gives "abc".
				contextObject.SymbolFlags[symbolIndex] = SymbolProperties.None;
				string text = contextObject.Text.Remove(symbolIndex, 1);
				contextObject.Text = text.Insert(symbolIndex, groupObject.CorrectedSymbolValue);
			}
			else if (groupObject.State == VerificationObjectState.Deleted)
			{
				// Removes both the flag and the character, so the flag list stays at one entry per
				// character.
				contextObject.SymbolFlags.RemoveAt(symbolIndex);
				contextObject.Text = contextObject.Text.Remove(symbolIndex, 1);
			}
			else
			{
				// findContextObject already filters out Postponed and Rejected; any other state
				// fails the assertion.
				Assertions.ArgumentValid(false);
			}
		}

		void correctCheckmarkGroups(GroupVerificationObject groupObject)
		{
			// Confirmed marks the checkmark verified as it is, while Corrected flips its checked
			// state first. Other states, or a reference with no matching checkmark, change
			// nothing.
			if (groupObject.State == VerificationObjectState.Confirmed || groupObject.State == VerificationObjectState.Corrected)
			{
				CheckmarkObject checkmarkObject = findCheckmark(groupObject.ReferenceString);
				if (checkmarkObject != null)
				{
					if (groupObject.State == VerificationObjectState.Corrected)
					{
						checkmarkObject.IsChecked = !checkmarkObject.IsChecked;
					}
					checkmarkObject.IsVerified = true;
				}
			}
		}

		/// <summary>
		/// The parent checkmark group reference is the part before the last id-parts separator (the
		/// one a checkmark's reference is built with); the match inside the group ignores case.
		/// Returns null if there is no separator or no match.
		/// </summary>
		CheckmarkObject findCheckmark(string referenceString)
		{
			int separatorIndex = referenceString.LastIndexOf(TaskXmlSchema.IdPartsSeparator);
			if (separatorIndex == -1)
			{
				return null;
			}
			string parentReferenceString = referenceString.Substring(0, separatorIndex);
			CheckmarkGroupObject checkmarkGroup;
			if (_verificationXmlProcessor.CheckmarkGroupReferenceStrings.TryGetValue(parentReferenceString, out checkmarkGroup))
			{
				foreach (CheckmarkObject checkmarkObject in checkmarkGroup.Checkmarks)
				{
					if (referenceString.NoCaseEquals(checkmarkObject.ReferenceString))
					{
						return checkmarkObject;
					}
				}
			}
			return null;
		}

		void removeCertainCheckmarkGroups()
		{
			// Walks backwards for the same reason as the context sets, so removals do not skip the
			// next entry.
			for (int i = _checkmarkSets.Count - 1; i >= 0; i--)
			{
				CheckmarkGroupSet set = _checkmarkSets[i];
				var checkmarkGroups = set.CheckmarkGroups;
				switch (set.VerificationMode)
				{
					case FieldVerificationMode.VerifyNever:
						checkmarkGroups.Clear();
						break;
					case FieldVerificationMode.VerifyUncertain:
						// Only uncertain groups stay; certain ones are marked Confirmed before
						// they leave the list.
						for (int j = checkmarkGroups.Count - 1; j >= 0; j--)
						{
							if (!isCheckmarkGroupUncertain(checkmarkGroups[j]))
							{
								checkmarkGroups[j].State = VerificationObjectState.Confirmed;
								checkmarkGroups.RemoveAt(j);
							}
						}
						break;
					case FieldVerificationMode.VerifyAlways:
						//  no-op
						break;
					default:
						Assertions.ArgumentValid(false);
						break;
				}
				// Empty sets are dropped, which can leave no checkmark stage at all.
				if (checkmarkGroups.Count == 0)
				{
					_checkmarkSets.RemoveAt(i);
				}
			}
		}

		bool isCheckmarkGroupUncertain(CheckmarkGroupObject checkmarkGroup)
		{
			// A group counts as certain only if it has no errors, every checkmark is verified, and
			// the number checked lies within MinSelectedCount..MaxSelectedCount. For example, with
			// min 1 and max 1, two checked marks make the group uncertain.
			if (checkmarkGroup.HasErrors)
			{
				return true;
			}
			int selectedCheckmarkCount = 0;
			foreach (CheckmarkObject checkmarkObject in checkmarkGroup.Checkmarks)
			{
				if (!checkmarkObject.IsVerified)
				{
					return true;
				}
				if (checkmarkObject.IsChecked)
				{
					++selectedCheckmarkCount;
				}
			}
			return selectedCheckmarkCount < checkmarkGroup.MinSelectedCount || selectedCheckmarkCount > checkmarkGroup.MaxSelectedCount;
		}

		public int XmlSize
		{
			get
			{
				// Requires a loaded document. The size is the character count of the serialized
				// text, not a byte count.
				if (_verificationXmlProcessor.VerificationXml == null)
				{
					Assertions.OperationValid(false);
				}
				return _verificationXmlProcessor.VerificationXml.ToString().Length;
			}
		}

		public void SaveXmlToIsolatedStorage(IsolatedStorageFile isolatedStorage)
		{
			// The identity file is written first, then edits are pushed into the XML, then the XML
			// is written. checkTaskDataFile later compares the identity lines with the current
			// task.
			saveTaskDataFile(isolatedStorage);
			_verificationXmlProcessor.SaveChangesToXml(_groupSets, _checkmarkSets, _contextSets);
			saveXmlFile(isolatedStorage);
		}

		void saveTaskDataFile(IsolatedStorageFile isolatedStorage)
		{
			// Writes six lines in a fixed order, and checkTaskDataFile reads them back in that
			// same order.
			if (isolatedStorage.FileExists(TaskDataFile))
			{
				isolatedStorage.DeleteFile(TaskDataFile);
			}
			using (IsolatedStorageFileStream stream = isolatedStorage.CreateFile(TaskDataFile))
			{
				using (StreamWriter writer = new StreamWriter(stream))
				{
					writer.WriteLine(_taskInformation.TaskId);
					writer.WriteLine(_taskInformation.FullUserName);
					writer.WriteLine(_taskInformation.ProjectGuid);
					writer.WriteLine(_taskInformation.ProjectId);
					writer.WriteLine(_taskInformation.ProjectName);
					writer.WriteLine(_taskInformation.BatchId);
				}
			}
		}

		void saveXmlFile(IsolatedStorageFile isolatedStorage)
		{
			if (isolatedStorage.FileExists(XmlFile))
			{
				isolatedStorage.DeleteFile(XmlFile);
			}
			using (IsolatedStorageFileStream stream = isolatedStorage.CreateFile(XmlFile))
			{
				using (StreamWriter writer = new StreamWriter(stream))
				{
					_verificationXmlProcessor.VerificationXml.Save(writer);
				}
			}
		}

		XDocument tryLoadXmlFromIsolatedStorage()
		{
			try
			{
				// Returns a document only when the identity file matches the current task and the
				// XML file exists; otherwise it returns null.
				using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					if (checkTaskDataFile(isolatedStorage))
					{
						return loadXmlFile(isolatedStorage);
					}
					return null;
				}
			}
			catch (Exception)
			{
				//  ignore corrupted local storage and load file from server
				return null;
			}
		}

		bool checkTaskDataFile(IsolatedStorageFile isolatedStorage)
		{
			if (!isolatedStorage.FileExists(TaskDataFile))
			{
				return false;
			}
			using (IsolatedStorageFileStream stream = isolatedStorage.OpenFile(TaskDataFile, FileMode.Open, FileAccess.Read))
			{
				using (StreamReader reader = new StreamReader(stream))
				{
					// Compares line by line and stops at the first mismatch; a missing line reads
					// as null and fails. A copy saved for another batch differs only on the last
					// line and is ignored.
					return reader.ReadLine() == _taskInformation.TaskId.ToString() &&
						reader.ReadLine() == _taskInformation.FullUserName &&
						reader.ReadLine() == _taskInformation.ProjectGuid.ToString() &&
						reader.ReadLine() == _taskInformation.ProjectId.ToString() &&
						reader.ReadLine() == _taskInformation.ProjectName &&
						reader.ReadLine() == _taskInformation.BatchId.ToString();
				}
			}
		}

		XDocument loadXmlFile(IsolatedStorageFile isolatedStorage)
		{
			// A missing XML file yields null even when the identity file matched.
			if (!isolatedStorage.FileExists(XmlFile))
			{
				return null;
			}
			using (IsolatedStorageFileStream stream = isolatedStorage.OpenFile(XmlFile, FileMode.Open, FileAccess.Read))
			{
				using (StreamReader reader = new StreamReader(stream))
				{
					return XDocument.Load(reader);
				}
			}
		}

		void clearIsolatedStorage()
		{
			// Failures are ignored, so cancelling still goes on to the server.
			try
			{
				using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
				{
					if (isolatedStorage.FileExists(TaskDataFile))
					{
						isolatedStorage.DeleteFile(TaskDataFile);
					}
					if (isolatedStorage.FileExists(XmlFile))
					{
						isolatedStorage.DeleteFile(XmlFile);
					}
				}
			}
			catch (Exception)
			{
			}
		}
	}
}
