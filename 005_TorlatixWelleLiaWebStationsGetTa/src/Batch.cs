/*
 * A batch record that holds counts, stage values and upload settings, plus two static helpers that
 * turn its state into a display title and a description taken from StringRes. Both helpers check
 * the local upload state first and fall back to the server-side pair of Stage and UserStage. The
 * title helper returns a formatted error text for any combination it does not recognise. The
 * fields are public and start out as "not on the server, no upload window", which these helpers
 * rely on when reading them.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public class Batch
    {
        /// <summary>
        /// Priority levels centred on Normal = 0. A new Batch gets Normal because the field
        /// defaults to 0.
        /// </summary>
        public enum Priorities
        {
            Lowest = -2,
            Low = -1,
            Normal = 0,
            High = 1,
            Highest = 2,
        }

        /// <summary>
        /// Values are set explicitly and are not declared in numeric order; for example, Script
        /// (260) sits between Recognition (200) and Preprocessing (490). Comparisons by value are
        /// therefore unaffected by moving declarations.
        /// </summary>
        public enum ProcessingStage
        {
            Empty = 0,
            Import = 100,
            Recognition = 200,
            Verification = 500,
            Export = 800,
            ExportPreprocessing = 780,
            Processed = 900,
            Exceptions = 1000,
            Preprocessing = 490,
            Postprocessing = 510,
            Script = 260,
        }

        /// <summary>
        /// Only meaningful while a batch is handled locally; NotLocal (-1) sends both helpers to
        /// the server-side branches.
        /// </summary>
        public enum LocalBatchStage
        {
            NotLocal = -1,   // Batch located at server.
            Pending = 0,	 // Created by user, but it's not sent to server yet.	
            Opened = 1,		 // Just waiting for modifications before export to server.
            Waiting = 2,	 // Failure last time of sending. Waiting for next time of sending.
            Uploading = 3,   // Uploading of last load failed. Now uploading again.Indicated UploadedPageCount < PageCount
            Uploaded = 4,	 // Uploading of last load succeed.
            Failed = 5
        }

        /// <summary>
        /// Used as UserStage together with Stage. The same Stage value can give different titles
        /// depending on this value.
        /// </summary>
        public enum ServerBatchStage
        {
            Created = 0,
            Validation = 1,
            Rerecognition = 2,
            Exporting = 3
        }

        /// <summary>
        /// Works in priority order: local stage first, then special server stages (Empty,
        /// Preprocessing, Verification, Exceptions, Script), then recognition and export phases
        /// grouped by UserStage. Anything unmatched ends in the error string. Example: Stage
        /// Processed with UserStage Created matches no branch and returns the BatchStageError text
        /// filled with both values.
        /// </summary>
        public static string GenerateBatchStageTitle(Batch batch)
        {
            // A local stage takes priority over the server stage. A LocalStage value outside the
            // switch cases falls through to the server checks.
            if (batch.LocalStage != LocalBatchStage.NotLocal)
            {
                switch (batch.LocalStage)
                {
                    case LocalBatchStage.Pending:
                        // ServerID below zero means the batch never got a server id, so it is
                        // still pending. Otherwise it already has one and is shown as canceled.
                        if(batch.ServerID < 0)
                            return StringRes.BatchStagePending;
                        return StringRes.BatchStageCanceled;
                    case LocalBatchStage.Opened:
                        return StringRes.BatchStageOpened;
                    case LocalBatchStage.Waiting:
                        // A non-empty note means a failed upload. The attempt shown is one higher
                        // than the stored count: with 2 stored attempts the text shows 3.
                        if(batch.ProcessingNotes.Length > 0)
                            return string.Format(StringRes.RepeatFailedUploadingStatus, batch.RepeatFailedTaskUploadingAttempts + 1);
                        return StringRes.BatchStageWaiting;
                    case LocalBatchStage.Uploading:
                        return StringRes.BatchStageUploading;
                    case LocalBatchStage.Uploaded:
                        return StringRes.BatchStageUploaded;
                    case LocalBatchStage.Failed:
                        return StringRes.BatchStageFailed;
                }
            }

            if (batch.Stage == ProcessingStage.Empty)
                return StringRes.BatchStageEmpty;
            if (batch.Stage == ProcessingStage.Preprocessing)
                return StringRes.BatchStagePreprocessing;
            // UserStage Exporting has no case here and falls through to the later checks; with
            // Stage Verification it reaches the final error string.
            if (batch.Stage == ProcessingStage.Verification)
            {
                switch (batch.UserStage)
                {
                    case ServerBatchStage.Created:
                        return StringRes.BatchStageVerificationCreated;
                    case ServerBatchStage.Validation:
                        return StringRes.BatchStageVerificationPostponed;
                    case ServerBatchStage.Rerecognition:
                        return StringRes.BatchStageVerificationRerecognized;
                }
            }
            if (batch.Stage == ProcessingStage.Exceptions)
            {
                switch (batch.UserStage)
                {
                    case ServerBatchStage.Created:
                        return StringRes.BatchStageErrorRecognition;
                    case ServerBatchStage.Validation:
                        return StringRes.BatchStageErrorPosponded;
                    case ServerBatchStage.Rerecognition:
                        return StringRes.BatchStageErrorRerecognition;
                    case ServerBatchStage.Exporting:
                        return StringRes.BatchStageErrorExport;
                }
            }
            // The script name is placed into the format, so an empty ScriptStageName gives a title
            // with a blank name.
            if (batch.Stage == ProcessingStage.Script)
                return string.Format(StringRes.BatchStageScript, batch.ScriptStageName);
            // For Created and Rerecognition, Postprocessing and Import both mean recognition has
            // not started yet.
            if (batch.UserStage == ServerBatchStage.Created)
            {
                if (batch.Stage == ProcessingStage.Postprocessing || batch.Stage == ProcessingStage.Import)
                    return StringRes.BatchStageRecognitionPending;
                else if (batch.Stage == ProcessingStage.Recognition)
                    return StringRes.BatchStageRecognition;
            }
            if (batch.UserStage == ServerBatchStage.Rerecognition)
            {
                if (batch.Stage == ProcessingStage.Postprocessing || batch.Stage == ProcessingStage.Import)
                    return StringRes.BatchStageRerecognitionPending;
                else if (batch.Stage == ProcessingStage.Recognition)
                    return StringRes.BatchStageRerecognition;
            }
            // Created and Rerecognition reach this point only when their earlier block did not
            // return, so here they can only match the two export stages.
            if (batch.UserStage == ServerBatchStage.Exporting || batch.UserStage == ServerBatchStage.Created || batch.UserStage == ServerBatchStage.Rerecognition)
            {
                // Postprocessing counts as pending export only under Exporting; under Created or
                // Rerecognition it has already returned above.
                if (batch.UserStage == ServerBatchStage.Exporting && batch.Stage == ProcessingStage.Postprocessing)
                    return StringRes.BatchStageExportPending;
                else if (batch.Stage == ProcessingStage.ExportPreprocessing)
                    return StringRes.BatchStageExport;
                else if (batch.Stage == ProcessingStage.Export)
                    return StringRes.BatchStageExport;
            }

            return string.Format(StringRes.BatchStageError, batch.Stage, batch.UserStage);
        }

        /// <summary>
        /// Returns an empty string when nothing useful can be shown, so callers can put the result
        /// in the UI without null checks.
        /// </summary>
        public static string GenerateBatchStageDescription(Batch batch)
        {
            if (batch.LocalStage == LocalBatchStage.NotLocal)
            {
                // Server-side batches get a description only in Verification, built from
                // Confidence; every other server stage gives "".
                return batch.Stage == ProcessingStage.Verification 
                    ? string.Format(StringRes.VerificationDescription, batch.Confidence) 
                    : "";
            }
            if (batch.LocalStage == LocalBatchStage.Failed)
                return batch.ProcessingNotes;
            if (batch.LocalStage == LocalBatchStage.Waiting)
            {
                // Stored notes win over the time window. They also drive the retry title in
                // GenerateBatchStageTitle.
                if (batch.ProcessingNotes.Length > 0)
                    return batch.ProcessingNotes;
                // Both bounds must be set; the -1 defaults mean "no window". The values are
                // minutes, split into hours and minutes.
                if (batch.UploadingTimeRangeStart >= 0 && batch.UploadingTimeRangeStop >= 0)
                {
                    string startHoursString, startMinutesString, stopHoursString, stopMinutesString;

                    // Example: a start of 545 gives 9 hours and 5 minutes, padded to "09" and
                    // "05"; a stop of 1230 gives "20" and "30".
                    int startHours = (batch.UploadingTimeRangeStart) / 60;
                    startHoursString = startHours.ToString();
                    // Only one-digit values are padded to two characters. Larger values are used
                    // as they are.
                    if (startHoursString.Length == 1) startHoursString = "0" + startHoursString;
                    int startMinutes = (batch.UploadingTimeRangeStart) % 60;
                    startMinutesString = startMinutes.ToString();
                    if (startMinutesString.Length == 1) startMinutesString = "0" + startMinutesString;

                    int stopHours = (batch.UploadingTimeRangeStop) / 60;
                    stopHoursString = stopHours.ToString();
                    if (stopHoursString.Length == 1) stopHoursString = "0" + stopHoursString;
                    int stopMinutes = (batch.UploadingTimeRangeStop) % 60;
                    stopMinutesString = stopMinutes.ToString();
                    if (stopMinutesString.Length == 1) stopMinutesString = "0" + stopMinutesString;

                    return string.Format(StringRes.UploadedTimeRangeDescription, startHoursString, startMinutesString, stopHoursString, stopMinutesString);
                }
            }
            // && binds tighter than ||, so this reads Uploading, or (Pending with a server id).
            // Opened, Uploaded and Waiting without notes or a window all return "".
            return (batch.LocalStage == LocalBatchStage.Uploading
                    || batch.LocalStage == LocalBatchStage.Pending && batch.ServerID >= 0)
                ? string.Format(StringRes.UploadedPageCount, batch.UploadedPageCount, batch.PageCount)
                : "";
        }

        public string Name = "";
        public string TypeName = "";
        /// <summary>
        /// -1 means not assigned. GenerateBatchStageTitle and GenerateBatchStageDescription test
        /// ServerID against zero to tell pending from canceled or partly uploaded batches.
        /// </summary>
        public int ID = -1;
        public int ServerID = -1;
        /// <summary>
        /// New instances count as server-side until a caller sets a local stage.
        /// </summary>
        public LocalBatchStage LocalStage = LocalBatchStage.NotLocal;
        public ProcessingStage Stage = ProcessingStage.Import;
        public string ScriptStageName = "";
        /// <summary>
        /// Left at its default, Created (0).
        /// </summary>
        public ServerBatchStage UserStage;
        public Priorities Priority;

        public int DocCount;
        public int PageCount;
        public int Confidence;
        public int RecognizedSymbolCount;
        public int UncertainSymbolCount;
        public int VerificationSymbolCount;
        public int AssembledDocumentCount;
        public int RecognizedDocumentCount;
        public int VerifiedDocumentCount;
        public int ExportedDocumentCount;
        public int UploadedPageCount;

        /// <summary>
        /// new DateTime() is DateTime.MinValue, not the current time, until a caller assigns a real
        /// value.
        /// </summary>
        public System.DateTime CreationTime = new System.DateTime();

        /// <summary>
        /// Counts Exceptions as a verification stage too, so batches in error handling are treated
        /// like ones waiting for verification.
        /// </summary>
        public bool IsVerificationStage()
        {
            return Stage == ProcessingStage.Verification || Stage == ProcessingStage.Exceptions;
        }

        public string Comment = "";
        public Dictionary<string, string> RegParams = new Dictionary<string, string>();

        /// <summary>
        /// Starts empty. Both helpers read its Length, so it is kept non-null by this initializer.
        /// </summary>
        public string ProcessingNotes = "";
        /// <summary>
        /// Displayed plus one in the Waiting title.
        /// </summary>
        public int RepeatFailedTaskUploadingAttempts;
        /// <summary>
        /// Minutes, with -1 meaning unset. Both bounds must be zero or more for the Waiting
        /// description to show a time window.
        /// </summary>
        public int UploadingTimeRangeStart = -1;
        public int UploadingTimeRangeStop = -1;
    }
}
