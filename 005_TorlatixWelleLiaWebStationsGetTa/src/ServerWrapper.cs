/*
 * Keeps two shared lists of scan batches: local batches, read from a scan plugin through browser
 * script calls, and server batches, read from a SOAP web service. It also updates and deletes
 * batches and fetches export results. Each public static entry point creates a new ServerWrapper,
 * stores an iterator method in currentOperation and calls MoveNext once. The iterator starts one
 * async web call and yields; operationCompleted stores the completion args in operationResult and
 * resumes it. The static flags updateBatchInfosLocked and needReupdateBatchInfos serialize
 * refreshes, so a refresh asked for while one runs is rerun when it ends.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Windows;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.GetTask.ApplicationServer;
using Ionic.Zip;

namespace Torlatix.WelleLia.WebStations.GetTask
{
	/// <summary>
	/// Static members hold the shared batch lists and refresh flags; each instance carries one
	/// running operation and the result of its latest web call.
	/// </summary>
	public class ServerWrapper
	{
		/// <summary>
		/// Cleared and rebuilt by updateLocalBatchInfos; the ServerIDs of these batches are used to
		/// leave matching server batches out of ServerBatches.
		/// </summary>
		public static List<Batch> LocalBatches = new List<Batch>();
		/// <summary>
		/// Cleared and rebuilt on every refresh pass; it holds only batches listed in the user's
		/// stage setting whose stage is not 900 and which no local batch mirrors.
		/// </summary>
		public static List<Batch> ServerBatches = new List<Batch>();
		/// <summary>
		/// Incremented once per completed refresh pass; statistics are fetched only on passes where
		/// it is a multiple of 180, so on passes 0, 180, 360 and so on.
		/// </summary>
		public static int UpdateCount = 0;
        /// <summary>
        /// Replaced only on those statistics passes, so it stays null until the first statistics
        /// call completes.
        /// </summary>
        public static UserStatistics TodayStatistics;

		/// <summary>
		/// True while a refresh iterator runs; released at the end of the pass or when any web call
		/// reports an error.
		/// </summary>
		private static bool updateBatchInfosLocked = false;
		/// <summary>
		/// Set when a refresh is requested during another one, or when the stored stage setting
		/// changed during a pass; the running pass then restarts itself once.
		/// </summary>
		private static bool needReupdateBatchInfos = false;

		/// <summary>
		/// Role and station IDs passed to OpenSessionEx whenever a session is opened.
		/// </summary>
		private const int FrontOfficeRole = 13;
		private const int FrontOfficeStation = 11;
		/// <summary>
		/// Setting key under which the per-user list "id;stage;id;stage..." is read and written by
		/// updateBatchInfos.
		/// </summary>
		private const string FrontOfficeBatchStagesUserString = "FrontOfficeBatchStages";
		private const string FrontOfficeBatchStartedUserString = "FrontOfficeBatchStarted";

		private static WelleLiaWebServiceSoapClient getWebServiceClient()
		{
			// The length test guards Substring(0, 5); a value of four characters or fewer falls to
			// the HTTP binding.
			bool hasHttps = UserProfile.ApplicationServer.Length > 4 && UserProfile.ApplicationServer.Substring(0, 5).ToLower() == "https";
            return new WelleLiaWebServiceSoapClient(hasHttps ? "WelleLiaWebServiceSoapHttps" : "WelleLiaWebServiceSoapHttp")
			{
                Endpoint =
                {
                    Address =
                        new System.ServiceModel.EndpointAddress(UserProfile.ApplicationServer +
                                                                (UserProfile.UseCustomAuthentication ? "/WelleLia11/Server/WebServicesExternal.dll?Handler=Version2" : "/WelleLia11/Server/WebServices.dll?Handler=Version2"))
                }
            };
		}
		
		#region CallBackProcessing
		/// <summary>
		/// The iterator being driven; each MoveNext runs it up to its next yield, which is right
		/// after it has started its next web call.
		/// </summary>
		private System.Collections.IEnumerator currentOperation = null;
		/// <summary>
		/// Each iterator step casts this to the args type of the call it just made, so an instance
		/// can have only one call in flight at a time.
		/// </summary>
		private AsyncCompletedEventArgs operationResult = null;
		/// <summary>
		/// Detaches the handler from the last subscribed Completed event; without it a second call
		/// of the same kind on this client, such as the second GetSettingValue in a refresh, would
		/// invoke the handler twice.
		/// </summary>
		private Action currentUnsubscribeAction = null;

		/// <summary>
		/// Shared completion handler for every async call: it unsubscribes first, then either
		/// reports the error and abandons the iterator, or stores the result and resumes it.
		/// </summary>
		private void operationCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
		{
			if(currentUnsubscribeAction != null)
				currentUnsubscribeAction();
			if(e.Error != null)
			{
				// The failed iterator is never resumed, so the lock is released here to let a
				// later UpdateBatchInfos start a fresh pass.
				updateBatchInfosLocked = false;
				App.HideWaitingWindow(false);
				MessageBoxChildWindow mBox = new MessageBoxChildWindow(e.Error.Message, false, false);
				mBox.Show();
			}
			else
			{
				// Must be stored before MoveNext, because the resumed iterator reads it
				// immediately after its yield.
				operationResult = e;
				if (currentOperation != null)
					currentOperation.MoveNext();
			}
		}
		#endregion

		#region Stages processing

		//Can only be called in UI thread
		/// <summary>
		/// Reads local batches and remote batches
		/// </summary>
		public static void UpdateBatchInfos(bool firstTime)
		{
			// A running pass checks this flag at its end and restarts itself, so requests made
			// during a pass are merged into one rerun.
			if(updateBatchInfosLocked)
				needReupdateBatchInfos = true;
			else
			{
				// Local batches are read synchronously before the server pass, because that pass
				// leaves out server batches already present locally.
				updateLocalBatchInfos();
				
				// A new instance per operation gives each operation its own currentOperation,
				// operationResult and unsubscribe action.
				ServerWrapper serverWrapper = new ServerWrapper();
				serverWrapper.currentOperation = serverWrapper.updateBatchInfos(firstTime);
				// The first MoveNext runs the iterator up to its first web call; from then on
				// operationCompleted drives it.
				serverWrapper.currentOperation.MoveNext();
			}
		}

		/// <summary>
		/// Sends the batch's priority, comment and registration values to the server, then triggers
		/// a refresh.
		/// </summary>
		public static void UpdateBatch(Batch batch)
		{
			ServerWrapper serverWrapper = new ServerWrapper();
			serverWrapper.currentOperation = serverWrapper.updateBatch(batch);
			serverWrapper.currentOperation.MoveNext();
		}

		/// <summary>
		/// Deletes the batch on the server within a session, then triggers a refresh.
		/// </summary>
		public static void DeleteBatch(Batch batch)
		{
			ServerWrapper serverWrapper = new ServerWrapper();
			serverWrapper.currentOperation = serverWrapper.deleteBatch(batch);
			serverWrapper.currentOperation.MoveNext();
		}

		/// <summary>
		/// Receives only the batches that passed the export filter, or null when the service
		/// returned no list.
		/// </summary>
		public delegate void GetExportedBatchesCallback(detailedBatches batches);

		/// <summary>
		/// The callback runs from the completion path after every document check has finished, not
		/// from this method.
		/// </summary>
		public static void GetExportedBatches(GetExportedBatchesCallback callback)
		{
			ServerWrapper serverWrapper = new ServerWrapper();
			serverWrapper.currentOperation = serverWrapper.getExportedBatches(callback);
			serverWrapper.currentOperation.MoveNext();
		}

		/// <summary>
		/// Downloads every result file of every document in the batch into the saver, which is
		/// disposed when the download ends.
		/// </summary>
		public static void LoadBatсhExportResults(int batchId, IBatchExportResultsSaver saver)
		{
			ServerWrapper serverWrapper = new ServerWrapper();
			serverWrapper.currentOperation = serverWrapper.loadBatсhExportResults(batchId, saver);
			serverWrapper.currentOperation.MoveNext();
		}

		//Can only be called in UI thread
		private static void updateLocalBatchInfos()
		{
			// Without the plugin nothing is read, and LocalBatches keeps its previous content.
			if(!App.IsPluginInitialized)
				return;
			
			try
			{
				((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_UpdateBatchInfos");
				// While a batch is open it is closed and the whole read starts again; the
				// recursion ends once the plugin reports no current batch.
				if((bool)(((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_HasCurrentBatch")))
				{
					((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_CloseCurrentBatch");
					updateLocalBatchInfos();
				}
				else
				{
					// The list is cleared only in this branch, so if a plugin call throws partway,
					// the list keeps the batches added before the failure.
					LocalBatches.Clear();

					// Batches whose type ID is missing from this map are skipped; a repeated type
					// ID makes Add throw, which ends in the catch below.
					Dictionary<int, string> batchTypesDictionary = new Dictionary<int, string>(); //ID, Name

					// Numbers come back from script as double, so every value is cast from double
					// before use.
					double batchTypesCount = (double)(((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_getBatchTypeCount"));
					for(int i = 0; i < batchTypesCount; ++i)
					{
						// The returned value is a handle that the following BatchType_ and
						// BatchInfo_ accessor calls take as their argument.
						double batchType_ID = (double)(((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_KeepBatchType", i));
						batchTypesDictionary.Add((int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchType_getID", batchType_ID)),
							(string)(((ScriptObject)HtmlPage.Window).Invoke("BatchType_getName", batchType_ID)));
					}
					
					double batchesCount = (double)(((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_getBatchCount"));
					for(int i = 0; i < batchesCount; ++i)
					{
						double batchInfo_ID = (double)(((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_KeepBatchInfo", i));
						
						int batchTypeID = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getBatchTypeID", batchInfo_ID));
						if(batchTypesDictionary.ContainsKey(batchTypeID))
						{
							Batch batch = new Batch();
							batch.ID = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getID", batchInfo_ID));
							batch.TypeName = batchTypesDictionary[batchTypeID];
							batch.ServerID = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getServerID", batchInfo_ID));
							batch.Name = (string)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getName", batchInfo_ID));
							batch.DocCount = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getExplicitDocumentCount", 
								batchInfo_ID));
							batch.PageCount = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getPageCount", 
								batchInfo_ID));
							batch.UploadedPageCount = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getUploadedPageCount", 
								batchInfo_ID));
							// The plugin priority is shifted down by 2 before the cast, so a
							// plugin value of 3 becomes Priorities value 1.
							batch.Priority = (Batch.Priorities)((int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getPriority", 
								batchInfo_ID)) - 2/*batchInfo_priority_*/);
							batch.LocalStage = (Batch.LocalBatchStage)(int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getStatus", 
								batchInfo_ID));
							batch.Comment = (string)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getComment", 
								batchInfo_ID));
							batch.ProcessingNotes = (string)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getProcessingNotes", 
								batchInfo_ID));

							batch.UploadingTimeRangeStart = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getUploadingTimeRangeStart", 
								batchInfo_ID));
							batch.UploadingTimeRangeStop = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getUploadingTimeRangeStop", 
								batchInfo_ID));
							batch.RepeatFailedTaskUploadingAttempts = (int)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getRepeatFailedTaskUploadingAttempts", 
								batchInfo_ID));

							// The creation time arrives as two 32-bit halves, each cast through
							// uint to stay unsigned; high 1 and low 5 give (1 << 32) + 5 =
							// 4294967301, read by FromFileTime as a local FILETIME.
							long creationTimeLong = ((uint)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getCreationTimeHigh", batchInfo_ID)));
							creationTimeLong <<= 32;
							creationTimeLong += ((uint)(double)(((ScriptObject)HtmlPage.Window).Invoke("BatchInfo_getCreationTimeLow", batchInfo_ID)));
							batch.CreationTime = DateTime.FromFileTime(creationTimeLong);

							LocalBatches.Add(batch);
						}
					}
					((ScriptObject)HtmlPage.Window).Invoke("ScanPlugin_ReleaseObjects");
				}
			}
			catch(Exception e)
			{
				// Any script or cast failure is reported here, and the read ends at that point.
				App.ShowLastScanPluginError(e, true);
			}
		}

		//Can only be called in UI thread
		private IEnumerator<bool> updateBatchInfos(bool firstTime)
		{
			// Set first, so UpdateBatchInfos, UpdateBatch or DeleteBatch requests made during this
			// pass only set needReupdateBatchInfos.
			updateBatchInfosLocked = true;
			WelleLiaWebServiceSoapClient client = getWebServiceClient();
			
			int userId = UserProfile.UserId;
			// Each helper call followed by yield is one round trip: the helper starts the async
			// call, and operationCompleted resumes the iterator on the next line.
			getSettingValue(client, FrontOfficeBatchStagesUserString, userId);
			yield return true;
			
			//Getting detailed batches info from server
			string userStagesString = ((GetSettingValueCompletedEventArgs)operationResult).Result ?? "";
			Dictionary<int, int> batchIDList = new Dictionary<int, int>();
			if(!string.IsNullOrEmpty(userStagesString))
			{
				// Read as pairs, so "12;1;15;3" gives {12: 1, 15: 3}. An odd trailing element is
				// ignored, pairs that fail to parse or have a stage outside 0–3 are dropped, and a
				// repeated id keeps its last stage.
				string[] strArr = userStagesString.Split(new char[] { ';' });
				for(int i = 0; i < strArr.Length / 2; ++i)
				{
					int id = -1, stage = -1;
					if(int.TryParse(strArr[2 * i], out id) && int.TryParse(strArr[2 * i + 1], out stage) && stage >= 0 && stage < 4) //4 is exporting stage, 5 is done stage
						batchIDList[id] = stage;
				}
			}
			
			getDetailedBatches(client, userId);
			yield return true;
			detailedBatches batches = ((GetDetailedBatchesCompletedEventArgs)operationResult).Result;
			// Cleared before the null check, so a null result leaves the list empty, and the stage
			// string built from it below is empty.
			ServerBatches.Clear();
			if(batches != null)
			{
				if(batches.Count > 0)
				{
					List<int> batchIds = new List<int>();
					// The duplicate check only shows a message and stops checking; processing goes
					// on with all batches.
					foreach(DetailedBatch newBatch in batches) //Checking doubles
					{
						if(batchIds.IndexOf(newBatch.Id) >= 0)
						{
							MessageBox.Show("assert: GetDetailedBatches doubles");
							break;
						}
						batchIds.Add(newBatch.Id);
					}
					
					List<int> preprocessingStages = new List<int>();
					List<int> postprocessingStages = new List<int>();
					List<int> scriptStages = new List<int>();
					List<string> scriptStageNames = new List<string>();
					// Stages and batch types are fetched only when the server returned at least
					// one batch.
					getProcessingStages(client);
					yield return true;
					stagesExt stages = ((GetProcessingStagesExtCompletedEventArgs)operationResult).Result;
					// scriptStageNames is kept index-aligned with scriptStages, so a script
					// stage's name is found at the same index as its ID.
					foreach(ProcessingStageExt processingStage in stages)
					{
						if(processingStage.Type == (int)Batch.ProcessingStage.Preprocessing)
							preprocessingStages.Add(processingStage.ExternalId);
						else if(processingStage.Type == (int)Batch.ProcessingStage.Postprocessing)
							postprocessingStages.Add(processingStage.ExternalId);
						else if(processingStage.Type == (int)Batch.ProcessingStage.Script)
						{
							scriptStages.Add(processingStage.ExternalId);
							scriptStageNames.Add(processingStage.Name);
						}
					}
					
					getBatchTypes(client);
					yield return true;
					batchTypes batchTypesDetailed = ((GetBatchTypesCompletedEventArgs)operationResult).Result;
					
					// ServerIDs of zero or less are not collected, so they never hide a server
					// batch.
					List<int> LocalBatchesServerID = new List<int>();
					foreach(Batch batch in LocalBatches)
					{
						if(batch.ServerID > 0)
							LocalBatchesServerID.Add(batch.ServerID);
					}
					
					foreach(DetailedBatch newBatch in batches)
					{
						// A server batch is shown only if the stage setting lists it, its stage is
						// not 900 and no local batch carries its ID. Batches left out here also
						// drop out of the stage string rewritten below.
						if(batchIDList.ContainsKey(newBatch.Id) && newBatch.StageExternalId != 900 && LocalBatchesServerID.IndexOf(newBatch.Id) < 0)
						{
							Batch batch = new Batch();
							batch.ID = newBatch.Id;
							batch.UserStage = (Batch.ServerBatchStage)batchIDList[batch.ID];
							// When no type list came back, TypeName keeps its default.
							if(batchTypesDetailed != null)
							{
								foreach(BatchType batchType in batchTypesDetailed)
								{
									if(batchType.Id == newBatch.BatchTypeId)
									{
										batch.TypeName = batchType.Name;
										break;
									}
								}
							}
							batch.Name = newBatch.Name;
							batch.Priority = (Batch.Priorities)newBatch.Priority;
							// The stage is resolved in order: preprocessing, postprocessing, then
							// script with its name; any other external ID is cast to
							// ProcessingStage as it stands.
							if(preprocessingStages.IndexOf(newBatch.StageExternalId) >= 0)
								batch.Stage = Batch.ProcessingStage.Preprocessing;
							else if(postprocessingStages.IndexOf(newBatch.StageExternalId) >= 0)
								batch.Stage = Batch.ProcessingStage.Postprocessing;
							else
							{
								int tmpIndex = scriptStages.IndexOf(newBatch.StageExternalId);
								if(tmpIndex >= 0)
								{
									batch.Stage = Batch.ProcessingStage.Script;
									batch.ScriptStageName = scriptStageNames[tmpIndex];
								}
								else
									batch.Stage = (Batch.ProcessingStage)newBatch.StageExternalId;
							}
							
							batch.CreationTime = DateTime.FromFileTime(newBatch.CreationDate);
							batch.DocCount = newBatch.DocumentsCount;
							batch.PageCount = newBatch.PagesCount;
							//It can be that there are some files in batch, but when getting list of documents, we receive 0 documents (that's why we get 0 doc and page numbers here)
							//For example, files that came as result of scanning on other stations remains, if there are bat-files restrictions.
							//That's why, if doc and page numbers are zero we show empty batch (but without deleting button).
							if(batch.DocCount == 0 && batch.PageCount == 0)
								batch.Stage = Batch.ProcessingStage.Empty;
							batch.Comment = newBatch.Description ?? "";
							batch.RecognizedSymbolCount = newBatch.RecognizedSymbolsCount;
							batch.UncertainSymbolCount = newBatch.UncertainSymbolsCount;
							batch.VerificationSymbolCount = newBatch.VerificationSymbolsCount;
							batch.AssembledDocumentCount = newBatch.AssembledDocumentsCount;
							batch.RecognizedDocumentCount = newBatch.RecognizedDocumentsCount;
							batch.VerifiedDocumentCount = newBatch.VerifiedDocumentsCount;
							batch.ExportedDocumentCount = newBatch.ExportedDocumentsCount;
							// Percent of recognized symbols that needed no verification, rounded:
							// 200 recognized and 30 for verification give 100 * 170 / 200 = 85.
							// Zero recognized gives 0 and skips the division.
							batch.Confidence = newBatch.RecognizedSymbolsCount > 0 ? (int)Math.Round((double)(100 * (newBatch.RecognizedSymbolsCount - newBatch.VerificationSymbolsCount)) / newBatch.RecognizedSymbolsCount) : 0;
							
							if(newBatch.Properties != null)
							{
								// Null property values are stored as empty strings.
								foreach(RegistrationProperty prop in newBatch.Properties)
									batch.RegParams.Add(prop.Name, prop.Value ?? "");
							}
							
							// This duplicate check only shows a message; the batch is still added.
							foreach(Batch batchInList in ServerBatches)
							{
								if(batchInList.ID == batch.ID)
								{
									MessageBox.Show("assert: ServerWrapper.Batches double adding");
									break;
								}
							}
							ServerBatches.Add(batch);
						}
					}
				}
			}
			
			//Updating UserStage in FrontOffice
			string newUserStagesString = "";
			// Rebuilt from the batches actually shown, so batches 12 at stage 1 and 15 at stage 3
			// give "12;1;15;3", and entries for batches no longer shown are dropped.
			foreach(Batch batch in ServerBatches)
			{
				if(!string.IsNullOrEmpty(newUserStagesString))
					newUserStagesString += ";";
				newUserStagesString += batch.ID.ToString() + ";" + ((int)(batch.UserStage)).ToString();
			}

			//Loading actual data in case another conccurent instance has changed it
			getSettingValue(client, FrontOfficeBatchStagesUserString, userId);
			yield return true;
			string currentUserStagesString = ((GetSettingValueCompletedEventArgs)operationResult).Result ?? "";

            // The setting is written only when no one changed it since the first read and the new
            // content differs. If it changed meanwhile, nothing is written and the pass reruns so
            // the newer value is used.
            if (currentUserStagesString == userStagesString && newUserStagesString != userStagesString)
			{
				setSettingValue(client, FrontOfficeBatchStagesUserString, newUserStagesString, userId);
				yield return true;
			}
			else if(currentUserStagesString != userStagesString)
				needReupdateBatchInfos = true;
			
			//Receiving statistic information from server
			if(UpdateCount % 180 == 0) //updating 3 times per minute (globally)
			{
				// The first pass, with UpdateCount 0, always fetches statistics.
				updateStatistics(client, userId);
				yield return true;
				TodayStatistics = ((GetUserStatisticsCompletedEventArgs)operationResult).Result;
			}
			// A pass that stopped on a call error never reaches this line, so it is not counted.
			++UpdateCount;
			
			// The rerun reuses this instance: the lock is released and then taken again by the new
			// iterator, and the batch list is not redrawn until a pass ends without the flag.
			if(needReupdateBatchInfos)
			{
				updateBatchInfosLocked = false;
				needReupdateBatchInfos = false;
				currentOperation = updateBatchInfos(false);
				currentOperation.MoveNext();
			}
			else
			{
				// The list is redrawn only after a pass finishes with no pending rerun.
				MainPage up = Application.Current.RootVisual as MainPage;
				up.UpdateBatchList();
				// Released after the redraw, so requests made during the redraw still get flagged
				// and not started.
				updateBatchInfosLocked = false;
			}
		}
	
		/// <summary>
		/// Opens a session, reads the server copy of the batch, copies priority, comment and
		/// registration values onto it, saves it, closes the session and then refreshes.
		/// </summary>
		private IEnumerator<bool> updateBatch(Batch batch)
		{
			WelleLiaWebServiceSoapClient client = getWebServiceClient();

			openSession(client);
			yield return true;
			int sessionID = ((OpenSessionExCompletedEventArgs)operationResult).Result;

			getBatch(client, batch.ID);
			yield return true; 
			Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch serverBatch = ((GetBatchCompletedEventArgs)operationResult).Result;
			// The update and session close are issued only when the server returns a batch with a
			// positive Id; otherwise the flow goes straight to the refresh step.
			if(serverBatch.Id > 0)
			{
				// The priority is sent as its int value, with no offset, unlike the plugin read
				// which subtracts 2.
				serverBatch.Priority = (int)batch.Priority;
				serverBatch.Description = batch.Comment;

				if(serverBatch.PropertiesCount > 0 && serverBatch.Properties != null)
				{
					// Only properties that already exist on the server batch are changed;
					// RegParams keys with no matching property are ignored.
					foreach(RegistrationProperty prop in serverBatch.Properties)
					{
						if(batch.RegParams.ContainsKey(prop.Name))
							prop.Value = batch.RegParams[prop.Name];
					}
				}

				updateBatch(client, sessionID, serverBatch);
				yield return true;
				
				closeSession(client, sessionID);
				yield return true;
			}

			// The same rule as UpdateBatchInfos: during a running pass only the flag is set;
			// otherwise a pass starts on this instance.
			if(updateBatchInfosLocked)
				needReupdateBatchInfos = true;
			else
			{
				currentOperation = updateBatchInfos(false);
				currentOperation.MoveNext();
			}
		}


		/// <summary>
		/// A false delete result is shown to the user, but the session is still closed and the
		/// refresh still runs.
		/// </summary>
		private IEnumerator<bool> deleteBatch(Batch batch)
		{
			WelleLiaWebServiceSoapClient client = getWebServiceClient();

			openSession(client);
			yield return true;
			int sessionID = ((OpenSessionExCompletedEventArgs)operationResult).Result;

			deleteBatch(client, sessionID, batch.ID);
			yield return true;
			bool ok = ((DeleteBatchCompletedEventArgs)operationResult).Result;
			if(!ok)
				new MessageBoxChildWindow(StringRes.BatchDeletingFailed, false, false)
				{
					Title = StringRes.BatchDeletingPromptTitle
				}.Show();
			
			closeSession(client, sessionID);
			yield return true;
			
			if (updateBatchInfosLocked)
				needReupdateBatchInfos = true;
			else
			{
				currentOperation = updateBatchInfos(false);
				currentOperation.MoveNext();
			}
		}


		/// <summary>
		/// Uses the ticket cookie when UseClientHttp is set and the cookie is non-empty, set on
		/// scheme and host only so it applies to every path on the server. Otherwise, with a
		/// password, it adds a Basic Authorization header to the current OperationContext, so it
		/// must run inside the caller's OperationContextScope.
		/// </summary>
		private void setCredentials(WelleLiaWebServiceSoapClient client)
		{
			string cookieValue = UserProfile.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
			if(!string.IsNullOrEmpty(cookieValue))
			{
				client.CookieContainer = new System.Net.CookieContainer();
				Uri appServerUri = new Uri(UserProfile.ApplicationServer);
				client.CookieContainer.SetCookies(new Uri(appServerUri.Scheme + Uri.SchemeDelimiter + appServerUri.Host), App.TicketCookieName + "=" + cookieValue);
			}
			else if(UserProfile.Password.Length > 0)
			{
				System.ServiceModel.Channels.HttpRequestMessageProperty headerMessageProperty = new System.ServiceModel.Channels.HttpRequestMessageProperty();
				System.ServiceModel.OperationContext.Current.OutgoingMessageProperties.Add(System.ServiceModel.Channels.HttpRequestMessageProperty.Name, headerMessageProperty);
				headerMessageProperty.Headers[System.Net.HttpRequestHeader.Authorization] = "Basic " + UserProfile.AuthorizationValue; //should be added to each request
			}
		}

		/// <summary>
		/// Every call starter follows this pattern: open a scope on the client channel so the
		/// header applies to this call, subscribe operationCompleted, store the matching
		/// unsubscribe action, and start the async call last.
		/// </summary>
		private void openSession(WelleLiaWebServiceSoapClient client)
		{
			using(new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.OpenSessionExCompleted += new EventHandler<OpenSessionExCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.OpenSessionExCompleted -= operationCompleted; };
				client.OpenSessionExAsync(FrontOfficeRole, FrontOfficeStation);
			}
		}
		private void closeSession(WelleLiaWebServiceSoapClient client, int sessionID)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.CloseSessionCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.CloseSessionCompleted -= operationCompleted; };
				client.CloseSessionAsync(sessionID);
			}
		}
		private void getUserID(WelleLiaWebServiceSoapClient client)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.AddUserIfNotExistCompleted += new EventHandler<AddUserIfNotExistCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.AddUserIfNotExistCompleted -= operationCompleted; };
				client.AddUserIfNotExistAsync();
			}
		}
		private void getSettingValue(WelleLiaWebServiceSoapClient client, string key, int userID)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.GetSettingValueCompleted += new EventHandler<GetSettingValueCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetSettingValueCompleted -= operationCompleted; };
				client.GetSettingValueAsync(userID, UserProfile.ProjectID, 0, key);
			}
		}
		private void setSettingValue(WelleLiaWebServiceSoapClient client, string key, string value, int userID)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.SetSettingValueCompleted += new EventHandler<AsyncCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.SetSettingValueCompleted -= operationCompleted; };
				client.SetSettingValueAsync(userID, UserProfile.ProjectID, 0, key, value);
			}
		}
		private void getDetailedBatches(WelleLiaWebServiceSoapClient client, int userID)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.GetDetailedBatchesCompleted += new EventHandler<GetDetailedBatchesCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetDetailedBatchesCompleted -= operationCompleted; };
				client.GetDetailedBatchesAsync(UserProfile.ProjectID, userID, true);
			}
		}
		private void getProcessingStages(WelleLiaWebServiceSoapClient client)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.GetProcessingStagesExtCompleted += new EventHandler<GetProcessingStagesExtCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetProcessingStagesExtCompleted -= operationCompleted; };
				client.GetProcessingStagesExtAsync(UserProfile.ProjectID, -1, -1, "");
			}
		}
		private void getBatchTypes(WelleLiaWebServiceSoapClient client)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.GetBatchTypesCompleted += new EventHandler<GetBatchTypesCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetBatchTypesCompleted -= operationCompleted; };
				client.GetBatchTypesAsync(UserProfile.ProjectID);
			}
		}
		private void getBatch(WelleLiaWebServiceSoapClient client, int id)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.GetBatchCompleted += new EventHandler<GetBatchCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetBatchCompleted -= operationCompleted; };
				client.GetBatchAsync(id);
			}
		}
		private void updateBatch(WelleLiaWebServiceSoapClient client, int sessionID, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.UpdateBatchCompleted += new EventHandler<AsyncCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.UpdateBatchCompleted -= operationCompleted; };
				client.UpdateBatchAsync(sessionID, batch);
			}
		}
		private void deleteBatch(WelleLiaWebServiceSoapClient client, int sessionID, int batchID)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
				client.DeleteBatchCompleted += new EventHandler<DeleteBatchCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.DeleteBatchCompleted -= operationCompleted; };
				client.DeleteBatchAsync(sessionID, batchID);
			}
		}
		private void updateStatistics(WelleLiaWebServiceSoapClient client, int userId)
		{
			using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
			{
				setCredentials(client);
                client.GetUserStatisticsCompleted += new EventHandler<GetUserStatisticsCompletedEventArgs>(operationCompleted);
				currentUnsubscribeAction = () => { client.GetUserStatisticsCompleted -= operationCompleted; };
				// Asks for statistics from today's local midnight to the next midnight, both as
				// FILETIME values.
				client.GetUserStatisticsAsync(userId, DateTime.Now.Date.ToFileTime(), (DateTime.Now.Date  + TimeSpan.FromDays(1)).ToFileTime());
			}
		}

		/// <summary>
		/// Keeps only batches at stage 900 that have at least one document with result files. Each
		/// document check is one round trip and stops at the first document with results.
		/// </summary>
		private IEnumerator<bool> getExportedBatches(GetExportedBatchesCallback callback)
		{
		    WelleLiaWebServiceSoapClient client = getWebServiceClient();

            callAsyncGetDetailedBatches(client);
			yield return true;
			detailedBatches batches = ((GetDetailedBatchesCompletedEventArgs)operationResult).Result;
			if(batches != null)
			{
				// Walking backwards lets RemoveAt drop an item without shifting the indices not
				// yet visited.
				for (int i = batches.Count - 1; i >= 0 ; i--)
				{
					DetailedBatch newBatch = batches[i];
					if(newBatch.StageExternalId != 900)
						batches.RemoveAt(i);
					else
					{
						//Let's check if there is a content in them folder
						bool hasExportedResults = false;
					    callAsyncGetDocuments(client, newBatch.Id);
						yield return true;
						documents documents = ((GetDocumentsCompletedEventArgs) operationResult).Result;
						if (documents != null)
							foreach(Document document in documents)
							{
					            callAsyncGetDocumentResultsList(client, document.Id);
								yield return true;
								fileNames results = ((GetDocumentResultsListCompletedEventArgs)operationResult).Result;
								if (results != null && results.Count > 0)
								{
									hasExportedResults = true;
									break;
								}
							}
						if (!hasExportedResults)
							batches.RemoveAt(i);
					}
				}
			}
			// Reached only when every call in the chain succeeded; the callback gets null when the
			// service returned no list.
			callback(batches);
		}

        /// <summary>
        /// Same request as getDetailedBatches, but it reads the user ID from UserProfile itself.
        /// </summary>
        private void callAsyncGetDetailedBatches(WelleLiaWebServiceSoapClient client)
        {
            using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
            {
                setCredentials(client);
                client.GetDetailedBatchesCompleted += new EventHandler<GetDetailedBatchesCompletedEventArgs>(operationCompleted);
                currentUnsubscribeAction = () => { client.GetDetailedBatchesCompleted -= operationCompleted; };
                client.GetDetailedBatchesAsync(UserProfile.ProjectID, UserProfile.UserId, true);
            }
        }

		/// <summary>
		/// For each document of the batch, it lists the result files and downloads them one call at
		/// a time, saving each under a name tagged with the document ID.
		/// </summary>
		private IEnumerator<bool> loadBatсhExportResults(int batchId, IBatchExportResultsSaver saver)
		{
		    WelleLiaWebServiceSoapClient client = getWebServiceClient();
            callAsyncGetDocuments(client, batchId);
			yield return true;
			documents documents = ((GetDocumentsCompletedEventArgs) operationResult).Result;
			if (documents != null)
			{
				// The saver is disposed after StopSaving when the iterator finishes; when the
				// document list is null, nothing is started or disposed.
				using (saver)
				{
					saver.StartSaving();
					foreach (Document document in documents)
					{
						callAsyncGetDocumentResultsList(client, document.Id);
						yield return true;
						fileNames fileNames = ((GetDocumentResultsListCompletedEventArgs) operationResult).Result;
						if (fileNames != null)
						{
							// An underscore plus the document ID padded to eight digits; ID 42
							// gives "_00000042".
							string addStr = string.Format("_{0:00000000}", document.Id);
							foreach (string fileName in fileNames)
							{
								callAsyncLoadDocumentResult(client, document.Id, fileName);
								yield return true;
								ApplicationServer.File fileInfo = ((LoadDocumentResultCompletedEventArgs) operationResult).Result;
								// The tag goes before the extension: "scan.pdf" for ID 42 becomes
								// "scan_00000042.pdf", and "scan" with no extension becomes
								// "scan_00000042".
								string fileExtension = Path.GetExtension(fileName);
								string newFileName;
								if(string.IsNullOrEmpty(fileExtension))
									newFileName = fileName + addStr;
								else
								{
									int index = fileName.Length - fileExtension.Length;
									newFileName = fileName.Substring(0, index) + addStr + fileName.Substring(index);
									
								}
								saver.SaveNewFile(newFileName, fileInfo.Bytes);
							}
						}
					}
					saver.StopSaving();
				}
			}
		}

        /// <summary>
        /// Starts GetDocuments for a batch; both export iterators use it and read
        /// GetDocumentsCompletedEventArgs after their yield.
        /// </summary>
        private void callAsyncGetDocuments(WelleLiaWebServiceSoapClient client, int batchId)
        {
            using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
            {
                setCredentials(client);
                client.GetDocumentsCompleted += new EventHandler<GetDocumentsCompletedEventArgs>(operationCompleted);
                currentUnsubscribeAction = () => { client.GetDocumentsCompleted -= operationCompleted; };
                client.GetDocumentsAsync(batchId);
            }
        }

        private void callAsyncGetDocumentResultsList(WelleLiaWebServiceSoapClient client, int documentId)
        {
            using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
            {
                setCredentials(client);
                client.GetDocumentResultsListCompleted += new EventHandler<GetDocumentResultsListCompletedEventArgs>(operationCompleted);
                currentUnsubscribeAction = () => { client.GetDocumentResultsListCompleted -= operationCompleted; };
                client.GetDocumentResultsListAsync(documentId);
            }
        }

        private void callAsyncLoadDocumentResult(WelleLiaWebServiceSoapClient client, int documentId, string fileName)
        {
            using (new System.ServiceModel.OperationContextScope(client.InnerChannel))
            {
                setCredentials(client);
                client.LoadDocumentResultCompleted += new EventHandler<LoadDocumentResultCompletedEventArgs>(operationCompleted);
                currentUnsubscribeAction = () => { client.LoadDocumentResultCompleted -= operationCompleted; };
                client.LoadDocumentResultAsync(documentId, fileName);
            }
        }
		#endregion
	}
}
