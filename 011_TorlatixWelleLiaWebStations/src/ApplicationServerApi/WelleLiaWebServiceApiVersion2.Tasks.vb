' Client-side SOAP calls for attachment lookup, client logging and task handling, each offered in
' three calling styles built on SoapHttpClientProtocol. The blocking method sends its arguments
' with Invoke and casts the first response value. The Begin/End pair does the same through the
' IAsyncResult pattern. The ...Async pair starts the call with InvokeAsync and later raises a
' ...Completed event from a private On...OperationCompleted handler. The Begin and Async variants
' pass the blocking method's name as a string, so the base class uses that method's SOAP
' attributes and parameter order to serialize their argument arrays; renaming or reordering the
' blocking method's parameters changes the messages all three variants send.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion handler for the asynchronous RemoveAttachment call. InvokeAsync calls it once
        ''' the response, a failure or a cancellation is known, passing InvokeCompletedEventArgs
        ''' boxed as Object so it fits the SendOrPostCallback shape.
        ''' </summary>
        Private Sub OnRemoveAttachmentOperationCompleted(ByVal arg As Object)
            ' RemoveAttachmentCompletedEvent is the hidden backing delegate of the
            ' RemoveAttachmentCompleted event. When no handler is attached, the outcome is dropped
            ' and no event arguments are built, so an unobserved failure goes unnoticed.
            If (Not (Me.RemoveAttachmentCompletedEvent) Is Nothing) Then
                ' InvokeAsync gives its callback an InvokeCompletedEventArgs, so this cast holds
                ' for any call started through the matching Async method.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' RemoveAttachment has no return value, so plain AsyncCompletedEventArgs carry
                ' only the error, the cancel flag and the caller's userState. Handlers must test
                ' Error before treating the call as successful.
                RaiseEvent RemoveAttachmentCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction header is the method name prefixed by #. In wrapped literal style, the
        ''' four integers go inside one element named after the method. The return attributes name
        ''' the result array fileNames, let it arrive as nil, and keep its string items from being
        ''' nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAttachmentNames", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAttachmentNames(ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("fileNames", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> String()
            ' Invoke blocks until the response is read and returns the output values in order. A
            ' SOAP fault surfaces here as a SoapException, not as a return value.
            Dim results() As Object = Me.Invoke("GetAttachmentNames", New Object() {type, objectId, batchId, projectId})
            ' Element 0 is the return value. A nil fileNames array comes back as Nothing, so
            ' callers must handle Nothing as well as an empty array.
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Sends the same request without blocking. The argument array order must match
        ''' GetAttachmentNames' parameters, because the base class maps the values by position using
        ''' that method's metadata.
        ''' </summary>
        Public Function BeginGetAttachmentNames(ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAttachmentNames", New Object() {type, objectId, batchId, projectId}, callback, asyncState)
        End Function
        
        Public Function EndGetAttachmentNames(ByVal asyncResult As System.IAsyncResult) As String()
            ' EndInvoke waits if the call has not finished yet, then rethrows any fault or
            ' transport error. A failure started by BeginGetAttachmentNames therefore appears
            ' here, not in the AsyncCallback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String())
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. Handlers of GetAttachmentNamesCompleted then cannot tell
        ''' overlapping calls apart by their state object.
        ''' </summary>
        Public Overloads Sub GetAttachmentNamesAsync(ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer)
            Me.GetAttachmentNamesAsync(type, objectId, batchId, projectId, Nothing)
        End Sub
        
        Public Overloads Sub GetAttachmentNamesAsync(ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal userState As Object)
            ' The completion delegate is created on the first Async call and reused by every later
            ' call on this instance.
            If (Me.GetAttachmentNamesOperationCompleted Is Nothing) Then
                Me.GetAttachmentNamesOperationCompleted = AddressOf Me.OnGetAttachmentNamesOperationCompleted
            End If
            ' InvokeAsync returns at once. The outcome reaches
            ' OnGetAttachmentNamesOperationCompleted later, posted through the synchronization
            ' context that was current when the call started.
            Me.InvokeAsync("GetAttachmentNames", New Object() {type, objectId, batchId, projectId}, Me.GetAttachmentNamesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetAttachmentNames call ends, whether by success, error or
        ''' cancellation.
        ''' </summary>
        Private Sub OnGetAttachmentNamesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAttachmentNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the void operations, this handler passes the whole Results array to
                ' GetAttachmentNamesCompletedEventArgs, so the event can carry the returned names
                ' along with the error and userState.
                RaiseEvent GetAttachmentNamesCompleted(Me, New GetAttachmentNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' WriteToLog sends a time value and an array of records and expects no result. The records
        ''' array may be sent as nil when Nothing is passed. Because items are not nullable, Nothing
        ''' entries inside the array are left out of the message rather than written as nil
        ''' elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#WriteToLog", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub WriteToLog(ByVal clientTime As Long, <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> ByVal records() As LogRecord)
            ' The array returned by Invoke is ignored because the operation has no output. Only an
            ' exception tells the caller that the write failed.
            Me.Invoke("WriteToLog", New Object() {clientTime, records})
        End Sub
        
        ''' <summary>
        ''' The values must stay in the order clientTime, then records, matching WriteToLog's
        ''' parameters, since serialization follows that method's signature by position.
        ''' </summary>
        Public Function BeginWriteToLog(ByVal clientTime As Long, ByVal records() As LogRecord, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("WriteToLog", New Object() {clientTime, records}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Even with no result to fetch, EndWriteToLog must still be called to learn whether the
        ''' write failed, because it rethrows any error from the call.
        ''' </summary>
        Public Sub EndWriteToLog(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as userState, so the WriteToLogCompleted handler cannot link the event to
        ''' a particular batch of records.
        ''' </summary>
        Public Overloads Sub WriteToLogAsync(ByVal clientTime As Long, ByVal records() As LogRecord)
            Me.WriteToLogAsync(clientTime, records, Nothing)
        End Sub
        
        Public Overloads Sub WriteToLogAsync(ByVal clientTime As Long, ByVal records() As LogRecord, ByVal userState As Object)
            ' The completion delegate is created lazily and then shared by every WriteToLogAsync
            ' call made on this instance.
            If (Me.WriteToLogOperationCompleted Is Nothing) Then
                Me.WriteToLogOperationCompleted = AddressOf Me.OnWriteToLogOperationCompleted
            End If
            ' The records array goes into the argument array by reference. Changing it before the
            ' request is serialized could alter what is sent.
            Me.InvokeAsync("WriteToLog", New Object() {clientTime, records}, Me.WriteToLogOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous WriteToLog call ends.
        ''' </summary>
        Private Sub OnWriteToLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.WriteToLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only the error, the cancel flag and userState are reported, which matches the
                ' void result of WriteToLog.
                RaiseEvent WriteToLogCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The three integers become separate child elements of the wrapper, and the TaskList
        ''' result is read from an element named return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasks", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableTasks(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskList
            Dim results() As Object = Me.Invoke("GetAvailableTasks", New Object() {sessionId, projectId, processingStage})
            ' If the response has no return element, the cast yields Nothing, so callers should
            ' check for Nothing before using the list.
            Return CType(results(0),TaskList)
        End Function
        
        ''' <summary>
        ''' Uses the same argument order as GetAvailableTasks: sessionId, projectId, then
        ''' processingStage.
        ''' </summary>
        Public Function BeginGetAvailableTasks(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableTasks", New Object() {sessionId, projectId, processingStage}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A fault raised while the request was in flight is rethrown here, not when
        ''' BeginGetAvailableTasks was called.
        ''' </summary>
        Public Function EndGetAvailableTasks(ByVal asyncResult As System.IAsyncResult) As TaskList
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskList)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAvailableTasksAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer)
            Me.GetAvailableTasksAsync(sessionId, projectId, processingStage, Nothing)
        End Sub
        
        Public Overloads Sub GetAvailableTasksAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily once and reused by later calls.
            If (Me.GetAvailableTasksOperationCompleted Is Nothing) Then
                Me.GetAvailableTasksOperationCompleted = AddressOf Me.OnGetAvailableTasksOperationCompleted
            End If
            ' Returns immediately. The TaskList arrives through GetAvailableTasksCompleted once
            ' OnGetAvailableTasksOperationCompleted runs.
            Me.InvokeAsync("GetAvailableTasks", New Object() {sessionId, projectId, processingStage}, Me.GetAvailableTasksOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetAvailableTasks call ends. It builds the event arguments
        ''' only when a handler is attached.
        ''' </summary>
        Private Sub OnGetAvailableTasksOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableTasksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Results array travels unchanged into GetAvailableTasksCompletedEventArgs,
                ' which receives the TaskList together with the error and cancel state.
                RaiseEvent GetAvailableTasksCompleted(Me, New GetAvailableTasksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Each entry of stageIds is written as a stageId element inside a nillable array element.
        ''' Passing Nothing sends a nil array, while an empty array sends an empty element; the
        ''' service may read these two cases differently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasksByStageId", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableTasksByStageId(ByVal sessionId As Integer, ByVal projectId As Integer, <System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> ByVal stageIds() As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskList
            ' stageIds is placed in the argument array as one value, not spread out, so the
            ' service receives a single list parameter after sessionId and projectId.
            Dim results() As Object = Me.Invoke("GetAvailableTasksByStageId", New Object() {sessionId, projectId, stageIds})
            Return CType(results(0),TaskList)
        End Function
        
        ''' <summary>
        ''' Shares GetAvailableTasksByStageId's metadata, so the stageId item naming and nillable
        ''' array rules apply here as well.
        ''' </summary>
        Public Function BeginGetAvailableTasksByStageId(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableTasksByStageId", New Object() {sessionId, projectId, stageIds}, callback, asyncState)
        End Function
        
        Public Function EndGetAvailableTasksByStageId(ByVal asyncResult As System.IAsyncResult) As TaskList
            ' Rethrows any error from the call. The result is read from the first output value, as
            ' in the blocking version.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskList)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetAvailableTasksByStageIdAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer)
            Me.GetAvailableTasksByStageIdAsync(sessionId, projectId, stageIds, Nothing)
        End Sub
        
        Public Overloads Sub GetAvailableTasksByStageIdAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily and shared by all later
            ' GetAvailableTasksByStageIdAsync calls.
            If (Me.GetAvailableTasksByStageIdOperationCompleted Is Nothing) Then
                Me.GetAvailableTasksByStageIdOperationCompleted = AddressOf Me.OnGetAvailableTasksByStageIdOperationCompleted
            End If
            Me.InvokeAsync("GetAvailableTasksByStageId", New Object() {sessionId, projectId, stageIds}, Me.GetAvailableTasksByStageIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetAvailableTasksByStageId call ends. It raises the event only
        ''' when a handler is attached.
        ''' </summary>
        Private Sub OnGetAvailableTasksByStageIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableTasksByStageIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableTasksByStageIdCompleted(Me, New GetAvailableTasksByStageIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only a task identifier, with no session value. The Task result is read from the
        ''' element named return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskInfo", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskInfo(ByVal taskId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Task
            Dim results() As Object = Me.Invoke("GetTaskInfo", New Object() {taskId})
            ' The first output value is cast to the declared result type. A missing return element
            ' gives Nothing.
            Return CType(results(0),Task)
        End Function
        
        ''' <summary>
        ''' The argument array holds just taskId, matching GetTaskInfo's single parameter.
        ''' </summary>
        Public Function BeginGetTaskInfo(ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskInfo", New Object() {taskId}, callback, asyncState)
        End Function
        
        Public Function EndGetTaskInfo(ByVal asyncResult As System.IAsyncResult) As Task
            ' EndInvoke rethrows any fault, so a failed lookup surfaces here as an exception.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Task)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaskInfoAsync(ByVal taskId As Integer)
            Me.GetTaskInfoAsync(taskId, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskInfoAsync(ByVal taskId As Integer, ByVal userState As Object)
            ' The completion delegate is created on the first call and reused afterwards.
            If (Me.GetTaskInfoOperationCompleted Is Nothing) Then
                Me.GetTaskInfoOperationCompleted = AddressOf Me.OnGetTaskInfoOperationCompleted
            End If
            Me.InvokeAsync("GetTaskInfo", New Object() {taskId}, Me.GetTaskInfoOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetTaskInfo call ends. The result is carried inside
        ''' GetTaskInfoCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetTaskInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskInfoCompleted(Me, New GetTaskInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same single taskId as GetTaskInfo, but uses its own SOAPAction and reads a
        ''' TaskExt instead of a Task from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskInfoExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskInfoExt(ByVal taskId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskExt
            Dim results() As Object = Me.Invoke("GetTaskInfoExt", New Object() {taskId})
            ' A missing return element gives Nothing rather than an exception.
            Return CType(results(0),TaskExt)
        End Function
        
        ''' <summary>
        ''' Serialization follows GetTaskInfoExt's metadata, so the request goes out under the
        ''' GetTaskInfoExt action, not GetTaskInfo.
        ''' </summary>
        Public Function BeginGetTaskInfoExt(ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskInfoExt", New Object() {taskId}, callback, asyncState)
        End Function
        
        Public Function EndGetTaskInfoExt(ByVal asyncResult As System.IAsyncResult) As TaskExt
            ' Rethrows any error from the asynchronous call before the result is cast.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskExt)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaskInfoExtAsync(ByVal taskId As Integer)
            Me.GetTaskInfoExtAsync(taskId, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskInfoExtAsync(ByVal taskId As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily once and reused.
            If (Me.GetTaskInfoExtOperationCompleted Is Nothing) Then
                Me.GetTaskInfoExtOperationCompleted = AddressOf Me.OnGetTaskInfoExtOperationCompleted
            End If
            Me.InvokeAsync("GetTaskInfoExt", New Object() {taskId}, Me.GetTaskInfoExtOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetTaskInfoExt call ends, and raises the event only when
        ''' someone is listening.
        ''' </summary>
        Private Sub OnGetTaskInfoExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskInfoExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskInfoExtCompleted(Me, New GetTaskInfoExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Each docIds entry is written as a DocId element. With no XmlArrayAttribute, the array
        ''' element is not nillable, so passing Nothing leaves the parameter out of the request
        ''' instead of sending nil. The comment string is written as its own element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateTask(ByVal sessionId As Integer, ByVal stageExternalId As Integer, ByVal priority As Integer, ByVal comment As String, ByVal userId As Integer, <System.Xml.Serialization.XmlArrayItemAttribute("DocId", IsNullable:=false)> ByVal docIds() As Integer, ByVal setAsCurrentTask As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The seven values must follow the signature order exactly. For example, swapping
            ' priority and userId, both Integer, would still serialize without error but would
            ' send each value under the other's element name.
            Dim results() As Object = Me.Invoke("CreateTask", New Object() {sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask})
            ' The Integer result comes from the return element. A fault raises an exception rather
            ' than producing a sentinel value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Uses the same seven-value order as CreateTask, followed by the callback and the caller's
        ''' state object.
        ''' </summary>
        Public Function BeginCreateTask(ByVal sessionId As Integer, ByVal stageExternalId As Integer, ByVal priority As Integer, ByVal comment As String, ByVal userId As Integer, ByVal docIds() As Integer, ByVal setAsCurrentTask As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CreateTask", New Object() {sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask}, callback, asyncState)
        End Function
        
        Public Function EndCreateTask(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke rethrows any error from the asynchronous call, so the Integer is read only
            ' after a successful response.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub CreateTaskAsync(ByVal sessionId As Integer, ByVal stageExternalId As Integer, ByVal priority As Integer, ByVal comment As String, ByVal userId As Integer, ByVal docIds() As Integer, ByVal setAsCurrentTask As Boolean)
            Me.CreateTaskAsync(sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask, Nothing)
        End Sub
        
        Public Overloads Sub CreateTaskAsync(ByVal sessionId As Integer, ByVal stageExternalId As Integer, ByVal priority As Integer, ByVal comment As String, ByVal userId As Integer, ByVal docIds() As Integer, ByVal setAsCurrentTask As Boolean, ByVal userState As Object)
            ' The completion delegate is created on first use and shared by all later
            ' CreateTaskAsync calls.
            If (Me.CreateTaskOperationCompleted Is Nothing) Then
                Me.CreateTaskOperationCompleted = AddressOf Me.OnCreateTaskOperationCompleted
            End If
            ' The request goes out on return from InvokeAsync's scheduling, and the outcome
            ' arrives later through CreateTaskCompleted.
            Me.InvokeAsync("CreateTask", New Object() {sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask}, Me.CreateTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous CreateTask call ends. The returned Integer reaches handlers
        ''' inside CreateTaskCompletedEventArgs.
        ''' </summary>
        Private Sub OnCreateTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateTaskCompleted(Me, New CreateTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a session and a task identifier and reads a Boolean from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenTask(ByVal sessionId As Integer, ByVal taskId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("OpenTask", New Object() {sessionId, taskId})
            ' A False result is an ordinary answer, not an exception, so callers need to check it
            ' separately from catching faults.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' The argument order sessionId, then taskId, must match OpenTask's parameters.
        ''' </summary>
        Public Function BeginOpenTask(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("OpenTask", New Object() {sessionId, taskId}, callback, asyncState)
        End Function
        
        Public Function EndOpenTask(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Rethrows any error, then reads the Boolean from the first output value.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub OpenTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer)
            Me.OpenTaskAsync(sessionId, taskId, Nothing)
        End Sub
        
        Public Overloads Sub OpenTaskAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily and reused by later OpenTaskAsync calls.
            If (Me.OpenTaskOperationCompleted Is Nothing) Then
                Me.OpenTaskOperationCompleted = AddressOf Me.OnOpenTaskOperationCompleted
            End If
            Me.InvokeAsync("OpenTask", New Object() {sessionId, taskId}, Me.OpenTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous OpenTask call ends. The Boolean result reaches handlers inside
        ''' OpenTaskCompletedEventArgs.
        ''' </summary>
        Private Sub OnOpenTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.OpenTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent OpenTaskCompleted(Me, New OpenTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends four values, including onlyPreprocessedTasks as a boolean element, and reads an
        ''' Integer from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTask(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The Boolean flag sits last in the array, matching GetTask's parameter order. Moving
            ' it would misalign the positional serialization.
            Dim results() As Object = Me.Invoke("GetTask", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks})
            ' The first output value is cast to Integer for the caller.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Shares GetTask's metadata and argument order, adding only the callback and the state
        ''' object.
        ''' </summary>
        Public Function BeginGetTask(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTask", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks}, callback, asyncState)
        End Function
        
        Public Function EndGetTask(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any error from the asynchronous call before casting.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaskAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean)
            Me.GetTaskAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal userState As Object)
            ' The completion delegate is created once and reused.
            If (Me.GetTaskOperationCompleted Is Nothing) Then
                Me.GetTaskOperationCompleted = AddressOf Me.OnGetTaskOperationCompleted
            End If
            Me.InvokeAsync("GetTask", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks}, Me.GetTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetTask call ends, and raises GetTaskCompleted only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskCompleted(Me, New GetTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like GetTask, but takes a list of stage identifiers instead of one stage value. Each
        ''' entry is sent as a stageId element inside a nillable array, so Nothing is sent as nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskByStageId", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskByStageId(ByVal sessionId As Integer, ByVal projectId As Integer, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable:=false)> ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The array stays one value in the third position, before onlyPreprocessedTasks, as in
            ' the signature.
            Dim results() As Object = Me.Invoke("GetTaskByStageId", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Follows GetTaskByStageId's metadata, so the same stageId naming and nil handling apply
        ''' to the asynchronous request.
        ''' </summary>
        Public Function BeginGetTaskByStageId(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskByStageId", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks}, callback, asyncState)
        End Function
        
        Public Function EndGetTaskByStageId(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any error from the call, then reads the Integer result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaskByStageIdAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean)
            Me.GetTaskByStageIdAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskByStageIdAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal userState As Object)
            ' The completion delegate is created lazily and shared across calls on this instance.
            If (Me.GetTaskByStageIdOperationCompleted Is Nothing) Then
                Me.GetTaskByStageIdOperationCompleted = AddressOf Me.OnGetTaskByStageIdOperationCompleted
            End If
            Me.InvokeAsync("GetTaskByStageId", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks}, Me.GetTaskByStageIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetTaskByStageId call ends. The Results array is handed to
        ''' GetTaskByStageIdCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetTaskByStageIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskByStageIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskByStageIdCompleted(Me, New GetTaskByStageIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the session identifier and reads an Integer from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetCurrentTask", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCurrentTask(ByVal sessionId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetCurrentTask", New Object() {sessionId})
            ' The first output value is cast to Integer. Faults arrive as exceptions, not as a
            ' special number.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The argument array holds just sessionId.
        ''' </summary>
        Public Function BeginGetCurrentTask(ByVal sessionId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCurrentTask", New Object() {sessionId}, callback, asyncState)
        End Function
        
        Public Function EndGetCurrentTask(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows any error from the asynchronous call before reading the result.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetCurrentTaskAsync(ByVal sessionId As Integer)
            Me.GetCurrentTaskAsync(sessionId, Nothing)
        End Sub
        
        Public Overloads Sub GetCurrentTaskAsync(ByVal sessionId As Integer, ByVal userState As Object)
            ' The completion delegate is created on the first call and reused afterwards.
            If (Me.GetCurrentTaskOperationCompleted Is Nothing) Then
                Me.GetCurrentTaskOperationCompleted = AddressOf Me.OnGetCurrentTaskOperationCompleted
            End If
            Me.InvokeAsync("GetCurrentTask", New Object() {sessionId}, Me.GetCurrentTaskOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetCurrentTask call ends, and builds event arguments only when
        ''' a handler is attached.
        ''' </summary>
        Private Sub OnGetCurrentTaskOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCurrentTaskCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCurrentTaskCompleted(Me, New GetCurrentTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a task identifier and reads a TaskDocumentList from the element named return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskDocuments", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskDocuments(ByVal taskId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskDocumentList
            Dim results() As Object = Me.Invoke("GetTaskDocuments", New Object() {taskId})
            ' A missing return element leaves the result as Nothing, so callers should check
            ' before iterating.
            Return CType(results(0),TaskDocumentList)
        End Function
        
        ''' <summary>
        ''' Same single-value argument array as GetTaskDocuments, plus the callback and the state
        ''' object.
        ''' </summary>
        Public Function BeginGetTaskDocuments(ByVal taskId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskDocuments", New Object() {taskId}, callback, asyncState)
        End Function
        
        Public Function EndGetTaskDocuments(ByVal asyncResult As System.IAsyncResult) As TaskDocumentList
            ' EndInvoke rethrows any failure from the call, so the cast runs only on a completed
            ' response.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskDocumentList)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetTaskDocumentsAsync(ByVal taskId As Integer)
            Me.GetTaskDocumentsAsync(taskId, Nothing)
        End Sub
        
        Public Overloads Sub GetTaskDocumentsAsync(ByVal taskId As Integer, ByVal userState As Object)
            ' The completion delegate is created lazily and reused by later GetTaskDocumentsAsync
            ' calls.
            If (Me.GetTaskDocumentsOperationCompleted Is Nothing) Then
                Me.GetTaskDocumentsOperationCompleted = AddressOf Me.OnGetTaskDocumentsOperationCompleted
            End If
            Me.InvokeAsync("GetTaskDocuments", New Object() {taskId}, Me.GetTaskDocumentsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when an asynchronous GetTaskDocuments call ends, whether by success, error or
        ''' cancellation.
        ''' </summary>
        Private Sub OnGetTaskDocumentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array goes to GetTaskDocumentsCompletedEventArgs, so handlers
                ' receive the document list along with the error and userState.
                RaiseEvent GetTaskDocumentsCompleted(Me, New GetTaskDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
