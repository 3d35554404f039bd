/*
 * A read-only dialog that shows the properties of the current task. When it loads, it requests the
 * task by App.GeneralInformation.TaskId and fills the text fields from the reply. It then sends
 * separate requests for the creator's and the assigned user's names, skipping any id of 0. The
 * replies can arrive in any order, and each fills only its own field. A failed reply to any
 * request closes the dialog with a false result. Numeric priority, stage and status codes are
 * turned into localized names through StrRes.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class TaskPropertiesChildWindow : ChildWindow
	{
        /// <summary>
        /// Set once the task reply arrives. fillTaskProperties and the follow-up user lookups
        /// depend on it.
        /// </summary>
        private ApplicationServerApi.TaskExt _taskInfo;
        /// <summary>
        /// Both stay null until their own server reply succeeds. They remain null when the matching
        /// id is 0, in which case the related field is left as declared.
        /// </summary>
        private ApplicationServerApi.User _creatorInfo = null;
        private ApplicationServerApi.User _userInfo = null;

		public TaskPropertiesChildWindow()
		{
			this.InitializeComponent();
            this.Loaded += new RoutedEventHandler( windowLoaded );
		}

        private void windowLoaded( object sender, RoutedEventArgs e )
        {
            AsyncApplicationServer appServer = new AsyncApplicationServer();
            appServer.TaskPropertiesReceived += new EventHandler<ResultReceivedEventArgs<ApplicationServerApi.TaskExt>>( taskPropertiesReceived );
            appServer.ExecuteGetTaskProperties( App.GeneralInformation.TaskId );
        }

        private void taskPropertiesReceived( object sender, ResultReceivedEventArgs<ApplicationServerApi.TaskExt> e )
        {
            if( !e.IsSuccessful )
            {
                // Setting DialogResult closes the window, so a failed task request shows nothing.
                this.DialogResult = false;
                return;
            }

            this._taskInfo = e.Result;
            fillTaskProperties();
            // An id of 0 is treated as no creator or no assignee, and no request is sent.
            if( _taskInfo.CreatorId != 0 )
            {
                // Each lookup gets its own AsyncApplicationServer. Both subscribe to
                // UserPropertiesReceived, and separate instances keep the creator's reply from
                // reaching the assignee handler and vice versa.
                AsyncApplicationServer appServer = new AsyncApplicationServer();
                appServer.UserPropertiesReceived += new EventHandler<ResultReceivedEventArgs<ApplicationServerApi.User>>( creatorPropertiesReceived );
                appServer.ExecuteGetUserProperties( (int) _taskInfo.CreatorId );
            }
            if( _taskInfo.UserId != 0 )
            {
                AsyncApplicationServer appServer = new AsyncApplicationServer();
                appServer.UserPropertiesReceived += new EventHandler<ResultReceivedEventArgs<ApplicationServerApi.User>>( userPropertiesReceived );
                appServer.ExecuteGetUserProperties( (int) _taskInfo.UserId );
            }
        }

        private void creatorPropertiesReceived( object sender, ResultReceivedEventArgs<ApplicationServerApi.User> e )
        {
            if( !e.IsSuccessful )
            {
                // A failed lookup for either name closes the whole dialog, even though the task
                // fields are already filled.
                this.DialogResult = false;
                return;
            }

            this._creatorInfo = e.Result;
            this.CreatorTextBlock.Text = _creatorInfo.Name;
        }

        private void userPropertiesReceived( object sender, ResultReceivedEventArgs<ApplicationServerApi.User> e )
        {
            if( !e.IsSuccessful )
            {
                this.DialogResult = false;
                return;
            }

            this._userInfo = e.Result;
            this.AssignedToTextBlock.Text = _userInfo.Name;
        }

        private void fillTaskProperties()
        {
            this.Title = string.Format( StrRes.TaskPropertiesTitle, _taskInfo.Id );
            this.PriorityTextBlock.Text = getPriorityName( _taskInfo.Priority );
            this.BatchTextBlock.Text = _taskInfo.BatchName;
            // CreationTime and ModificationTime are Windows file times, counted in 100-nanosecond
            // ticks since 1601. DateTime.FromFileTime turns them into local time before they are
            // formatted.
            this.CreationDateTextBlock.Text = DateTime.FromFileTime( _taskInfo.CreationTime ).ToString( NonLocalizedStrings.DateTimeFormat );
            this.StageTypeTextBlock.Text = getStageTypeName( _taskInfo.StageType );
            this.TaskStatusTextBlock.Text = getTaskStatusName( _taskInfo.Status );
            this.TaskModifiedTextBlock.Text = DateTime.FromFileTime( _taskInfo.ModificationTime ).ToString( NonLocalizedStrings.DateTimeFormat );
            // A missing comment is shown as an empty text box.
            this.TaskCommentTextBox.Text = (_taskInfo.Comment != null) ? _taskInfo.Comment : string.Empty;
        }

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			this.DialogResult = true;
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			this.DialogResult = false;
		}

        /// <summary>
        /// Priorities run from -2 to 2, with 0 as normal and higher numbers more urgent. For
        /// example, 1 maps to StrRes.PriorityHigh.
        /// </summary>
        private string getPriorityName( int priority )
        {
            switch( priority )
            {
                case 2:
                    return StrRes.PriorityHighest;
                case 1:
                    return StrRes.PriorityHigh;
                case 0:
                    return StrRes.PriorityNormal;
                case -1:
                    return StrRes.PriorityLow;
                case -2:
                    return StrRes.PriorityLowest;
                default:
                    // Any code outside -2 to 2 goes to Assertions.ArgumentValid(false) and is then
                    // shown as an empty string.
                    Assertions.ArgumentValid( false );
                    return string.Empty;
            }
        }

        private string getStageTypeName( int type )
        {
            // The raw int is cast straight to ProcessingStageType. A value with no matching case
            // falls to the default branch.
            ProcessingStageType stageType = (ProcessingStageType) type;
            switch( stageType )
            {
                case ProcessingStageType.BatchIntegrity:
                    return StrRes.BatchIntegrityCheckStage;
                case ProcessingStageType.DataVerification:
                    return StrRes.DataVerificationStage;
                case ProcessingStageType.DataVerificationPostProcessing:
                    return StrRes.DataVerificationPostprocessingStage;
                case ProcessingStageType.DataVerificationPreProcessing:
                    return StrRes.DataVerificationPreprocessingStage;
                case ProcessingStageType.DocumentAssembly:
                    return StrRes.DocumentAssemblyCheckStage;
                case ProcessingStageType.DoubleVerificationMerge:
                    return StrRes.DoubleVerificationMergeStage;
                case ProcessingStageType.Exceptions:
                    return StrRes.ExceptionsStage;
                case ProcessingStageType.Export:
                    return StrRes.ExportStage;
                case ProcessingStageType.ExportConfirmation:
                    return StrRes.ExportConfirmationStage;
                case ProcessingStageType.ExportPreProcessing:
                    return StrRes.ExportPreprocessingStage;
                case ProcessingStageType.Import:
                    return StrRes.ImportStage;
                case ProcessingStageType.Processed:
                    return StrRes.ProcessedStage;
                case ProcessingStageType.Recognition:
                    return StrRes.RecognitionStage;
                case ProcessingStageType.Rescanning:
                    return StrRes.RescanningStage;
                case ProcessingStageType.Script:
                    return StrRes.ScriptStage;
                case ProcessingStageType.Unattended:
                    return StrRes.UnattendedProcessingStage;
                case ProcessingStageType.UserDefined:
                    return StrRes.UserDefinedStage;
                case ProcessingStageType.Verification:
                    return StrRes.VerificationStage;
                case ProcessingStageType.VerificationPostProcessing:
                    return StrRes.VerificationPostprocessingStage;
                case ProcessingStageType.VerificationPreProcessing:
                    return StrRes.VerificationPreprocessingStage;
                default:
                    Assertions.ArgumentValid( false );
                    return string.Empty;
            }
        }

        private string getTaskStatusName( uint status )
        {
            // The unsigned status is cast to TaskStatus, and only five statuses have names. Any
            // other value goes to Assertions.ArgumentValid(false) and then returns an empty
            // string.
            TaskStatus taskStatus = (TaskStatus) status;
            switch( taskStatus )
            {
                case TaskStatus.AwaitsProcessing:
                    return StrRes.AwaitsProcessingStatus;
                case TaskStatus.BeingCreated:
                    return StrRes.BeingCreatedStatus;
                case TaskStatus.BeingProcessed:
                    return StrRes.BeingProcessedStatus;
                case TaskStatus.Postponed:
                    return StrRes.PostponedStatus;
                case TaskStatus.ProcessingComplete:
                    return StrRes.ProcessingCompleteStatus;
                default:
                    Assertions.ArgumentValid( false );
                    return string.Empty;
            }
        }
	}
}
