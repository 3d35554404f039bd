/*
 * Keeps lists of scan batches read from the host page's scan plugin through JavaScript calls, and
 * turns a batch's stage and counters into display text. Each refresh method asks the plugin to
 * refresh and clears its static list. It then keeps an info handle for each index and reads every
 * field through it, and releases the handles before the batch type control redraws its list.
 * UpdateBatchInfos also follows the last sent batch: once that batch is missing or uploaded, the
 * id is reset and a short timer may ask the page to close. The title and description methods read
 * only fields those refreshes fill.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Scanning {
	public class Batch {
		/// <summary>
		/// Stage numbers are cast straight from the plugin's status value in UpdateBatchInfos, so
		/// they must stay in step with it; Rescan is only ever set here, for rescan tasks. Ready
		/// shares 0 with Pending, so a switch can hold only one case for both.
		/// </summary>
		public enum BatchStage {
			Rescan = -1,
			Pending = 0,
			Ready = Pending, // a local batch not sent yet: it can be opened again
			Opened = 1,
			Waiting = 2,
			Uploading = 3,
			Uploaded = 4,
			Failed = 5
		}

		/// <summary>
		/// Stays -1 for entries in RescanTasks, because UpdateRescanBatchInfos never reads an id.
		/// </summary>
		public int ID = -1;
		public int BatchTypeID = -1;
		/// <summary>
		/// A value of 0 or more on a stage-0 batch decides between the canceled and pending titles
		/// below.
		/// </summary>
		public int ServerID = -1;
		public int RescanTaskID = -1; //for rescan task only
		public string Name = "";
		public int DocCount;
		public int PageCount;
		public int UploadedPageCount;
		public enum Priorities {
			Lowest = 0,
			Low = 1,
			Normal = 2,
			High = 3,
			Highest = 4
		};
		public Priorities Priority = Priorities.Normal;
		public BatchStage Stage;
		public string Comment = "";
		public string RescanComment = ""; //for rescan task only
		public DateTime CreationTime = new DateTime();
		public string ProcessingNotes = "";
		/// <summary>
		/// Counted in minutes, as the description splits it by 60: 570 is shown as 09 and 30.
		/// </summary>
		public int UploadingTimeRangeStart = -1; //for batch waiting uploading
		public int UploadingTimeRangeStop = -1; //for batch waiting uploading
		/// <summary>
		/// Shown plus one in the waiting title, so 2 attempts read as attempt 3.
		/// </summary>
		public int RepeatFailedTaskUploadingAttempts;

		/// <summary>
		/// Shared static state: each refresh replaces its list wholesale rather than merging.
		/// </summary>
		public static List<Batch> Batches = new List<Batch>();
		public static List<Batch> RescanTasks = new List<Batch>();

		/// <summary>
		/// Returns quietly when the page has no batch type control. If a plugin call throws, the
		/// error is shown, the list keeps the entries read so far, and the control still redraws
		/// with the rescan flag set.
		/// </summary>
		public static void UpdateRescanBatchInfos() {
			SelectBatchTypeControl control = ((MainPage)Application.Current.RootVisual).BatchTypeControl;
			if (control == null) {
				return;
			}
			try {
				// The plugin must refresh before the count below is asked for, or the count would
				// describe old data.
				HtmlPage.Window.Invoke("ScanPlugin_UpdateRescanBatchInfos");
				RescanTasks.Clear();
				// The plugin hands numbers back as double, hence the double casts before every int
				// conversion.
				double batchCount = (double)HtmlPage.Window.Invoke("ScanPlugin_getRescanBatchCount");
				for (int batchIndex = 0; batchIndex < batchCount; batchIndex++) {
					Batch batch = new Batch();
					double batchInfoHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepRescanBatchInfo", batchIndex);
					batch.BatchTypeID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getBatchTypeID", batchInfoHandle);
					batch.ServerID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getServerID", batchInfoHandle);
					batch.RescanTaskID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getRescanTaskID", batchInfoHandle);
					batch.Name = (string)HtmlPage.Window.Invoke("BatchInfo_getName", batchInfoHandle);
					batch.DocCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getExplicitDocumentCount", batchInfoHandle);
					batch.PageCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getPageCount", batchInfoHandle);
					batch.Priority = (Priorities)(int)(double)HtmlPage.Window.Invoke("BatchInfo_getPriority", batchInfoHandle);
					batch.Stage = BatchStage.Rescan;
					batch.Comment = (string)HtmlPage.Window.Invoke("BatchInfo_getComment", batchInfoHandle);
					batch.RescanComment = (string)HtmlPage.Window.Invoke("BatchInfo_getRescanComment", batchInfoHandle);
					// Creation time arrives as two 32-bit halves; casting each to uint keeps a
					// high bit from sign-extending. High 1 and low 5 give 4294967301, taken by
					// FromFileTime as 100-nanosecond ticks since 1601 and turned into local time.
					long batchCreationTime = (uint)((double)HtmlPage.Window.Invoke("BatchInfo_getCreationTimeHigh", batchInfoHandle));
					batchCreationTime <<= 32;
					batchCreationTime += (uint)((double)HtmlPage.Window.Invoke("BatchInfo_getCreationTimeLow", batchInfoHandle));
					batch.CreationTime = DateTime.FromFileTime(batchCreationTime);
					RescanTasks.Add(batch);
				}
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
			} catch (Exception ex) {
				App.ShowLastScanPluginError(ex, true);
			}
			control.UpdateBatchList(true);
		}

		/// <summary>
		/// Only the caller's first call should pass true: that is the one case where an open
		/// current batch is shown instead of closed.
		/// </summary>
		public static void UpdateBatchInfos(bool firstTime = false) {
			SelectBatchTypeControl control = ((MainPage)Application.Current.RootVisual).BatchTypeControl;
			if (control == null) {
				return;
			}
			bool batchIsUploading = false;
			try {
				HtmlPage.Window.Invoke("ScanPlugin_UpdateBatchInfos");
				Batches.Clear();
				double batchCount = (double)HtmlPage.Window.Invoke("ScanPlugin_getBatchCount");
				for (int batchIndex = 0; batchIndex < batchCount; batchIndex++) {
					Batch batch = new Batch();
					double batchInfoHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchInfo", batchIndex);
					batch.ID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getID", batchInfoHandle);
					batch.BatchTypeID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getBatchTypeID", batchInfoHandle);
					batch.ServerID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getServerID", batchInfoHandle);
					batch.RescanTaskID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getRescanTaskID", batchInfoHandle);
					batch.Name = (string)HtmlPage.Window.Invoke("BatchInfo_getName", batchInfoHandle);
					batch.DocCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getExplicitDocumentCount", batchInfoHandle);
					batch.PageCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getPageCount", batchInfoHandle);
					batch.UploadedPageCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedPageCount", batchInfoHandle);
					batch.Priority = (Priorities)(int)(double)HtmlPage.Window.Invoke("BatchInfo_getPriority", batchInfoHandle);
					batch.Stage = (BatchStage)(int)(double)HtmlPage.Window.Invoke("BatchInfo_getStatus", batchInfoHandle);
					batch.Comment = (string)HtmlPage.Window.Invoke("BatchInfo_getComment", batchInfoHandle);
					batch.RescanComment = (string)HtmlPage.Window.Invoke("BatchInfo_getRescanComment", batchInfoHandle);
					batch.ProcessingNotes = (string)HtmlPage.Window.Invoke("BatchInfo_getProcessingNotes", batchInfoHandle);
					batch.UploadingTimeRangeStart = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadingTimeRangeStart", batchInfoHandle);
					batch.UploadingTimeRangeStop = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadingTimeRangeStop", batchInfoHandle);
					batch.RepeatFailedTaskUploadingAttempts = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getRepeatFailedTaskUploadingAttempts", batchInfoHandle);
					long batchCreationTime = (uint)((double)HtmlPage.Window.Invoke("BatchInfo_getCreationTimeHigh", batchInfoHandle));
					batchCreationTime <<= 32;
					batchCreationTime += (uint)((double)HtmlPage.Window.Invoke("BatchInfo_getCreationTimeLow", batchInfoHandle));
					batch.CreationTime = DateTime.FromFileTime(batchCreationTime);
					Batches.Add(batch);
					// Marks that the last sent batch is still listed and not yet uploaded.
					if (App.LastSentBatchID >= 0 && batch.ID == App.LastSentBatchID && batch.Stage != BatchStage.Uploaded) {
						batchIsUploading = true;
					}
				}
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
				// Missing from the list or uploaded both count as done, so the remembered id is
				// cleared.
				if (App.LastSentBatchID >= 0 && !batchIsUploading) {
					App.LastSentBatchID = -1;
					if (App.CloseAfterSentBatchUploaded) {
						// The list is redrawn before the timer starts, since the return below
						// skips the usual redraw at the end.
						control.UpdateBatchList(false);
						DispatcherTimer closeAfterSentBatchUploadedTimer = new DispatcherTimer();
						// A 100 millisecond delay lets the redraw happen before the page is asked
						// to close.
						closeAfterSentBatchUploadedTimer.Interval = new TimeSpan(0, 0, 0, 0, 100);
						closeAfterSentBatchUploadedTimer.Tick += new EventHandler(closeAfterSentBatchUploadedTimer_Tick);
						closeAfterSentBatchUploadedTimer.Start();
						return;
					}
				}
				// When a batch is open in the plugin, the first call shows it unless a listed
				// batch belongs to the open rescan task. Otherwise it is closed and the method
				// calls itself with firstTime false to read the list again.
				if ((bool)HtmlPage.Window.Invoke("ScanPlugin_HasCurrentBatch")) {
					bool hasRescanBatch = false;
					if (App.OpenRescanTaskId >= 0) {
						foreach (Batch batch in Batches) {
							if (batch.RescanTaskID == App.OpenRescanTaskId) {
								hasRescanBatch = true;
								break;
							}
						}
					}
					if (firstTime && !hasRescanBatch) {
						((App.Current.RootVisual as MainPage)).ShowCurrentBatch();
					} else {
						HtmlPage.Window.Invoke("ScanPlugin_CloseCurrentBatch");
						UpdateBatchInfos();
					}
				    // Skips the final redraw; in the close branch the recursive call has already
				    // done it.
				    return;
				}
			} catch (Exception ex) {
				App.ShowLastScanPluginError(ex, true);
			}
			control.UpdateBatchList(false);
		}

		/// <summary>
		/// Stopping the timer first makes the close request fire once.
		/// </summary>
		private static void closeAfterSentBatchUploadedTimer_Tick(object sender, EventArgs e) {
			((DispatcherTimer)sender).Stop();
			HtmlPage.Window.Invoke("closeAfterSentBatchUploaded");
		}

		public static string GenerateBatchStageTitle(Batch batch) {
			string stageTitle = "";
			switch (batch.Stage) {
				case BatchStage.Rescan: stageTitle = StringRes.BatchStageRescanTask; break;
				case BatchStage.Pending:
					// A stage-0 batch with a server id that is not a rescan task, or has uploaded
					// pages, counts as canceled. ServerID 3, RescanTaskID 7 and 0 uploaded pages
					// give the task pending title instead.
					stageTitle = batch.ServerID >= 0 && (batch.RescanTaskID < 0 || batch.UploadedPageCount > 0) ? StringRes.BatchStageCanceled
						: batch.RescanTaskID < 0 ? StringRes.BatchStagePending : StringRes.BatchStageTaskPending;
					break;
				case BatchStage.Opened: stageTitle = batch.RescanTaskID < 0 ? StringRes.BatchStageOpened : StringRes.BatchStageTaskOpened; break;
				case BatchStage.Waiting:
					stageTitle = batch.ProcessingNotes.Length <= 0 ? StringRes.BatchStageWaiting
						: string.Format(StringRes.RepeatFailedUploadingStatus, batch.RepeatFailedTaskUploadingAttempts + 1);
					break;
				case BatchStage.Uploading: stageTitle = StringRes.BatchStageUploading; break;
				case BatchStage.Uploaded: stageTitle = StringRes.BatchStageUploaded; break;
				case BatchStage.Failed: stageTitle = StringRes.BatchStageFailed; break;
			}
			return stageTitle;
		}

		/// <summary>
		/// Checks run in a fixed order; anything no branch matches gets an empty string.
		/// </summary>
		public static string GenerateBatchStageDescription(Batch batch) {
			if (batch.Stage == BatchStage.Failed) {
				return batch.ProcessingNotes;
			}
			if (batch.Stage == BatchStage.Waiting) {
				if (batch.ProcessingNotes.Length > 0) {
					return batch.ProcessingNotes;
				} else if (batch.UploadingTimeRangeStart >= 0 && batch.UploadingTimeRangeStop >= 0) {
					// Each part is padded to two digits, so 5 becomes 05.
					string startHours = (batch.UploadingTimeRangeStart / 60).ToString();
					if (startHours.Length == 1) {
						startHours = "0" + startHours;
					}
					string startMinutes = (batch.UploadingTimeRangeStart % 60).ToString();
					if (startMinutes.Length == 1) {
						startMinutes = "0" + startMinutes;
					}
					string stopHours = (batch.UploadingTimeRangeStop / 60).ToString();
					if (stopHours.Length == 1) {
						stopHours = "0" + stopHours;
					}
					string stopMinutes = (batch.UploadingTimeRangeStop % 60).ToString();
					if (stopMinutes.Length == 1) {
						stopMinutes = "0" + stopMinutes;
					}
					return string.Format(StringRes.UploadedTimeRangeDescription, startHours, startMinutes, stopHours, stopMinutes);
				}
			}
			// The same stage-0 test as the canceled title, so canceled batches show uploaded
			// against total pages.
			if (batch.Stage == BatchStage.Uploading || (batch.Stage == 0 && batch.ServerID >= 0 && (batch.RescanTaskID < 0 || batch.UploadedPageCount > 0))) {
				return string.Format(StringRes.UploadedPageCount, batch.UploadedPageCount, batch.PageCount);
			}
			// Stage-0 rescan batches with nothing uploaded show the rescan comment, like rescan
			// tasks themselves.
			if (batch.Stage == BatchStage.Rescan || (batch.Stage == 0 && batch.RescanTaskID >= 0 && batch.UploadedPageCount == 0)) {
				return batch.RescanComment;
			}
			// Opened and uploaded batches land here, as do waiting ones with no notes and an unset
			// time range.
			return "";
		}
	}
}
