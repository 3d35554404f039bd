// The web-reference pieces the proxy declares and the first commit lacks: event backing fields,
// completion delegates and their event-argument classes (shapes as wsdl.exe writes them).
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {

    public partial class WelleLiaWebServiceApiVersion2 {
        /// <summary>
        /// Private fields typed by the completion delegates; each starts null like any reference
        /// field, and one field can hold several handlers combined with +=, which then run in the
        /// order they were added.
        /// </summary>
        private GetBatchTypeTemplatesCompletedEventHandler getBatchTypeTemplatesCompleted;
        private CloseSessionCompletedEventHandler closeSessionCompleted;
        /// <summary>
        /// Separate from any GetDocument handler because the delegate types differ: GetDocument
        /// completes with a DocumentEx result and GetDocument2 with a Document2, so a handler
        /// written for one cannot be stored here.
        /// </summary>
        private GetDocument2CompletedEventHandler getDocument2Completed;
        private DeletePageCompletedEventHandler deletePageCompleted;
        private DeleteDocumentCompletedEventHandler deleteDocumentCompleted;
        /// <summary>
        /// The Ex variants for adding documents and pages have their own delegate types, even
        /// though their args classes expose the same int Result as the plain AddNewDocument and
        /// AddNewPage ones.
        /// </summary>
        private AddNewDocumentExCompletedEventHandler addNewDocumentExCompleted;
        private AddNewPageExCompletedEventHandler addNewPageExCompleted;
        private ReplacePageImageCompletedEventHandler replacePageImageCompleted;
        private SetDocumentPropertiesCompletedEventHandler setDocumentPropertiesCompleted;
        private LoadCustomFileCompletedEventHandler loadCustomFileCompleted;
        private SaveCustomFileCompletedEventHandler saveCustomFileCompleted;
        private RemoveCustomFileCompletedEventHandler removeCustomFileCompleted;
        private GetCustomFileNamesCompletedEventHandler getCustomFileNamesCompleted;
        private LoadAttachmentCompletedEventHandler loadAttachmentCompleted;
        private SaveAttachmentCompletedEventHandler saveAttachmentCompleted;
        private RemoveAttachmentCompletedEventHandler removeAttachmentCompleted;
        private GetAttachmentNamesCompletedEventHandler getAttachmentNamesCompleted;
        /// <summary>
        /// Its delegate takes plain AsyncCompletedEventArgs, so a handler stored here learns only
        /// Error, Cancelled and UserState and gets no return value.
        /// </summary>
        private WriteToLogCompletedEventHandler writeToLogCompleted;
        /// <summary>
        /// Each variant of fetching available tasks keeps its own field; the result types split
        /// into TaskList, TaskListExt and TaskListExt2, so the variant decides which list type a
        /// handler receives.
        /// </summary>
        private GetAvailableTasksCompletedEventHandler getAvailableTasksCompleted;
        private GetAvailableTasksByStageIdCompletedEventHandler getAvailableTasksByStageIdCompleted;
        private GetTaskInfoCompletedEventHandler getTaskInfoCompleted;
        private GetTaskInfoExtCompletedEventHandler getTaskInfoExtCompleted;
        private GetTaskInfoExt2CompletedEventHandler getTaskInfoExt2Completed;
        private CreateTaskCompletedEventHandler createTaskCompleted;
        private OpenTaskCompletedEventHandler openTaskCompleted;
        private GetTaskCompletedEventHandler getTaskCompleted;
        private GetTaskByStageIdCompletedEventHandler getTaskByStageIdCompleted;
        private GetCurrentTaskCompletedEventHandler getCurrentTaskCompleted;
        private GetTaskDocumentsCompletedEventHandler getTaskDocumentsCompleted;
        private CloseTaskCompletedEventHandler closeTaskCompleted;
        private CloseTaskExCompletedEventHandler closeTaskExCompleted;
        private CancelTaskCompletedEventHandler cancelTaskCompleted;
        private PostponeTaskCompletedEventHandler postponeTaskCompleted;
        private GetPostponedTasksCompletedEventHandler getPostponedTasksCompleted;
        private GetPostponedTasksExt2CompletedEventHandler getPostponedTasksExt2Completed;
        private SendTaskToExceptionCompletedEventHandler sendTaskToExceptionCompleted;
        private SendTaskCompletedEventHandler sendTaskCompleted;
        private GetNewTicketCompletedEventHandler cr;
        private UpdateTicketCompletedEventHandler cs;
        private ReleaseTicketCompletedEventHandler ct;
        /// <summary>
        /// Its args class yields a bool, which a handler can read only once
        /// RaiseExceptionIfNecessary has passed.
        /// </summary>
        private HasRightsForBatchTypeCompletedEventHandler hasRightsForBatchTypeCompleted;
        private GetSettingValueCompletedEventHandler getSettingValueCompleted;
        private SetSettingValueCompletedEventHandler setSettingValueCompleted;
        private FindUserCompletedEventHandler findUserCompleted;
        private AddUserIfNotExistCompletedEventHandler addUserIfNotExistCompleted;
        private GetUserCompletedEventHandler getUserCompleted;
        private GetUsersCompletedEventHandler getUsersCompleted;
        private GetAvailableUsersCompletedEventHandler getAvailableUsersCompleted;
        private CreateRequestCompletedEventHandler createRequestCompleted;
        private DeleteRequestCompletedEventHandler deleteRequestCompleted;
        private GetRequestStatusCompletedEventHandler getRequestStatusCompleted;
        private SetRequestStatusCompletedEventHandler setRequestStatusCompleted;
        private GetRequestsCompletedEventHandler getRequestsCompleted;
        private GetAvailableQueuesCompletedEventHandler getAvailableQueuesCompleted;
        /// <summary>
        /// AddNewBatchCompletedEventArgs and AddNewBatchExtCompletedEventArgs both expose an int
        /// Result, but they are distinct classes, so a handler written for one does not fit the
        /// other's delegate type.
        /// </summary>
        private AddNewBatchExtCompletedEventHandler addNewBatchExtCompleted;
        private GetBatchesExtCompletedEventHandler getBatchesExtCompleted;
        private GetTaskExtCompletedEventHandler getTaskExtCompleted;
        private GetTaskByStageIdExtCompletedEventHandler getTaskByStageIdExtCompleted;
        private GetAvailableTasksExtCompletedEventHandler getAvailableTasksExtCompleted;
        private GetAvailableTasksByStageIdExtCompletedEventHandler getAvailableTasksByStageIdExtCompleted;
        private GetAvailableTasksExt2CompletedEventHandler getAvailableTasksExt2Completed;
        private GetAvailableTasksByStageIdExt2CompletedEventHandler getAvailableTasksByStageIdExt2Completed;
        private GetUserStatisticsCompletedEventHandler getUserStatisticsCompleted;
        private GetRolesCompletedEventHandler getRolesCompleted;
        private GetUserRolesCompletedEventHandler getUserRolesCompleted;
        private SetTaskPriorityCompletedEventHandler setTaskPriorityCompleted;
        private SetDocumentPriorityCompletedEventHandler setDocumentPriorityCompleted;
        /// <summary>
        /// Session opening reports an int through OpenSessionCompletedEventArgs and
        /// OpenSessionExCompletedEventArgs; each of these two fields holds handlers for one variant
        /// only.
        /// </summary>
        private OpenSessionCompletedEventHandler openSessionCompleted;
        private OpenSessionExCompletedEventHandler openSessionExCompleted;
        private GetProjectsCompletedEventHandler getProjectsCompleted;
        private GetProjectsForUserCompletedEventHandler getProjectsForUserCompleted;
        private GetProcessingStagesCompletedEventHandler getProcessingStagesCompleted;
        private GetProcessingStagesExtCompletedEventHandler getProcessingStagesExtCompleted;
        /// <summary>
        /// The template list arrives as Template[] with each IsDisabled flag as sent; neither this
        /// field nor the args class filters disabled templates out.
        /// </summary>
        private GetTemplatesCompletedEventHandler getTemplatesCompleted;
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the values the call returned, in order. Result reads only element 0, and the array
        /// is kept as passed, not copied, so later writes to it by whoever built it show up in
        /// Result.
        /// </summary>
        private object[] results;
        /// <summary>
        /// Internal, so only code in this assembly builds it. exception, cancelled and userState go
        /// to AsyncCompletedEventArgs, which exposes them as Error, Cancelled and UserState for
        /// handlers to check before touching Result.
        /// </summary>
        internal AddNewBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                // Throws before any cast when the call failed or was cancelled: a non-null Error
                // comes out wrapped in a TargetInvocationException with the original as
                // InnerException, and Cancelled set to true gives an InvalidOperationException;
                // Error is checked first.
                this.RaiseExceptionIfNecessary();
                // Unboxes element 0 as int: a boxed 42 gives 42, a null element throws
                // NullReferenceException, and a boxed value of another type, such as a long,
                // throws InvalidCastException, since unboxing needs the exact type. A null or
                // empty results array also fails here.
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewBatchExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewBatchExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Same checks and unboxing as AddNewBatchCompletedEventArgs.Result; the two classes share
        /// no base beyond AsyncCompletedEventArgs, so a change made to one does not carry over to
        /// the other.
        /// </summary>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Nothing is cached: each read of Result repeats RaiseExceptionIfNecessary and the
        /// unboxing, so a failed call throws on every read, not just the first.
        /// </summary>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewDocumentExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewDocumentExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Result is the only typed accessor; anything the results array holds past index 0 cannot
        /// be reached from outside this class.
        /// </summary>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewEmptyDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewEmptyDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        /// <summary>
        /// Error and Cancelled never throw, so a handler that only needs to know whether the call
        /// succeeded can test them without touching Result.
        /// </summary>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewPageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewPageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A handler either tests e.Error == null && !e.Cancelled before reading this, or
                // catches TargetInvocationException and InvalidOperationException around the read.
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewPageExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddNewPageExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            // Stores the given array reference as it is; a null results array is accepted here and
            // fails only when Result indexes it.
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddUserIfNotExistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal AddUserIfNotExistCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Unboxed the same way as the other int results: a missing element throws
                // NullReferenceException instead of reading as 0.
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class CreateRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal CreateRequestCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class CreateTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal CreateTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // The int comes back by value, so a handler keeps a copy unaffected by later
                // writes to the results array.
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class DeleteBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal DeleteBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Unboxes element 0 as bool: a boxed true gives true, but a null element throws
                // NullReferenceException rather than reading as false, so a missing value never
                // passes as a quiet false.
                return ((bool)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class DeleteDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal DeleteDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Same bool unboxing as DeleteBatchCompletedEventArgs.Result, with its own copy of
                // the checks.
                return ((bool)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class DeletePageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal DeletePageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class FindBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal FindBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A reference-type cast, not an unboxing: a null element passes through as null
                // with no exception, so a caller must null-check the DetailedBatch2; an element of
                // another class throws InvalidCastException.
                return ((DetailedBatch2)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class FindUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal FindUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result like those of AddUserIfNotExist and CreateRequest, with the same
                // failure on a null or wrongly typed element.
                return ((int)(this.results[0]));
            }
        }
    }

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAllowedBatchTypesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAllowedBatchTypesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public BatchTypeIdentity[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Returns the very array held in results, so changes a handler makes to its slots
                // are seen by every later reader of this args object; a null element gives a null
                // array, which differs from an empty one when .Length is read.
                return ((BatchTypeIdentity[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// The handler shape the matching completion field and event expect; sender is typed object, so
    /// a handler that needs it casts it to the expected type, and e carries the string[] result.
    /// </summary>
    public delegate void GetAttachmentNamesCompletedEventHandler(object sender, GetAttachmentNamesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAttachmentNamesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAttachmentNamesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A string[] cast: a null element yields null, and the array comes back shared
                // with results, as with GetAllowedBatchTypes.
                return ((string[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Handler shape for the queue-list completion; e exposes the Queue[] result.
    /// </summary>
    public delegate void GetAvailableQueuesCompletedEventHandler(object sender, GetAvailableQueuesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableQueuesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableQueuesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Queue[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // With no using directives in this file, Queue names a type reachable from this
                // namespace or an enclosing one, not System.Collections.Queue, and the cast
                // accepts only an array of that type.
                return ((Queue[])(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Handler shape for the plain available-tasks completion, whose result is a TaskList.
    /// </summary>
    public delegate void GetAvailableTasksCompletedEventHandler(object sender, GetAvailableTasksCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A null element passes through as a null TaskList without throwing, so a caller
                // checks for null before reading the list.
                return ((TaskList)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableTasksByStageIdCompletedEventHandler(object sender, GetAvailableTasksByStageIdCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksByStageIdCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksByStageIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Same TaskList result as GetAvailableTasks, so one helper taking a TaskList can
                // serve both handlers.
                return ((TaskList)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableTasksByStageIdExtCompletedEventHandler(object sender, GetAvailableTasksByStageIdExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksByStageIdExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksByStageIdExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskListExt Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Yields TaskListExt, the same type as GetAvailableTasksExt, not the TaskList of
                // the plain ByStageId variant.
                return ((TaskListExt)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableTasksByStageIdExt2CompletedEventHandler(object sender, GetAvailableTasksByStageIdExt2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksByStageIdExt2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksByStageIdExt2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskListExt2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Yields TaskListExt2, the same type as GetAvailableTasksExt2 and
                // GetPostponedTasksExt2.
                return ((TaskListExt2)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableTasksExtCompletedEventHandler(object sender, GetAvailableTasksExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskListExt Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskListExt result; no conversion exists here between it and TaskList or
                // TaskListExt2, so the handler type fixes which list class it works with.
                return ((TaskListExt)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableTasksExt2CompletedEventHandler(object sender, GetAvailableTasksExt2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableTasksExt2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableTasksExt2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskListExt2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskListExt2 result, cast with no checks beyond RaiseExceptionIfNecessary.
                return ((TaskListExt2)(this.results[0]));
            }
        }
    }

    public delegate void GetAvailableUsersCompletedEventHandler(object sender, GetAvailableUsersCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetAvailableUsersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetAvailableUsersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public UserList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // UserList result, the same type GetUsers yields, so both completions can share
                // code that reads a UserList.
                return ((UserList)(this.results[0]));
            }
        }
    }

    public delegate void GetBatchCompletedEventHandler(object sender, GetBatchCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Batch Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A single Batch, returned as is; its Properties and PropertiesCount are not
                // checked against each other here or in the Batch class.
                return ((Batch)(this.results[0]));
            }
        }
    }

    public delegate void GetBatchPercentCompletedCompletedEventHandler(object sender, GetBatchPercentCompletedCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchPercentCompletedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchPercentCompletedCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int, so the percentage arrives whole; dividing it by 100 in int arithmetic
                // truncates, for example 57 / 100 is 0, so convert to double first to get 0.57.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetBatchTypeCompletedEventHandler(object sender, GetBatchTypeCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchTypeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public BatchType Result {
            get {
                this.RaiseExceptionIfNecessary();
                // One BatchType whose PropertyDefs may be null, since that array is serialized as
                // nillable.
                return ((BatchType)(this.results[0]));
            }
        }
    }

    public delegate void GetBatchTypeTemplatesCompletedEventHandler(object sender, GetBatchTypeTemplatesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchTypeTemplatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchTypeTemplatesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int[] result: an empty array and a null element both give no ids, but only
                // the null one throws when .Length is read.
                return ((int[])(this.results[0]));
            }
        }
    }

    public delegate void GetBatchTypesCompletedEventHandler(object sender, GetBatchTypesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchTypesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchTypesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public BatchType[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // BatchType[] result; each element is a full BatchType, unlike the
                // BatchTypeIdentity[] from GetAllowedBatchTypes, which carries only Id and
                // ProjectId.
                return ((BatchType[])(this.results[0]));
            }
        }
    }

    public delegate void GetBatchesCompletedEventHandler(object sender, GetBatchesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Batch[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Batch[] result, shared with results by reference like the other array results.
                return ((Batch[])(this.results[0]));
            }
        }
    }

    public delegate void GetBatchesExtCompletedEventHandler(object sender, GetBatchesExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchesExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetBatchesExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Batch[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // The same Batch[] type as GetBatches, so the Ext variant hands back no extra
                // type.
                return ((Batch[])(this.results[0]));
            }
        }
    }

    public delegate void GetCurrentTaskCompletedEventHandler(object sender, GetCurrentTaskCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetCurrentTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetCurrentTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result, unboxed with the same rules as the other int completions.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetCustomFileNamesCompletedEventHandler(object sender, GetCustomFileNamesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetCustomFileNamesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetCustomFileNamesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // string[] result; a null element gives a null array.
                return ((string[])(this.results[0]));
            }
        }
    }

    public delegate void GetDetailedBatchCompletedEventHandler(object sender, GetDetailedBatchCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDetailedBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDetailedBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A DetailedBatch, a different class from DetailedBatch2; the cast throws
                // InvalidCastException if element 0 holds the other one.
                return ((DetailedBatch)(this.results[0]));
            }
        }
    }

    public delegate void GetDetailedBatch2CompletedEventHandler(object sender, GetDetailedBatch2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDetailedBatch2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDetailedBatch2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // DetailedBatch2, the same type FindBatch yields.
                return ((DetailedBatch2)(this.results[0]));
            }
        }
    }

    public delegate void GetDetailedBatchesCompletedEventHandler(object sender, GetDetailedBatchesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDetailedBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDetailedBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // DetailedBatch[] result; a null element yields null, not an empty array.
                return ((DetailedBatch[])(this.results[0]));
            }
        }
    }

    public delegate void GetDetailedBatches2CompletedEventHandler(object sender, GetDetailedBatches2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDetailedBatches2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDetailedBatches2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch2[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // DetailedBatch2[], the same type GetFilteredBatches yields.
                return ((DetailedBatch2[])(this.results[0]));
            }
        }
    }

    public delegate void GetDocumentCompletedEventHandler(object sender, GetDocumentCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DocumentEx Result {
            get {
                this.RaiseExceptionIfNecessary();
                // The result type is DocumentEx, not Document, while GetDocuments below yields
                // Document[], so fetching one document and fetching a list give different classes.
                return ((DocumentEx)(this.results[0]));
            }
        }
    }

    public delegate void GetDocument2CompletedEventHandler(object sender, GetDocument2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDocument2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDocument2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Document2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Document2, matching the element type of GetDocuments2.
                return ((Document2)(this.results[0]));
            }
        }
    }

    public delegate void GetDocumentResultsListCompletedEventHandler(object sender, GetDocumentResultsListCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDocumentResultsListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDocumentResultsListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // string[] result, passed through without copying.
                return ((string[])(this.results[0]));
            }
        }
    }

    public delegate void GetDocumentsCompletedEventHandler(object sender, GetDocumentsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDocumentsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDocumentsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Document[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Document[] result; as with every reference-type result here, a null element
                // comes back as null.
                return ((Document[])(this.results[0]));
            }
        }
    }

    public delegate void GetDocuments2CompletedEventHandler(object sender, GetDocuments2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetDocuments2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetDocuments2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Document2[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Document2[] result, the list form of GetDocument2.
                return ((Document2[])(this.results[0]));
            }
        }
    }

    public delegate void GetFilteredBatchesCompletedEventHandler(object sender, GetFilteredBatchesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetFilteredBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetFilteredBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public DetailedBatch2[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // DetailedBatch2[] result, shared with results by reference.
                return ((DetailedBatch2[])(this.results[0]));
            }
        }
    }

    public delegate void GetNewTicketCompletedEventHandler(object sender, GetNewTicketCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetNewTicketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetNewTicketCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result; a null element throws on unboxing instead of reading as false.
                return ((bool)(this.results[0]));
            }
        }
    }

    public delegate void GetPostponedTasksCompletedEventHandler(object sender, GetPostponedTasksCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetPostponedTasksCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetPostponedTasksCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskList, the same type as the plain available-tasks results.
                return ((TaskList)(this.results[0]));
            }
        }
    }

    public delegate void GetPostponedTasksExt2CompletedEventHandler(object sender, GetPostponedTasksExt2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetPostponedTasksExt2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetPostponedTasksExt2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskListExt2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskListExt2, matching the other Ext2 task lists.
                return ((TaskListExt2)(this.results[0]));
            }
        }
    }

    public delegate void GetProcessingStagesCompletedEventHandler(object sender, GetProcessingStagesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProcessingStagesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetProcessingStagesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public ProcessingStage[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // ProcessingStage[] whose Type codes are plain ints, to be compared with
                // ProcessingStageType by casting.
                return ((ProcessingStage[])(this.results[0]));
            }
        }
    }

    public delegate void GetProcessingStagesExtCompletedEventHandler(object sender, GetProcessingStagesExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProcessingStagesExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetProcessingStagesExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public ProcessingStageExt[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // ProcessingStageExt[]; these elements also carry ExternalId, and a cast to
                // ProcessingStage[] would fail because the two classes are unrelated.
                return ((ProcessingStageExt[])(this.results[0]));
            }
        }
    }

    public delegate void GetProjectsCompletedEventHandler(object sender, GetProjectsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProjectsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetProjectsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Project[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Project[] result; a null element yields null.
                return ((Project[])(this.results[0]));
            }
        }
    }

    public delegate void GetProjectsForUserCompletedEventHandler(object sender, GetProjectsForUserCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProjectsForUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetProjectsForUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Project[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Project[], the same type as GetProjects, so the two completions can share code.
                return ((Project[])(this.results[0]));
            }
        }
    }

    public delegate void GetRequestStatusCompletedEventHandler(object sender, GetRequestStatusCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetRequestStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetRequestStatusCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // The status comes back as an int code, unboxed with the usual rules; a null
                // element throws NullReferenceException.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetRequestsCompletedEventHandler(object sender, GetRequestsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetRequestsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetRequestsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public ServerRequest[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // ServerRequest[] result, passed through as is.
                return ((ServerRequest[])(this.results[0]));
            }
        }
    }

    public delegate void GetRolesCompletedEventHandler(object sender, GetRolesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetRolesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetRolesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Role[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Role[] result; GetUserRoles below returns int[], not Role objects.
                return ((Role[])(this.results[0]));
            }
        }
    }

    public delegate void GetSettingValueCompletedEventHandler(object sender, GetSettingValueCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetSettingValueCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetSettingValueCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public string Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A string result: a null element gives null rather than an empty string, so code
                // comparing the value handles both.
                return ((string)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskCompletedEventHandler(object sender, GetTaskCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result; the same unboxing rules apply as for the other int completions.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskByStageIdCompletedEventHandler(object sender, GetTaskByStageIdCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskByStageIdCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskByStageIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int, like GetTask.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskByStageIdExtCompletedEventHandler(object sender, GetTaskByStageIdExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskByStageIdExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskByStageIdExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Also an int, unlike the TaskListExt results of the Ext task-list variants.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskDocumentsCompletedEventHandler(object sender, GetTaskDocumentsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskDocumentsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskDocumentsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskDocumentList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A TaskDocumentList; a null element passes through as null.
                return ((TaskDocumentList)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskExtCompletedEventHandler(object sender, GetTaskExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result despite the Ext in the name.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskInfoCompletedEventHandler(object sender, GetTaskInfoCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskInfoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Task Result {
            get {
                this.RaiseExceptionIfNecessary();
                // With no using directives in this file, Task names a type reachable from this
                // namespace or an enclosing one, not System.Threading.Tasks.Task.
                return ((Task)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskInfoExtCompletedEventHandler(object sender, GetTaskInfoExtCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskInfoExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskInfoExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskExt Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskExt result, a reference cast that lets null through.
                return ((TaskExt)(this.results[0]));
            }
        }
    }

    public delegate void GetTaskInfoExt2CompletedEventHandler(object sender, GetTaskInfoExt2CompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTaskInfoExt2CompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTaskInfoExt2CompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public TaskExt2 Result {
            get {
                this.RaiseExceptionIfNecessary();
                // TaskExt2 result; the three task-info variants each yield a distinct class.
                return ((TaskExt2)(this.results[0]));
            }
        }
    }

    public delegate void GetTemplatesCompletedEventHandler(object sender, GetTemplatesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetTemplatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetTemplatesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public Template[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // Template[] result, disabled templates included as sent.
                return ((Template[])(this.results[0]));
            }
        }
    }

    public delegate void GetUserCompletedEventHandler(object sender, GetUserCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result, unboxed from element 0; a missing element throws instead of
                // giving false.
                return ((bool)(this.results[0]));
            }
        }
    }

    public delegate void GetUserRolesCompletedEventHandler(object sender, GetUserRolesCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetUserRolesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetUserRolesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                // int[] result; a null element yields a null array.
                return ((int[])(this.results[0]));
            }
        }
    }

    public delegate void GetUserStatisticsCompletedEventHandler(object sender, GetUserStatisticsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetUserStatisticsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetUserStatisticsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public UserStatistics Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A UserStatistics object, passed through as is, null included.
                return ((UserStatistics)(this.results[0]));
            }
        }
    }

    public delegate void GetUsersCompletedEventHandler(object sender, GetUsersCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetUsersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal GetUsersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public UserList Result {
            get {
                this.RaiseExceptionIfNecessary();
                // UserList result, the same type as GetAvailableUsers.
                return ((UserList)(this.results[0]));
            }
        }
    }

    public delegate void HasRightsForBatchTypeCompletedEventHandler(object sender, HasRightsForBatchTypeCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class HasRightsForBatchTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal HasRightsForBatchTypeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result with the usual unboxing rule for a null element.
                return ((bool)(this.results[0]));
            }
        }
    }

    public delegate void IsSessionExistsCompletedEventHandler(object sender, IsSessionExistsCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class IsSessionExistsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal IsSessionExistsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result; if the call itself failed, reading it throws
                // TargetInvocationException before any value is produced.
                return ((bool)(this.results[0]));
            }
        }
    }

    public delegate void LoadAttachmentCompletedEventHandler(object sender, LoadAttachmentCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class LoadAttachmentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal LoadAttachmentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public File Result {
            get {
                this.RaiseExceptionIfNecessary();
                // With no using directives in this file, File names a type reachable from this
                // namespace or an enclosing one, not System.IO.File.
                return ((File)(this.results[0]));
            }
        }
    }

    public delegate void LoadCustomFileCompletedEventHandler(object sender, LoadCustomFileCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class LoadCustomFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal LoadCustomFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public File Result {
            get {
                this.RaiseExceptionIfNecessary();
                // The same File type as LoadAttachment.
                return ((File)(this.results[0]));
            }
        }
    }

    public delegate void LoadDocumentResultCompletedEventHandler(object sender, LoadDocumentResultCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class LoadDocumentResultCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal LoadDocumentResultCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public File Result {
            get {
                this.RaiseExceptionIfNecessary();
                // File result; a null element passes through as null.
                return ((File)(this.results[0]));
            }
        }
    }

    public delegate void OpenBatchCompletedEventHandler(object sender, OpenBatchCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class OpenBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal OpenBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result, unboxed from element 0.
                return ((bool)(this.results[0]));
            }
        }
    }

    public delegate void OpenProjectCompletedEventHandler(object sender, OpenProjectCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class OpenProjectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal OpenProjectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result, unboxed from element 0.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void OpenSessionCompletedEventHandler(object sender, OpenSessionCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class OpenSessionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal OpenSessionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int result with the same rules as the other int completions.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void OpenSessionExCompletedEventHandler(object sender, OpenSessionExCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class OpenSessionExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal OpenSessionExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                // An int, the same type as OpenSession, in its own args class.
                return ((int)(this.results[0]));
            }
        }
    }

    public delegate void OpenTaskCompletedEventHandler(object sender, OpenTaskCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class OpenTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal OpenTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result; reading it on a cancelled call throws InvalidOperationException.
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// Operations whose completion carries no return value use AsyncCompletedEventArgs directly:
    /// there is no Result, so a handler checks e.Error and e.Cancelled and uses e.UserState to tell
    /// which call finished.
    /// </summary>
    public delegate void PostponeTaskCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    /// <summary>
    /// Like the other no-result completions, a failure shows only through e.Error; nothing reading
    /// it throws.
    /// </summary>
    public delegate void ProcessBatchCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    /// <summary>
    /// ReleaseTicket gets no args class of its own, unlike UpdateTicket, which reports a bool.
    /// </summary>
    public delegate void ReleaseTicketCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void RemoveAttachmentCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void RemoveCustomFileCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void ReplacePageImageCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SaveAttachmentCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SaveCustomFileCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SendTaskCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SendTaskToExceptionCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SetDocumentPriorityCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    /// <summary>
    /// No return value; a handler learns only whether setting the document properties failed or was
    /// cancelled.
    /// </summary>
    public delegate void SetDocumentPropertiesCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SetRequestStatusCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SetSettingValueCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    public delegate void SetTaskPriorityCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    /// <summary>
    /// No return value; the handler sees only Error, Cancelled and UserState.
    /// </summary>
    public delegate void UpdateBatchCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);

    /// <summary>
    /// Unlike the no-result delegates above, this one takes its own args class, so a handler gets a
    /// bool Result.
    /// </summary>
    public delegate void UpdateTicketCompletedEventHandler(object sender, UpdateTicketCompletedEventArgs e);

    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class UpdateTicketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        internal UpdateTicketCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : base(exception, cancelled, userState) {
            this.results = results;
        }
        public bool Result {
            get {
                this.RaiseExceptionIfNecessary();
                // A bool result; a null element throws NullReferenceException on unboxing rather
                // than reading as false.
                return ((bool)(this.results[0]));
            }
        }
    }

    /// <summary>
    /// No return value; as with the other plain AsyncCompletedEventArgs delegates, a handler checks
    /// e.Error to see whether the log write failed.
    /// </summary>
    public delegate void WriteToLogCompletedEventHandler(object sender, System.ComponentModel.AsyncCompletedEventArgs e);
}
