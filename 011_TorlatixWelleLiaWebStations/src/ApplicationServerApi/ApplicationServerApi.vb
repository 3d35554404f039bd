' Declares the callback delegates for the asynchronous calls of the application server web
' service. Every delegate takes the sender and an event-args object. Calls that return nothing use
' the plain AsyncCompletedEventArgs, which reports only Error, Cancelled and UserState. Calls that
' return data use an args type named after the call, from which the handler reads the outcome.
' Each name is the call's name followed by CompletedEventHandler, so the delegate, its args type
' and the call have to be renamed together.
Namespace ApplicationServerApi

    ''' <summary>
    ''' CancelTask through DeleteRequest, and AddNewImage, give handlers only the base args. A
    ''' handler learns how the call ended from Error and Cancelled alone, and UserState tells it
    ''' which of several pending calls has finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CancelTaskCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CloseBatchCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CloseProjectCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CloseSessionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CloseTaskCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' CloseTaskEx has the same signature as CloseTask but is a separate delegate type. One method
    ''' can handle both, but an instance of one delegate cannot be assigned to a variable of the
    ''' other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CloseTaskExCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' DeleteRequest uses the base args, while DeleteDocument, DeletePage and DeleteBatch below
    ''' each get their own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub DeleteRequestCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' The call's name already ends in "Completed", which is why "CompletedCompleted" appears in
    ''' both this delegate and its args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetBatchPercentCompletedCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchPercentCompletedCompletedEventArgs)
    ''' <summary>
    ''' Unlike the other AddNew calls, AddNewImage has no result type, so its handler can only check
    ''' for errors and cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewImageCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' From here on, each handler receives an args type specific to its call, so handlers cannot be
    ''' swapped between calls.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddUserIfNotExistCompletedEventHandler(ByVal sender As Object, ByVal e As AddUserIfNotExistCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CreateTaskCompletedEventHandler(ByVal sender As Object, ByVal e As CreateTaskCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub CreateRequestCompletedEventHandler(ByVal sender As Object, ByVal e As CreateRequestCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub FindUserCompletedEventHandler(ByVal sender As Object, ByVal e As FindUserCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub DeleteDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteDocumentCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub DeletePageCompletedEventHandler(ByVal sender As Object, ByVal e As DeletePageCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub DeleteBatchCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteBatchCompletedEventArgs)
    ''' <summary>
    ''' AddNewPageEx and AddNewPage have different args types, so a handler written for one cannot
    ''' serve the other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewPageExCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewPageExCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewPageCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewPageCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewDocumentExCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewDocumentExCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewDocumentCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewBatchCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewBatchCompletedEventArgs)
    ''' <summary>
    ''' AddNewBatchExt is paired with its own args type, separate from AddNewBatch.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewBatchExtCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewBatchExtCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetBatchCompletedEventHandler(ByVal sender As Object, ByVal e As GetBatchCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableUsersCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableUsersCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableQueuesCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableQueuesCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableTasksCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableTasksCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableTasksExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableTasksExtCompletedEventArgs)
    ''' <summary>
    ''' The ByStageId variants have their own args types, distinct from GetAvailableTasks and
    ''' GetAvailableTasksExt.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableTasksByStageIdExtCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableTasksByStageIdExtCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAvailableTasksByStageIdCompletedEventHandler(ByVal sender As Object, ByVal e As GetAvailableTasksByStageIdCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAttachmentNamesCompletedEventHandler(ByVal sender As Object, ByVal e As GetAttachmentNamesCompletedEventArgs)
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub GetAllowedBatchTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetAllowedBatchTypesCompletedEventArgs)
    ''' <summary>
    ''' AddNewEmptyDocument has its own args type, separate from AddNewDocument and
    ''' AddNewDocumentEx.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCode("System.Web.Services", "4.0.30319.36392")>
    Public Delegate Sub AddNewEmptyDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As AddNewEmptyDocumentCompletedEventArgs)
End Namespace
