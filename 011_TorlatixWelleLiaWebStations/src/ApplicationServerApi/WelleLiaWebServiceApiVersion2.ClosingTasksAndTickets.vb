' Client-side SOAP calls to the application server for closing, cancelling, postponing and routing
' tasks, for getting, refreshing and releasing tickets, for checking rights on a batch type, and
' for reading and writing settings. Each remote operation is offered in three ways: a blocking
' call through Invoke, a Begin/End pair built on IAsyncResult, and an event-based Async overload
' whose private On...Completed handler turns the framework's InvokeCompletedEventArgs into a
' Completed event. All three ways send the same operation name with the same positional argument
' array, so the server receives the same request whichever one the caller picks. The completion
' delegates are created on first use and kept per instance, so every Async call of one operation
' shares one delegate.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute sets the SOAPAction to "#CloseTask" and uses wrapped literal style. The
        ''' parameters are serialized as child elements of one wrapper element named after the
        ''' operation, in the given request namespace, and the reply is read from the response
        ''' namespace. Changing the action, the namespaces or the parameter names changes the XML
        ''' the server gets.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CloseTask(ByVal sessionId As Integer, ByVal taskId As Integer)
            ' Invoke finds the method named "CloseTask" on this type by reflection to read its
            ' attribute and parameter names. The string must therefore match the method name, and
            ' the array must list the arguments in the same order as the parameters. A server
            ' fault is raised here as a SoapException, and a transport failure as a WebException.
            Me.Invoke("CloseTask", New Object() {sessionId, taskId})
        End Sub
        
        ''' <summary>
        ''' Starts the same request without blocking. The callback runs when the reply arrives or
        ''' the call fails, and asyncState comes back through IAsyncResult.AsyncState.
        ''' </summary>
        Public Function BeginCloseTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CloseTask", New Object() {sessionId, taskId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must get the IAsyncResult returned by BeginCloseTask. If the call has not finished it
        ''' blocks until it does, and any fault or transport error from the call is thrown here, not
        ''' in Begin.
        ''' </summary>
        Public Sub EndCloseTask(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as userState, so Completed handlers see UserState as Nothing and can't
        ''' tell overlapping CloseTask calls apart.
        ''' </summary>
        Public Overloads Sub CloseTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer)
            Me.CloseTaskAsync(sessionId, taskId, Nothing)
        End Sub
        
        Public Overloads Sub CloseTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal userState As Object)
            ' Builds the completion delegate only on the first Async call and reuses it
            ' afterwards, so repeated calls don't allocate a new delegate each time.
            If (Me.CloseTaskOperationCompleted Is Nothing) Then
                Me.CloseTaskOperationCompleted = AddressOf Me.OnCloseTaskOperationCompleted
            End If
            ' InvokeAsync captures the caller's synchronization context when the call starts. The
            ' completion delegate is later posted back to that context, for example the UI thread,
            ' not run on a network thread.
            Me.InvokeAsync("CloseTask", New Object() {sessionId, taskId}, Me.CloseTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseTaskOperationCompleted(ByVal arg As Object)
            ' CloseTaskCompletedEvent is the hidden backing field Visual Basic creates for the
            ' CloseTaskCompleted event, and it is Nothing while no handler is attached. In that
            ' case no event args are built, and any error from the call goes unreported.
            If (Not (Me.CloseTaskCompletedEvent) Is Nothing) Then
                ' The framework always hands its own InvokeCompletedEventArgs to this delegate, so
                ' the cast matches what InvokeAsync posts.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' CloseTask returns nothing, so plain AsyncCompletedEventArgs is enough. Handlers
                ' must check Error and Cancelled to learn whether the task was really closed.
                RaiseEvent CloseTaskCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as CloseTask with one extra stageType value. The wrapper element and
        ''' SOAPAction are "CloseTaskEx", so the server treats it as a separate operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseTaskEx", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CloseTaskEx(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageType As Integer)
            ' The array order sessionId, taskId, stageType must stay the same as the parameter
            ' order, because Invoke pairs values with parameters by position.
            Me.Invoke("CloseTaskEx", New Object() {sessionId, taskId, stageType})
        End Sub
        
        ''' <summary>
        ''' The arguments match the blocking CloseTaskEx. Only the callback and state are added, and
        ''' neither is sent to the server.
        ''' </summary>
        Public Function BeginCloseTaskEx(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CloseTaskEx", New Object() {sessionId, taskId, stageType}, callback, asyncState)
        End Function
        
        Public Sub EndCloseTaskEx(ByVal asyncResult As System.IAsyncResult)
            ' Throws here any error the remote CloseTaskEx raised, so callers that use Begin must
            ' always call End to see failures.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub CloseTaskExAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageType As Integer)
            ' Forwards with userState Nothing. Handlers then get no state to match a completion to
            ' a particular call.
            Me.CloseTaskExAsync(sessionId, taskId, stageType, Nothing)
        End Sub
        
        Public Overloads Sub CloseTaskExAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageType As Integer, ByVal userState As Object)
            ' Lazily creates the completion delegate once per proxy instance. Later
            ' CloseTaskExAsync calls reuse it.
            If (Me.CloseTaskExOperationCompleted Is Nothing) Then
                Me.CloseTaskExOperationCompleted = AddressOf Me.OnCloseTaskExOperationCompleted
            End If
            ' Posts OnCloseTaskExOperationCompleted through the synchronization context captured
            ' when this call started.
            Me.InvokeAsync("CloseTaskEx", New Object() {sessionId, taskId, stageType}, Me.CloseTaskExOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseTaskExOperationCompleted(ByVal arg As Object)
            ' Without a CloseTaskExCompleted handler the result is dropped, including any error.
            If (Not (Me.CloseTaskExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only Error, Cancelled and UserState are passed on, because the operation has no
                ' return value.
                RaiseEvent CloseTaskExCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CancelTask sends the same two values as CloseTask under its own SOAPAction and wrapper
        ''' element. The only difference on the wire is the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CancelTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CancelTask(ByVal sessionId As Integer, ByVal taskId As Integer)
            ' Errors reported by the server are thrown to the caller. Nothing is returned on
            ' success.
            Me.Invoke("CancelTask", New Object() {sessionId, taskId})
        End Sub
        
        Public Function BeginCancelTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts CancelTask without blocking. EndCancelTask must be called with the returned
            ' IAsyncResult to observe the outcome.
            Return Me.BeginInvoke("CancelTask", New Object() {sessionId, taskId}, callback, asyncState)
        End Function
        
        Public Sub EndCancelTask(ByVal asyncResult As System.IAsyncResult)
            ' Blocks if the call is still running, and throws any error it raised.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub CancelTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer)
            ' Convenience overload with userState Nothing.
            Me.CancelTaskAsync(sessionId, taskId, Nothing)
        End Sub
        
        Public Overloads Sub CancelTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal userState As Object)
            ' The same lazy, per-instance delegate setup as the other Async methods.
            If (Me.CancelTaskOperationCompleted Is Nothing) Then
                Me.CancelTaskOperationCompleted = AddressOf Me.OnCancelTaskOperationCompleted
            End If
            ' The completion is posted to the context captured here, so Completed handlers may
            ' touch UI objects owned by that context.
            Me.InvokeAsync("CancelTask", New Object() {sessionId, taskId}, Me.CancelTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnCancelTaskOperationCompleted(ByVal arg As Object)
            ' Builds and raises the event only when a CancelTaskCompleted handler is attached.
            If (Not (Me.CancelTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled reflects a cancellation of the asynchronous call made on the client.
                ' It does not reflect whether the server cancelled the task.
                RaiseEvent CancelTaskCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PostponeTask adds a free-text comment to the session and task identifiers. It is sent as
        ''' a string element inside the PostponeTask wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#PostponeTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub PostponeTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String)
            ' The comment is passed as given, and its position after taskId must match the
            ' parameter list for serialization to line up.
            Me.Invoke("PostponeTask", New Object() {sessionId, taskId, comment})
        End Sub
        
        Public Function BeginPostponeTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The comment is captured in the argument array now, so later changes to the caller's
            ' variable don't affect the request.
            Return Me.BeginInvoke("PostponeTask", New Object() {sessionId, taskId, comment}, callback, asyncState)
        End Function
        
        Public Sub EndPostponeTask(ByVal asyncResult As System.IAsyncResult)
            ' Throws here any error the remote PostponeTask raised.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub PostponeTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String)
            ' Forwards with userState Nothing.
            Me.PostponeTaskAsync(sessionId, taskId, comment, Nothing)
        End Sub
        
        Public Overloads Sub PostponeTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal userState As Object)
            ' The delegate is created on first use and then kept for later PostponeTaskAsync calls
            ' on this instance.
            If (Me.PostponeTaskOperationCompleted Is Nothing) Then
                Me.PostponeTaskOperationCompleted = AddressOf Me.OnPostponeTaskOperationCompleted
            End If
            ' Starts the request. The outcome arrives only through PostponeTaskCompleted.
            Me.InvokeAsync("PostponeTask", New Object() {sessionId, taskId, comment}, Me.PostponeTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnPostponeTaskOperationCompleted(ByVal arg As Object)
            ' With no PostponeTaskCompleted handler the result is discarded.
            If (Not (Me.PostponeTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No result is carried, only Error, Cancelled and UserState.
                RaiseEvent PostponeTaskCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetPostponedTasks returns data. The "return" XmlElement attribute makes the serializer
        ''' read the reply element named "return" into a TaskList.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetPostponedTasks", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPostponedTasks(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskList
            ' For a wrapped call Invoke returns an array of reply values. Element 0 is the
            ' declared return value.
            Dim results() As Object = Me.Invoke("GetPostponedTasks", New Object() {sessionId, projectId, processingStage})
            ' CType unboxes the deserialized value. If the reply has no "return" element the
            ' result is Nothing, so callers should allow for a missing list.
            Return CType(results(0),TaskList)
        End Function
        
        Public Function BeginGetPostponedTasks(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The call takes projectId and processingStage, not a task id. The selection is made
            ' on the server from these values.
            Return Me.BeginInvoke("GetPostponedTasks", New Object() {sessionId, projectId, processingStage}, callback, asyncState)
        End Function
        
        Public Function EndGetPostponedTasks(ByVal asyncResult As System.IAsyncResult) As TaskList
            ' EndInvoke gives the same results array as Invoke, so the TaskList is again element
            ' 0.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskList)
        End Function
        
        Public Overloads Sub GetPostponedTasksAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer)
            ' Forwards with userState Nothing.
            Me.GetPostponedTasksAsync(sessionId, projectId, processingStage, Nothing)
        End Sub
        
        Public Overloads Sub GetPostponedTasksAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal userState As Object)
            ' Lazily creates the shared completion delegate for this operation.
            If (Me.GetPostponedTasksOperationCompleted Is Nothing) Then
                Me.GetPostponedTasksOperationCompleted = AddressOf Me.OnGetPostponedTasksOperationCompleted
            End If
            ' The list arrives later in GetPostponedTasksCompletedEventArgs, not as a return
            ' value.
            Me.InvokeAsync("GetPostponedTasks", New Object() {sessionId, projectId, processingStage}, Me.GetPostponedTasksOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPostponedTasksOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when no handler is attached.
            If (Not (Me.GetPostponedTasksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the void operations, this passes the whole Results array into
                ' GetPostponedTasksCompletedEventArgs so handlers can reach the returned TaskList.
                RaiseEvent GetPostponedTasksCompleted(Me, New GetPostponedTasksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SendTaskToException sends four values: session, task, a comment and a needPostprocessing
        ''' flag. It uses its own SOAPAction and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendTaskToException", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendTaskToException(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal needPostprocessing As Boolean)
            ' The Boolean is serialized as an XML boolean element after the comment, following the
            ' parameter order.
            Me.Invoke("SendTaskToException", New Object() {sessionId, taskId, comment, needPostprocessing})
        End Sub
        
        Public Function BeginSendTaskToException(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal needPostprocessing As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument order must stay the same as in the blocking call, because Invoke and
            ' BeginInvoke both look up the same attributed method by name.
            Return Me.BeginInvoke("SendTaskToException", New Object() {sessionId, taskId, comment, needPostprocessing}, callback, asyncState)
        End Function
        
        Public Sub EndSendTaskToException(ByVal asyncResult As System.IAsyncResult)
            ' Throws here any error from the remote SendTaskToException.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SendTaskToExceptionAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal needPostprocessing As Boolean)
            ' Forwards with userState Nothing.
            Me.SendTaskToExceptionAsync(sessionId, taskId, comment, needPostprocessing, Nothing)
        End Sub
        
        Public Overloads Sub SendTaskToExceptionAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal comment As String, ByVal needPostprocessing As Boolean, ByVal userState As Object)
            ' One completion delegate per instance is shared by all SendTaskToExceptionAsync
            ' calls.
            If (Me.SendTaskToExceptionOperationCompleted Is Nothing) Then
                Me.SendTaskToExceptionOperationCompleted = AddressOf Me.OnSendTaskToExceptionOperationCompleted
            End If
            ' Posts the completion to the synchronization context captured at this call.
            Me.InvokeAsync("SendTaskToException", New Object() {sessionId, taskId, comment, needPostprocessing}, Me.SendTaskToExceptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendTaskToExceptionOperationCompleted(ByVal arg As Object)
            ' Without a handler the outcome of the call is not observed.
            If (Not (Me.SendTaskToExceptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only Error, Cancelled and UserState are reported, because the operation returns
                ' nothing.
                RaiseEvent SendTaskToExceptionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SendTask moves a task using a stageId plus a comment. Its four arguments are serialized
        ''' in the order session, task, stage, comment.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageId As Integer, ByVal comment As String)
            ' The stageId must come before comment in the array, as in the signature, or the
            ' values end up in the wrong elements.
            Me.Invoke("SendTask", New Object() {sessionId, taskId, stageId, comment})
        End Sub
        
        Public Function BeginSendTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageId As Integer, ByVal comment As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts SendTask without blocking. The callback and asyncState stay on the client.
            Return Me.BeginInvoke("SendTask", New Object() {sessionId, taskId, stageId, comment}, callback, asyncState)
        End Function
        
        Public Sub EndSendTask(ByVal asyncResult As System.IAsyncResult)
            ' Throws here any error the remote SendTask raised.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SendTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageId As Integer, ByVal comment As String)
            ' Forwards with userState Nothing.
            Me.SendTaskAsync(sessionId, taskId, stageId, comment, Nothing)
        End Sub
        
        Public Overloads Sub SendTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal stageId As Integer, ByVal comment As String, ByVal userState As Object)
            ' Lazily creates the completion delegate once for this proxy instance.
            If (Me.SendTaskOperationCompleted Is Nothing) Then
                Me.SendTaskOperationCompleted = AddressOf Me.OnSendTaskOperationCompleted
            End If
            ' The completion is posted back through the captured synchronization context.
            Me.InvokeAsync("SendTask", New Object() {sessionId, taskId, stageId, comment}, Me.SendTaskOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendTaskOperationCompleted(ByVal arg As Object)
            ' Builds the event only when a handler is attached.
            If (Not (Me.SendTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only Error, Cancelled and UserState are reported, because SendTask returns
                ' nothing.
                RaiseEvent SendTaskCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetNewTicket returns a Boolean and also gives back a TicketInfo through an Out ByRef
        ''' parameter. The Out parameter is not sent; it is read from a second element of the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetNewTicket", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetNewTicket(ByVal sessionId As Integer, ByVal stationType As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ticketInfo As TicketInfo) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Only sessionId and stationType go into the request array, because ticketInfo is
            ' output-only and isn't serialized.
            Dim results() As Object = Me.Invoke("GetNewTicket", New Object() {sessionId, stationType})
            ' Invoke puts the return value at index 0 and the output parameters after it in
            ' declaration order, so ticketInfo is at index 1. If Invoke throws, this line never
            ' runs and the caller's variable is left as it was.
            ticketInfo = CType(results(1),TicketInfo)
            ' ticketInfo is assigned before the Boolean is returned, so callers get both values
            ' whether the result is True or False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetNewTicket(ByVal sessionId As Integer, ByVal stationType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The Begin form has no ticketInfo parameter, because the output value only exists
            ' once the reply is in.
            Return Me.BeginInvoke("GetNewTicket", New Object() {sessionId, stationType}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The TicketInfo from the reply is returned through the ByRef parameter here, at the End
        ''' call, because it only exists once the call has finished.
        ''' </summary>
        Public Function EndGetNewTicket(ByVal asyncResult As System.IAsyncResult, <System.Runtime.InteropServices.OutAttribute()> ByRef ticketInfo As TicketInfo) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same layout as the blocking call: index 1 holds the ticket and index 0 the
            ' Boolean.
            ticketInfo = CType(results(1),TicketInfo)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetNewTicketAsync(ByVal sessionId As Integer, ByVal stationType As Integer)
            ' Forwards with userState Nothing.
            Me.GetNewTicketAsync(sessionId, stationType, Nothing)
        End Sub
        
        Public Overloads Sub GetNewTicketAsync(ByVal sessionId As Integer, ByVal stationType As Integer, ByVal userState As Object)
            ' Lazily creates the shared completion delegate for GetNewTicket.
            If (Me.GetNewTicketOperationCompleted Is Nothing) Then
                Me.GetNewTicketOperationCompleted = AddressOf Me.OnGetNewTicketOperationCompleted
            End If
            ' The outputs reach handlers through GetNewTicketCompletedEventArgs, not through a
            ' ByRef argument.
            Me.InvokeAsync("GetNewTicket", New Object() {sessionId, stationType}, Me.GetNewTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetNewTicketOperationCompleted(ByVal arg As Object)
            ' With no handler the ticket from the reply is discarded.
            If (Not (Me.GetNewTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the whole Results array, so the typed args can give access to both the
                ' Boolean and the TicketInfo.
                RaiseEvent GetNewTicketCompleted(Me, New GetNewTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UpdateTicket has the same reply layout as GetNewTicket, a Boolean plus an Out
        ''' TicketInfo. Its request is keyed by ticketId instead of stationType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateTicket", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTicket(ByVal sessionId As Integer, ByVal ticketId As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef ticketInfo As TicketInfo) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' The request array holds only sessionId and ticketId. The Out parameter is never
            ' sent.
            Dim results() As Object = Me.Invoke("UpdateTicket", New Object() {sessionId, ticketId})
            ' The refreshed ticket is read from index 1 of the reply, right after the return value
            ' at index 0.
            ticketInfo = CType(results(1),TicketInfo)
            ' The Boolean at index 0 is returned after ticketInfo has been set.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginUpdateTicket(ByVal sessionId As Integer, ByVal ticketId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts UpdateTicket without blocking. The ticket comes back only through
            ' EndUpdateTicket.
            Return Me.BeginInvoke("UpdateTicket", New Object() {sessionId, ticketId}, callback, asyncState)
        End Function
        
        Public Function EndUpdateTicket(ByVal asyncResult As System.IAsyncResult, <System.Runtime.InteropServices.OutAttribute()> ByRef ticketInfo As TicketInfo) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Reads the ticket and the Boolean from the same positions as the blocking call.
            ticketInfo = CType(results(1),TicketInfo)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub UpdateTicketAsync(ByVal sessionId As Integer, ByVal ticketId As Integer)
            ' Forwards with userState Nothing.
            Me.UpdateTicketAsync(sessionId, ticketId, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTicketAsync(ByVal sessionId As Integer, ByVal ticketId As Integer, ByVal userState As Object)
            ' Lazily creates the completion delegate for UpdateTicket.
            If (Me.UpdateTicketOperationCompleted Is Nothing) Then
                Me.UpdateTicketOperationCompleted = AddressOf Me.OnUpdateTicketOperationCompleted
            End If
            ' The results arrive later through UpdateTicketCompleted.
            Me.InvokeAsync("UpdateTicket", New Object() {sessionId, ticketId}, Me.UpdateTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTicketOperationCompleted(ByVal arg As Object)
            ' Handlers receive nothing if none are attached when the call finishes.
            If (Not (Me.UpdateTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the raw Results array to UpdateTicketCompletedEventArgs, so index 0 is the
                ' Boolean and index 1 the ticket.
                RaiseEvent UpdateTicketCompleted(Me, New UpdateTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' ReleaseTicket sends only session and ticket identifiers and returns nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ReleaseTicket", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ReleaseTicket(ByVal sessionId As Integer, ByVal ticketId As Integer)
            ' Errors reported by the server are thrown to the caller.
            Me.Invoke("ReleaseTicket", New Object() {sessionId, ticketId})
        End Sub
        
        Public Function BeginReleaseTicket(ByVal sessionId As Integer, ByVal ticketId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts ReleaseTicket without blocking. EndReleaseTicket must be called to see any
            ' failure.
            Return Me.BeginInvoke("ReleaseTicket", New Object() {sessionId, ticketId}, callback, asyncState)
        End Function
        
        Public Sub EndReleaseTicket(ByVal asyncResult As System.IAsyncResult)
            ' Blocks until the call finishes, then throws any error it raised.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub ReleaseTicketAsync(ByVal sessionId As Integer, ByVal ticketId As Integer)
            ' Forwards with userState Nothing.
            Me.ReleaseTicketAsync(sessionId, ticketId, Nothing)
        End Sub
        
        Public Overloads Sub ReleaseTicketAsync(ByVal sessionId As Integer, ByVal ticketId As Integer, ByVal userState As Object)
            ' Lazily creates the completion delegate once per instance.
            If (Me.ReleaseTicketOperationCompleted Is Nothing) Then
                Me.ReleaseTicketOperationCompleted = AddressOf Me.OnReleaseTicketOperationCompleted
            End If
            ' The completion is posted through the synchronization context captured here.
            Me.InvokeAsync("ReleaseTicket", New Object() {sessionId, ticketId}, Me.ReleaseTicketOperationCompleted, userState)
        End Sub
        
        Private Sub OnReleaseTicketOperationCompleted(ByVal arg As Object)
            ' With no ReleaseTicketCompleted handler the outcome is not reported.
            If (Not (Me.ReleaseTicketCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only Error, Cancelled and UserState are reported, because the operation returns
                ' nothing.
                RaiseEvent ReleaseTicketCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' HasRightsForBatchType asks the server for a yes or no answer for a project, batch type
        ''' and role. The answer is read from the "return" reply element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#HasRightsForBatchType", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HasRightsForBatchType(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal roleType As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Four integers are sent in signature order: session, project, batch type, role.
            Dim results() As Object = Me.Invoke("HasRightsForBatchType", New Object() {sessionId, projectId, batchTypeId, roleType})
            ' Index 0 holds the deserialized Boolean answer.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginHasRightsForBatchType(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal roleType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the rights check without blocking. The answer is available only from
            ' EndHasRightsForBatchType.
            Return Me.BeginInvoke("HasRightsForBatchType", New Object() {sessionId, projectId, batchTypeId, roleType}, callback, asyncState)
        End Function
        
        Public Function EndHasRightsForBatchType(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Reads the Boolean at index 0, the same as the blocking call, and throws any error
            ' from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub HasRightsForBatchTypeAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal roleType As Integer)
            ' Forwards with userState Nothing.
            Me.HasRightsForBatchTypeAsync(sessionId, projectId, batchTypeId, roleType, Nothing)
        End Sub
        
        Public Overloads Sub HasRightsForBatchTypeAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal roleType As Integer, ByVal userState As Object)
            ' Lazily creates the shared completion delegate for this operation.
            If (Me.HasRightsForBatchTypeOperationCompleted Is Nothing) Then
                Me.HasRightsForBatchTypeOperationCompleted = AddressOf Me.OnHasRightsForBatchTypeOperationCompleted
            End If
            ' The answer arrives later in HasRightsForBatchTypeCompletedEventArgs.
            Me.InvokeAsync("HasRightsForBatchType", New Object() {sessionId, projectId, batchTypeId, roleType}, Me.HasRightsForBatchTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnHasRightsForBatchTypeOperationCompleted(ByVal arg As Object)
            ' Skips building the args when no handler is attached.
            If (Not (Me.HasRightsForBatchTypeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the Results array so handlers can read the Boolean answer.
                RaiseEvent HasRightsForBatchTypeCompleted(Me, New HasRightsForBatchTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations here, GetSettingValue is keyed by userId rather than a
        ''' session id, plus project, batch type and setting name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetSettingValue", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSettingValue(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> String
            ' The first array element is userId. Passing a session id in that position would send
            ' the wrong identity.
            Dim results() As Object = Me.Invoke("GetSettingValue", New Object() {userId, projectId, batchTypeId, settingName})
            ' Index 0 holds the setting as a string. If the reply has no "return" element the
            ' result is Nothing, so callers should handle it.
            Return CType(results(0),String)
        End Function
        
        Public Function BeginGetSettingValue(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the setting lookup without blocking.
            Return Me.BeginInvoke("GetSettingValue", New Object() {userId, projectId, batchTypeId, settingName}, callback, asyncState)
        End Function
        
        Public Function EndGetSettingValue(ByVal asyncResult As System.IAsyncResult) As String
            ' Reads the string at index 0 from the completed call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSettingValueAsync(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String)
            ' Forwards with userState Nothing.
            Me.GetSettingValueAsync(userId, projectId, batchTypeId, settingName, Nothing)
        End Sub
        
        Public Overloads Sub GetSettingValueAsync(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal userState As Object)
            ' Lazily creates the completion delegate for GetSettingValue.
            If (Me.GetSettingValueOperationCompleted Is Nothing) Then
                Me.GetSettingValueOperationCompleted = AddressOf Me.OnGetSettingValueOperationCompleted
            End If
            ' The value arrives later through GetSettingValueCompleted.
            Me.InvokeAsync("GetSettingValue", New Object() {userId, projectId, batchTypeId, settingName}, Me.GetSettingValueOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSettingValueOperationCompleted(ByVal arg As Object)
            ' With no handler the retrieved value is discarded.
            If (Not (Me.GetSettingValueCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the Results array so handlers can read the string at index 0.
                RaiseEvent GetSettingValueCompleted(Me, New GetSettingValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SetSettingValue writes a setting under the same key as GetSettingValue (userId, project,
        ''' batch type, name) plus the new string value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetSettingValue", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetSettingValue(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal settingValue As String)
            ' The five values are sent in signature order. settingValue comes last, after
            ' settingName.
            Me.Invoke("SetSettingValue", New Object() {userId, projectId, batchTypeId, settingName, settingValue})
        End Sub
        
        Public Function BeginSetSettingValue(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal settingValue As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the write without blocking. EndSetSettingValue reports any error.
            Return Me.BeginInvoke("SetSettingValue", New Object() {userId, projectId, batchTypeId, settingName, settingValue}, callback, asyncState)
        End Function
        
        Public Sub EndSetSettingValue(ByVal asyncResult As System.IAsyncResult)
            ' Throws here any error from the remote write.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SetSettingValueAsync(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal settingValue As String)
            ' Forwards with userState Nothing.
            Me.SetSettingValueAsync(userId, projectId, batchTypeId, settingName, settingValue, Nothing)
        End Sub
        
        Public Overloads Sub SetSettingValueAsync(ByVal userId As Integer, ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal settingName As String, ByVal settingValue As String, ByVal userState As Object)
            ' Lazily creates the completion delegate for SetSettingValue once per instance.
            If (Me.SetSettingValueOperationCompleted Is Nothing) Then
                Me.SetSettingValueOperationCompleted = AddressOf Me.OnSetSettingValueOperationCompleted
            End If
            ' The completion delegate is posted through the synchronization context captured when
            ' this call starts.
            Me.InvokeAsync("SetSettingValue", New Object() {userId, projectId, batchTypeId, settingName, settingValue}, Me.SetSettingValueOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
