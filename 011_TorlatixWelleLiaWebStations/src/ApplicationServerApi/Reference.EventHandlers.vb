Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    ''' <summary>
    ''' Every handler in this file carries the tool-generated marker, so hand edits here are
    ''' overwritten whenever the web reference is updated. Each delegate takes only its own args
    ''' type, so a handler for one call cannot be attached to another call's completion event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetBatchTypeCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchTypeCompletedEventArgs)
    
    ''' <summary>
    ''' GetBatchTypeTemplatesCompletedEventHandler and GetBatchTypeCompletedEventHandler differ only
    ''' in the type of e, so a method written for one will not bind to the other until its second
    ''' parameter type is changed.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetBatchTypeTemplatesCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchTypeTemplatesCompletedEventArgs)
    
    ''' <summary>
    ''' A handler can declare e As Object and still be attached here through Visual Basic's relaxed
    ''' delegate conversion, but it then has to cast e back to GetBatchTypesCompletedEventArgs
    ''' before reading anything specific to that call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetBatchTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchTypesCompletedEventArgs)
    
    ''' <summary>
    ''' GetBatches and GetBatchesExt, which follows, each have a separate args class, so moving a
    ''' caller from one call to the other also means changing the handler's parameter type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetBatchesCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchesCompletedEventArgs)
    
    ''' <summary>
    ''' The Ext handler takes GetBatchesExtCompletedEventArgs and not GetBatchesCompletedEventArgs,
    ''' so a method written for GetBatches fails to compile with AddressOf here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetBatchesExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchesExtCompletedEventArgs)
    
    ''' <summary>
    ''' The sender parameter is typed Object, so a handler that needs the object raising the event
    ''' must cast it, for example with DirectCast, and that cast throws at run time if the sender is
    ''' of another type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetCurrentTaskCompletedEventHandler(ByVal sender As Object, ByVal e As GetCurrentTaskCompletedEventArgs)
    
    ''' <summary>
    ''' The delegate fixes only the handler's signature. Which event it is attached to is decided by
    ''' the code that declares and raises the event, not by anything in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetCustomFileNamesCompletedEventHandler(ByVal sender As Object, ByVal e As GetCustomFileNamesCompletedEventArgs)
    
    ''' <summary>
    ''' GetDetailedBatch2 and GetDetailedBatch have separate args types, so code that switches
    ''' between the two calls must change its handler type as well.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDetailedBatch2CompletedEventHandler(ByVal sender As Object, ByVal e As GetDetailedBatch2CompletedEventArgs)
    
    ''' <summary>
    ''' Visual Basic lets a handler with no parameters be attached to this delegate through relaxed
    ''' conversion. The args are then discarded, including any error they carry, so use that form
    ''' only when completion alone matters.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDetailedBatchCompletedEventHandler(ByVal sender As Object, ByVal e As GetDetailedBatchCompletedEventArgs)
    
    ''' <summary>
    ''' GetDetailedBatches2 likewise has its own args type, distinct from GetDetailedBatches.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDetailedBatches2CompletedEventHandler(ByVal sender As Object, ByVal e As GetDetailedBatches2CompletedEventArgs)
    
    ''' <summary>
    ''' Each AddHandler call adds a method to the delegate's invocation list. When the event is
    ''' raised, the handlers run in the order they were added, and all of them receive the same args
    ''' instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDetailedBatchesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDetailedBatchesCompletedEventArgs)
    
    ''' <summary>
    ''' GetDocument2 and GetDocument do not share an args type, so a handler for one will not
    ''' compile against the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDocument2CompletedEventHandler(ByVal sender As Object, ByVal e As GetDocument2CompletedEventArgs)
    
    ''' <summary>
    ''' If one handler in the invocation list throws, the handlers after it do not run for that
    ''' raise. A handler that can fail should therefore catch its own exceptions if other
    ''' subscribers must still be notified.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentCompletedEventArgs)
    
    ''' <summary>
    ''' GetDocumentResultsList has its own args type, separate from the GetDocument and GetDocuments
    ''' families above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDocumentResultsListCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentResultsListCompletedEventArgs)
    
    ''' <summary>
    ''' GetDocuments2 follows the same rule as the other names ending in 2. Its args class is
    ''' distinct from GetDocumentsCompletedEventArgs, so a handler for one will not bind to the
    ''' other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDocuments2CompletedEventHandler(ByVal sender As Object, ByVal e As GetDocuments2CompletedEventArgs)
    
    ''' <summary>
    ''' A delegate instance of this type cannot be assigned to a variable of another delegate type,
    ''' even one with a matching signature. To reuse the method, pass it through AddressOf again for
    ''' the other type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetDocumentsCompletedEventArgs)
    
    ''' <summary>
    ''' GetNewTicket returns a result through its args, whereas ReleaseTicket below only reports
    ''' completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetNewTicketCompletedEventHandler(ByVal sender As Object, ByVal e As GetNewTicketCompletedEventArgs)
    
    ''' <summary>
    ''' GetPostponedTasks is declared with its own args type, separate from PostponeTask further
    ''' down, which receives only AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetPostponedTasksCompletedEventHandler(ByVal sender As Object, ByVal e As GetPostponedTasksCompletedEventArgs)
    
    ''' <summary>
    ''' GetProcessingStages and GetProcessingStagesExt, below, each have their own args type, the
    ''' same split as the other Ext pairs in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetProcessingStagesCompletedEventHandler(ByVal sender As Object, ByVal e As GetProcessingStagesCompletedEventArgs)
    
    ''' <summary>
    ''' Code that moves from GetProcessingStages to the Ext call must change its handler's e
    ''' parameter to GetProcessingStagesExtCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetProcessingStagesExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetProcessingStagesExtCompletedEventArgs)
    
    ''' <summary>
    ''' GetProjects and GetProjectsForUser, next, are separate delegates with separate args classes,
    ''' so each needs its own handler or a relaxed one declared with e As Object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetProjectsForUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsForUserCompletedEventArgs)
    
    ''' <summary>
    ''' GetRequestStatus has a typed args class. Its counterpart SetRequestStatus, further down,
    ''' receives only AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetRequestStatusCompletedEventHandler(ByVal sender As Object, ByVal e As GetRequestStatusCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As GetRequestsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetRolesCompletedEventHandler(ByVal sender As Object, ByVal e As GetRolesCompletedEventArgs)
    
    ''' <summary>
    ''' GetSettingValue is typed in the same way, while SetSettingValue below is one of the calls
    ''' that only report completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetSettingValueCompletedEventHandler(ByVal sender As Object, ByVal e As GetSettingValueCompletedEventArgs)
    
    ''' <summary>
    ''' GetTaskByStageId and GetTaskByStageIdExt each have a distinct args class, as do
    ''' GetTask/GetTaskExt and GetTaskInfo/GetTaskInfoExt further on.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskByStageIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskByStageIdCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskByStageIdExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskByStageIdExtCompletedEventArgs)
    
    ''' <summary>
    ''' GetTask uses its own args type. This file declares separate delegates for GetTaskDocuments,
    ''' GetTaskExt and GetTaskInfo, and none of them accepts a handler written for another.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskDocumentsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskDocumentsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskExtCompletedEventArgs)
    
    ''' <summary>
    ''' GetTaskInfo and GetTaskInfoExt follow the same typed split as the other Ext pairs in this
    ''' file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTaskInfoExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetTaskInfoExtCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetTemplatesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTemplatesCompletedEventArgs)
    
    ''' <summary>
    ''' GetUser, GetUserRoles, GetUserStatistics and GetUsers each take their own args class, so
    ''' code that switches between these calls must change the handler along with the call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserRolesCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRolesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserStatisticsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserStatisticsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetUsersCompletedEventArgs)
    
    ''' <summary>
    ''' HasRightsForBatchType has a typed args class of its own, separate from the GetBatchType
    ''' family at the top of this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub HasRightsForBatchTypeCompletedEventHandler(ByVal sender As Object, ByVal e As HasRightsForBatchTypeCompletedEventArgs)
    
    ''' <summary>
    ''' IsSessionExists has a typed args class, separate from the OpenSession and OpenSessionEx
    ''' delegates below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub IsSessionExistsCompletedEventHandler(ByVal sender As Object, ByVal e As IsSessionExistsCompletedEventArgs)
    
    ''' <summary>
    ''' LoadAttachment is typed, while SaveAttachment and RemoveAttachment, further down, only
    ''' report completion through AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub LoadAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As LoadAttachmentCompletedEventArgs)
    
    ''' <summary>
    ''' LoadCustomFile is the typed member of the custom-file group. SaveCustomFile and
    ''' RemoveCustomFile use plain AsyncCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub LoadCustomFileCompletedEventHandler(ByVal sender As Object, ByVal e As LoadCustomFileCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub LoadDocumentResultCompletedEventHandler(ByVal sender As Object, ByVal e As LoadDocumentResultCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub OpenBatchCompletedEventHandler(ByVal sender As Object, ByVal e As OpenBatchCompletedEventArgs)
    
    ''' <summary>
    ''' OpenBatch, OpenProject, OpenSession, OpenSessionEx and OpenTask each have their own args
    ''' type, so a handler fits only the call it was written for.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub OpenProjectCompletedEventHandler(ByVal sender As Object, ByVal e As OpenProjectCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub OpenSessionCompletedEventHandler(ByVal sender As Object, ByVal e As OpenSessionCompletedEventArgs)
    
    ''' <summary>
    ''' OpenSessionEx does not share OpenSession's args class, so a handler for one cannot be
    ''' attached to the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub OpenSessionExCompletedEventHandler(ByVal sender As Object, ByVal e As OpenSessionExCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub OpenTaskCompletedEventHandler(ByVal sender As Object, ByVal e As OpenTaskCompletedEventArgs)
    
    ''' <summary>
    ''' From here, the handlers receive plain AsyncCompletedEventArgs because these calls return
    ''' nothing. Only Error, Cancelled and UserState are available, so Error is the sole place a
    ''' failed call shows up.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub PostponeTaskCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' On a successful call, e.Error is Nothing. A handler should check e.Error and e.Cancelled
    ''' before it assumes ProcessBatch took effect.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub ProcessBatchCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' ReleaseTicket reports completion only, unlike GetNewTicket and UpdateTicket, which carry
    ''' their own args types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub ReleaseTicketCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' All of these completion-only delegates have the same signature, so a single method taking
    ''' (Object, AsyncCompletedEventArgs) can be attached to each of them with AddressOf.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub RemoveAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub RemoveCustomFileCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' When several ReplacePageImage calls are in flight at once, e.UserState is the way to tell
    ''' the completions apart, so pass a distinct state object with each call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub ReplacePageImageCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SaveAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SaveCustomFileCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' SendTask and SendTaskToException, next, are distinct delegate types despite their identical
    ''' signatures, so a delegate instance of one cannot be stored as the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SendTaskCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SendTaskToExceptionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' SetDocumentPriority and SetDocumentProperties receive only completion data. Any value a
    ''' handler needs afterwards has to be kept by the caller or passed through e.UserState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SetDocumentPriorityCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SetDocumentPropertiesCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SetRequestStatusCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SetSettingValueCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' SetTaskPriority reports completion only, unlike the Get calls for tasks, which carry typed
    ''' args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub SetTaskPriorityCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateBatch reports completion only. Its failure is visible only through e.Error, because
    ''' nothing else is returned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub UpdateBatchCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateTicket breaks the pattern of the surrounding void calls and has a typed args class, so
    ''' its handler must not be swapped for an AsyncCompletedEventArgs one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub UpdateTicketCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTicketCompletedEventArgs)
    
    ''' <summary>
    ''' WriteToLog also reports completion only. A handler that ignores e.Error will not notice a
    ''' failed call.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub WriteToLogCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
End Namespace
