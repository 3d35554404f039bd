' Implements a SOAP client proxy for a remote service, covering task retrieval by stage type or
' stage ids, available-task lists, per-user statistics, role lookups, and task and document
' priority updates, along with the data classes those calls exchange. On top of
' SoapHttpClientProtocol, the operations are offered as blocking calls through Invoke, as
' Begin/End pairs through BeginInvoke and EndInvoke, and as event-based XxxAsync methods. An
' XxxAsync call completes through a cached SendOrPostCallback into a private On...Completed
' handler, which raises the matching public ...Completed event. The operation name string passed
' to Invoke, BeginInvoke and InvokeAsync is the key the base class uses to find the SOAP metadata
' of the client method with that name, so the strings and method names must change together.
' Responses come back as an object array whose element 0 holds the return value, and the data
' classes are field-backed properties that XmlSerializer fills from the response XML.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Imports System.Xml

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Cached completion delegate for GetTaskExtAsync. It stays Nothing until the first
        ''' event-based call, is then bound to OnGetTaskExtOperationCompleted, and is reused, so
        ''' repeated calls allocate no new delegate. Each sibling field below follows the same lazy
        ''' rule for its own operation.
        ''' </summary>
        Private GetTaskExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskByStageIdExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAvailableTasksExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAvailableTasksByStageIdExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserStatisticsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRolesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SetTaskPriority and SetDocumentPriority return no value, so the handlers behind these
        ''' two delegates raise plain AsyncCompletedEventArgs with no result payload.
        ''' </summary>
        Private SetTaskPriorityOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetDocumentPriorityOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Starts GetTaskExt without blocking, in the IAsyncResult pattern. The five arguments go
        ''' into an object array whose order must match the parameter order the SOAP metadata
        ''' describes. The callback runs once the response or a failure arrives, and asyncState is
        ''' handed back unchanged through the returned IAsyncResult.
        ''' </summary>
        Public Function BeginGetTaskExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskExt", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Must receive the IAsyncResult returned by BeginGetTaskExt. EndInvoke waits if the call
        ''' is still running and rethrows any SOAP or transport failure here rather than in the
        ''' Begin method. The single return value sits at index 0 and is cast to Integer.
        ''' </summary>
        Public Function EndGetTaskExt(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState. The base class tracks pending event-based calls by their
        ''' userState, so two overlapping calls that both use Nothing on the same instance collide.
        ''' Use the overload with a distinct userState when calls may overlap.
        ''' </summary>
        Public Overloads Sub GetTaskExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean)
            Me.GetTaskExtAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds the completion delegate on first use, then queues the request. The response
        ''' reaches OnGetTaskExtOperationCompleted through the synchronization context captured at
        ''' this call, so in a UI application subscribers run on the calling thread's context.
        ''' userState identifies the call to CancelAsync and is echoed in the event args.
        ''' </summary>
        Public Overloads Sub GetTaskExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetTaskExtOperationCompleted Is Nothing) Then
                Me.GetTaskExtOperationCompleted = AddressOf Me.OnGetTaskExtOperationCompleted
            End If
            Me.InvokeAsync("GetTaskExt", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches}, Me.GetTaskExtOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs typed as Object and wraps it in the
        ''' typed args for GetTaskExtCompleted. Results, Error, Cancelled and UserState are passed
        ''' through, so a subscriber reads either the result or the failure from one object.
        ''' </summary>
        Private Sub OnGetTaskExtOperationCompleted(ByVal arg As Object)
            ' The Not ... Is Nothing test looks at the hidden delegate behind the event. With no
            ' subscriber, the outcome is dropped, including any error, because nothing else
            ' observes the result of an event-based call.
            If (Not (Me.GetTaskExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskExtCompleted(Me, New GetTaskExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Uses document/literal wrapped style: the parameters are serialized inside one element
        ''' named after the operation, and the string starting with a hash is sent as the SOAPAction
        ''' header. Each stageIds entry becomes a stageId child element. A Nothing array is sent as
        ''' an explicit nil element instead of being left out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskByStageIdExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskByStageIdExt(ByVal sessionId As Integer, ByVal projectId As Integer, <System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' Blocks until the response arrives, and any failure surfaces as an exception from
            ' Invoke. Example: stageIds {3, 7} go out as two stageId elements in that order, while
            ' a zero-length array produces an empty wrapper element.
            Dim results() As Object = Me.Invoke("GetTaskByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches})
            ' Index 0 holds the value read from the response element named return, which the
            ' serializer has already produced as an Integer for this cast.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Builds the same argument array as the blocking version. The order sessionId, projectId,
        ''' stageIds, onlyPreprocessedTasks, onlyPrivateBatches must stay aligned with the parameter
        ''' list of GetTaskByStageIdExt, whose attributes drive the serialization.
        ''' </summary>
        Public Function BeginGetTaskByStageIdExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetTaskByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Completes the call begun by BeginGetTaskByStageIdExt, blocking until it finishes and
        ''' rethrowing its failure, then unpacks the Integer result from index 0.
        ''' </summary>
        Public Function EndGetTaskByStageIdExt(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetTaskByStageIdExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean)
            Me.GetTaskByStageIdExtAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds its delegate lazily in the same way as GetTaskExtAsync. The result reaches
        ''' subscribers of GetTaskByStageIdExtCompleted, whose args wrap the raw Results array.
        ''' </summary>
        Public Overloads Sub GetTaskByStageIdExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetTaskByStageIdExtOperationCompleted Is Nothing) Then
                Me.GetTaskByStageIdExtOperationCompleted = AddressOf Me.OnGetTaskByStageIdExtOperationCompleted
            End If
            Me.InvokeAsync("GetTaskByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches}, Me.GetTaskByStageIdExtOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the event only when a subscriber exists. Error and Cancelled travel in the args,
        ''' so a subscriber must check them before reading the result.
        ''' </summary>
        Private Sub OnGetTaskByStageIdExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTaskByStageIdExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTaskByStageIdExtCompleted(Me, New GetTaskByStageIdExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the two task calls above, this returns a whole TaskListExt and takes a single
        ''' processingStage integer in place of a stage type plus a preprocessing flag. The reply
        ''' element is named return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasksExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableTasksExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskListExt
            ' Uses a four-element argument array. Its order follows the parameter list, which the
            ' serializer uses to name each request element.
            Dim results() As Object = Me.Invoke("GetAvailableTasksExt", New Object() {sessionId, projectId, processingStage, onlyPrivateBatches})
            ' Element 0 is a TaskListExt built by XmlSerializer. Callers should check it for
            ' Nothing before reading Tasks.
            Return CType(results(0),TaskListExt)
        End Function
        
        ''' <summary>
        ''' Begins the same four-argument request without blocking. The pair must be finished with
        ''' EndGetAvailableTasksExt so that any failure is observed.
        ''' </summary>
        Public Function BeginGetAvailableTasksExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableTasksExt", New Object() {sessionId, projectId, processingStage, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Ends the call from BeginGetAvailableTasksExt, waiting if needed and rethrowing failures,
        ''' then casts index 0 to TaskListExt.
        ''' </summary>
        Public Function EndGetAvailableTasksExt(ByVal asyncResult As System.IAsyncResult) As TaskListExt
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskListExt)
        End Function
        
        Public Overloads Sub GetAvailableTasksExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal onlyPrivateBatches As Boolean)
            Me.GetAvailableTasksExtAsync(sessionId, projectId, processingStage, onlyPrivateBatches, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant whose TaskListExt arrives in the args of
        ''' GetAvailableTasksExtCompleted. Its userState rules are the same as for GetTaskExtAsync.
        ''' </summary>
        Public Overloads Sub GetAvailableTasksExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal processingStage As Integer, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetAvailableTasksExtOperationCompleted Is Nothing) Then
                Me.GetAvailableTasksExtOperationCompleted = AddressOf Me.OnGetAvailableTasksExtOperationCompleted
            End If
            Me.InvokeAsync("GetAvailableTasksExt", New Object() {sessionId, projectId, processingStage, onlyPrivateBatches}, Me.GetAvailableTasksExtOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAvailableTasksExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableTasksExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableTasksExtCompleted(Me, New GetAvailableTasksExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Combines the stage id filter of GetTaskByStageIdExt with the list result of
        ''' GetAvailableTasksExt. stageIds follows the same stageId item naming and the same
        ''' nil-on-Nothing rule.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasksByStageIdExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableTasksByStageIdExt(ByVal sessionId As Integer, ByVal projectId As Integer, <System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)> ByVal stageIds() As Integer, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> TaskListExt
            ' Example: projectId 2 with stageIds {5} sends one stageId element, and the reply is
            ' read into a TaskListExt at index 0.
            Dim results() As Object = Me.Invoke("GetAvailableTasksByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPrivateBatches})
            Return CType(results(0),TaskListExt)
        End Function
        
        Public Function BeginGetAvailableTasksByStageIdExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableTasksByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and unpacks the call begun by BeginGetAvailableTasksByStageIdExt, rethrowing
        ''' any failure it recorded.
        ''' </summary>
        Public Function EndGetAvailableTasksByStageIdExt(ByVal asyncResult As System.IAsyncResult) As TaskListExt
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TaskListExt)
        End Function
        
        Public Overloads Sub GetAvailableTasksByStageIdExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPrivateBatches As Boolean)
            Me.GetAvailableTasksByStageIdExtAsync(sessionId, projectId, stageIds, onlyPrivateBatches, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds its delegate lazily and queues the request. Completion is raised as
        ''' GetAvailableTasksByStageIdExtCompleted on the captured context.
        ''' </summary>
        Public Overloads Sub GetAvailableTasksByStageIdExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageIds() As Integer, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetAvailableTasksByStageIdExtOperationCompleted Is Nothing) Then
                Me.GetAvailableTasksByStageIdExtOperationCompleted = AddressOf Me.OnGetAvailableTasksByStageIdExtOperationCompleted
            End If
            Me.InvokeAsync("GetAvailableTasksByStageIdExt", New Object() {sessionId, projectId, stageIds, onlyPrivateBatches}, Me.GetAvailableTasksByStageIdExtOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAvailableTasksByStageIdExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableTasksByStageIdExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableTasksByStageIdExtCompleted(Me, New GetAvailableTasksByStageIdExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response element is named userStat rather than return, so the serializer reads
        ''' result 0 from that name. fromDate and toDate pass through untouched as 64-bit integers,
        ''' and no conversion or range check happens here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserStatistics", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserStatistics(ByVal userId As Integer, ByVal fromDate As Long, ByVal toDate As Long) As <System.Xml.Serialization.XmlElementAttribute("userStat")> UserStatistics
            ' Unlike the task calls, this sends no session id; the arguments are userId, fromDate
            ' and toDate, in that order.
            Dim results() As Object = Me.Invoke("GetUserStatistics", New Object() {userId, fromDate, toDate})
            Return CType(results(0),UserStatistics)
        End Function
        
        Public Function BeginGetUserStatistics(ByVal userId As Integer, ByVal fromDate As Long, ByVal toDate As Long, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserStatistics", New Object() {userId, fromDate, toDate}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes BeginGetUserStatistics, rethrowing its failure, and casts index 0 to
        ''' UserStatistics.
        ''' </summary>
        Public Function EndGetUserStatistics(ByVal asyncResult As System.IAsyncResult) As UserStatistics
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),UserStatistics)
        End Function
        
        Public Overloads Sub GetUserStatisticsAsync(ByVal userId As Integer, ByVal fromDate As Long, ByVal toDate As Long)
            Me.GetUserStatisticsAsync(userId, fromDate, toDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant that delivers the UserStatistics in the args of
        ''' GetUserStatisticsCompleted.
        ''' </summary>
        Public Overloads Sub GetUserStatisticsAsync(ByVal userId As Integer, ByVal fromDate As Long, ByVal toDate As Long, ByVal userState As Object)
            If (Me.GetUserStatisticsOperationCompleted Is Nothing) Then
                Me.GetUserStatisticsOperationCompleted = AddressOf Me.OnGetUserStatisticsOperationCompleted
            End If
            Me.InvokeAsync("GetUserStatistics", New Object() {userId, fromDate, toDate}, Me.GetUserStatisticsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserStatisticsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserStatisticsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserStatisticsCompleted(Me, New GetUserStatisticsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an array. A nil roles wrapper element yields Nothing, and each child element
        ''' deserializes into one Role. IsNullable false on the items means individual entries are
        ''' not expected to be nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRoles", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRoles(ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable:=true)> Role()
            Dim results() As Object = Me.Invoke("GetRoles", New Object() {projectId})
            ' The cast to Role() succeeds because the serializer has already built a typed array
            ' rather than an object array.
            Return CType(results(0),Role())
        End Function
        
        Public Function BeginGetRoles(ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRoles", New Object() {projectId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Ends the call from BeginGetRoles, rethrowing failures, and returns the Role array, which
        ''' callers should check for Nothing.
        ''' </summary>
        Public Function EndGetRoles(ByVal asyncResult As System.IAsyncResult) As Role()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Role())
        End Function
        
        Public Overloads Sub GetRolesAsync(ByVal projectId As Integer)
            Me.GetRolesAsync(projectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant that delivers the Role array through GetRolesCompleted.
        ''' </summary>
        Public Overloads Sub GetRolesAsync(ByVal projectId As Integer, ByVal userState As Object)
            If (Me.GetRolesOperationCompleted Is Nothing) Then
                Me.GetRolesOperationCompleted = AddressOf Me.OnGetRolesOperationCompleted
            End If
            Me.InvokeAsync("GetRoles", New Object() {projectId}, Me.GetRolesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRolesCompleted(Me, New GetRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same single projectId as GetRoles, but the answer is a list of integers under
        ''' a roles element instead of Role objects. A nil roles element comes back as Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserRoles", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRoles(ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable:=true)> Integer()
            Dim results() As Object = Me.Invoke("GetUserRoles", New Object() {projectId})
            ' Index 0 already holds an Integer array produced by the serializer, so this cast only
            ' narrows the static type.
            Return CType(results(0),Integer())
        End Function
        
        Public Function BeginGetUserRoles(ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserRoles", New Object() {projectId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes BeginGetUserRoles and returns the Integer array or Nothing, rethrowing any
        ''' recorded failure.
        ''' </summary>
        Public Function EndGetUserRoles(ByVal asyncResult As System.IAsyncResult) As Integer()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer())
        End Function
        
        Public Overloads Sub GetUserRolesAsync(ByVal projectId As Integer)
            Me.GetUserRolesAsync(projectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based variant that delivers the Integer array through GetUserRolesCompleted.
        ''' </summary>
        Public Overloads Sub GetUserRolesAsync(ByVal projectId As Integer, ByVal userState As Object)
            If (Me.GetUserRolesOperationCompleted Is Nothing) Then
                Me.GetUserRolesOperationCompleted = AddressOf Me.OnGetUserRolesOperationCompleted
            End If
            Me.InvokeAsync("GetUserRoles", New Object() {projectId}, Me.GetUserRolesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserRolesCompleted(Me, New GetUserRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has no return value, so the blocking call reports success by returning and failure by
        ''' throwing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetTaskPriority", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetTaskPriority(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal priority As Integer)
            ' The result array from Invoke is discarded because it carries nothing for this
            ' operation.
            Me.Invoke("SetTaskPriority", New Object() {sessionId, taskId, priority})
        End Sub
        
        Public Function BeginSetTaskPriority(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal priority As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetTaskPriority", New Object() {sessionId, taskId, priority}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Still required after BeginSetTaskPriority even though there is no result, because
        ''' EndInvoke is where a failed call throws.
        ''' </summary>
        Public Sub EndSetTaskPriority(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SetTaskPriorityAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal priority As Integer)
            Me.SetTaskPriorityAsync(sessionId, taskId, priority, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues the priority update. Subscribers to SetTaskPriorityCompleted learn only whether
        ''' it failed or was cancelled.
        ''' </summary>
        Public Overloads Sub SetTaskPriorityAsync(ByVal sessionId As Integer, ByVal taskId As Integer, ByVal priority As Integer, ByVal userState As Object)
            If (Me.SetTaskPriorityOperationCompleted Is Nothing) Then
                Me.SetTaskPriorityOperationCompleted = AddressOf Me.OnSetTaskPriorityOperationCompleted
            End If
            Me.InvokeAsync("SetTaskPriority", New Object() {sessionId, taskId, priority}, Me.SetTaskPriorityOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetTaskPriorityOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetTaskPriorityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result to carry, the generic AsyncCompletedEventArgs is used, exposing
                ' only Error, Cancelled and the caller's userState.
                RaiseEvent SetTaskPriorityCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as SetTaskPriority, but the priority is applied to a document identified by
        ''' documentId instead of a task.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetDocumentPriority", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetDocumentPriority(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal priority As Integer)
            ' Blocks until the service acknowledges the call and ignores the empty result array.
            Me.Invoke("SetDocumentPriority", New Object() {sessionId, documentId, priority})
        End Sub
        
        Public Function BeginSetDocumentPriority(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal priority As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetDocumentPriority", New Object() {sessionId, documentId, priority}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Observes the outcome of BeginSetDocumentPriority, throwing here if the request failed.
        ''' </summary>
        Public Sub EndSetDocumentPriority(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SetDocumentPriorityAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal priority As Integer)
            Me.SetDocumentPriorityAsync(sessionId, documentId, priority, Nothing)
        End Sub
        
        ''' <summary>
        ''' Binds its delegate lazily and queues the document priority update. Completion is
        ''' reported through SetDocumentPriorityCompleted.
        ''' </summary>
        Public Overloads Sub SetDocumentPriorityAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal priority As Integer, ByVal userState As Object)
            If (Me.SetDocumentPriorityOperationCompleted Is Nothing) Then
                Me.SetDocumentPriorityOperationCompleted = AddressOf Me.OnSetDocumentPriorityOperationCompleted
            End If
            Me.InvokeAsync("SetDocumentPriority", New Object() {sessionId, documentId, priority}, Me.SetDocumentPriorityOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetDocumentPriorityOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetDocumentPriorityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Like the task priority handler, it raises plain AsyncCompletedEventArgs because
                ' there is no result to expose.
                RaiseEvent SetDocumentPriorityCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels the pending event-based call started with this exact userState, and the matching
        ''' Completed event then reports Cancelled. Shadows makes the base method public on this
        ''' type without changing its behavior; it does not affect Begin/End or blocking calls.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Each event fires only for calls started through its matching XxxAsync method, never for
        ''' Begin/End or blocking calls, and it runs on the synchronization context captured when
        ''' the call was queued.
        ''' </summary>
        Public Event GetTaskExtCompleted As GetTaskExtCompletedEventHandler
        Public Event GetTaskByStageIdExtCompleted As GetTaskByStageIdExtCompletedEventHandler
        Public Event GetAvailableTasksExtCompleted As GetAvailableTasksExtCompletedEventHandler
        Public Event GetAvailableTasksByStageIdExtCompleted As GetAvailableTasksByStageIdExtCompletedEventHandler
        Public Event GetUserStatisticsCompleted As GetUserStatisticsCompletedEventHandler
        Public Event GetRolesCompleted As GetRolesCompletedEventHandler
        Public Event GetUserRolesCompleted As GetUserRolesCompletedEventHandler
        Public Event SetTaskPriorityCompleted As SetTaskPriorityCompletedEventHandler
        Public Event SetDocumentPriorityCompleted As SetDocumentPriorityCompletedEventHandler
    End Class
    
    ''' <summary>
    ''' Holds a project record. Its field-backed properties let XmlSerializer read and write each
    ''' one as a child element named after the property, in the namespace set by XmlTypeAttribute.
    ''' Nothing here validates values, so an absent element leaves the default of 0, Nothing or
    ''' False. DebuggerStepThrough makes the debugger step over its accessors.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Project
        
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' Kept as a String rather than System.Guid, so the text is stored exactly as received,
        ''' with no parsing or format check.
        ''' </summary>
        Private guidField As String
        
        Private isTestProjectField As Boolean
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Guid() As String
            Get
                Return Me.guidField
            End Get
            Set
                Me.guidField = value
            End Set
        End Property
        
        Public Property IsTestProject() As Boolean
            Get
                Return Me.isTestProjectField
            End Get
            Set
                Me.isTestProjectField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a role record as returned by GetRoles. Type, ProjectId and Attributes are stored as
    ''' raw integers and are not interpreted in this class.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Role
        
        Private idField As Integer
        
        Private typeField As Integer
        
        Private nameField As String
        
        Private projectIdField As Integer
        
        ''' <summary>
        ''' Attributes is a plain Integer, and any meaning given to its value lies outside this
        ''' class.
        ''' </summary>
        Private attributesField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Type() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property ProjectId() As Integer
            Get
                Return Me.projectIdField
            End Get
            Set
                Me.projectIdField = value
            End Set
        End Property
        
        Public Property Attributes() As Integer
            Get
                Return Me.attributesField
            End Get
            Set
                Me.attributesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the three counters returned by GetUserStatistics for the requested user and range.
    ''' Each is stored independently, and none is computed from the others.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class UserStatistics
        
        Private batchesCountField As Integer
        
        Private documentsCountField As Integer
        
        Private pagesCountField As Integer
        
        Public Property BatchesCount() As Integer
            Get
                Return Me.batchesCountField
            End Get
            Set
                Me.batchesCountField = value
            End Set
        End Property
        
        Public Property DocumentsCount() As Integer
            Get
                Return Me.documentsCountField
            End Get
            Set
                Me.documentsCountField = value
            End Set
        End Property
        
        Public Property PagesCount() As Integer
            Get
                Return Me.pagesCountField
            End Get
            Set
                Me.pagesCountField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the result of the available-task calls: an array of TaskExt plus a separately
    ''' transmitted count.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")>  _
    Public Class TaskListExt
        
        ''' <summary>
        ''' As an array rather than a list, it is created by XmlSerializer at the exact size of the
        ''' incoming wrapper element.
        ''' </summary>
        Private tasksField() As TaskExt
        
        Private tasksCountField As Integer
        
        ''' <summary>
        ''' A nil Tasks wrapper leaves the property Nothing. Its items are not nillable, so each
        ''' child element becomes one TaskExt.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Tasks() As TaskExt()
            Get
                Return Me.tasksField
            End Get
            Set
                Me.tasksField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored independently of Tasks, and nothing here keeps it equal to Tasks.Length. Code
        ''' that needs the number of returned items should use Tasks.Length after a Nothing check.
        ''' </summary>
        Public Property TasksCount() As Integer
            Get
                Return Me.tasksCountField
            End Get
            Set
                Me.tasksCountField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one task record inside TaskListExt.Tasks. Every property is a stored value with no
    ''' conversion, so times, status and flags keep the raw numbers the service sent.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")>  _
    Public Class TaskExt
        
        Private idField As Integer
        
        Private projectIdField As Integer
        
        Private batchIdField As Integer
        
        Private priorityField As Integer
        
        ''' <summary>
        ''' UInteger maps to the XML unsignedInt type, so Status accepts values above
        ''' Integer.MaxValue, and the serializer rejects negative text for it.
        ''' </summary>
        Private statusField As UInteger
        
        ''' <summary>
        ''' CreationTime and ModificationTime are 64-bit integers stored as received; no conversion
        ''' to DateTime happens here.
        ''' </summary>
        Private creationTimeField As Long
        
        Private modificationTimeField As Long
        
        Private commentField As String
        
        Private stageTypeField As Integer
        
        Private userIdField As Integer
        
        ''' <summary>
        ''' Flags is a raw Integer, and any bit meanings are defined outside this class.
        ''' </summary>
        Private flagsField As Integer
        
        Private creatorIdField As Integer
        
        Private batchNameField As String
        
        ''' <summary>
        ''' StageExternalId is a separate integer from StageType, and this class does not relate the
        ''' two.
        ''' </summary>
        Private stageExternalIdField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ProjectId() As Integer
            Get
                Return Me.projectIdField
            End Get
            Set
                Me.projectIdField = value
            End Set
        End Property
        
        Public Property BatchId() As Integer
            Get
                Return Me.batchIdField
            End Get
            Set
                Me.batchIdField = value
            End Set
        End Property
        
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
            End Set
        End Property
        
        Public Property Status() As UInteger
            Get
                Return Me.statusField
            End Get
            Set
                Me.statusField = value
            End Set
        End Property
        
        Public Property CreationTime() As Long
            Get
                Return Me.creationTimeField
            End Get
            Set
                Me.creationTimeField = value
            End Set
        End Property
        
        Public Property ModificationTime() As Long
            Get
                Return Me.modificationTimeField
            End Get
            Set
                Me.modificationTimeField = value
            End Set
        End Property
        
        Public Property Comment() As String
            Get
                Return Me.commentField
            End Get
            Set
                Me.commentField = value
            End Set
        End Property
        
        Public Property StageType() As Integer
            Get
                Return Me.stageTypeField
            End Get
            Set
                Me.stageTypeField = value
            End Set
        End Property
        
        Public Property UserId() As Integer
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        Public Property Flags() As Integer
            Get
                Return Me.flagsField
            End Get
            Set
                Me.flagsField = value
            End Set
        End Property
        
        Public Property CreatorId() As Integer
            Get
                Return Me.creatorIdField
            End Get
            Set
                Me.creatorIdField = value
            End Set
        End Property
        
        Public Property BatchName() As String
            Get
                Return Me.batchNameField
            End Get
            Set
                Me.batchNameField = value
            End Set
        End Property
        
        Public Property StageExternalId() As Integer
            Get
                Return Me.stageExternalIdField
            End Get
            Set
                Me.stageExternalIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds a queue record with a name, stage type, three counts, an enabled switch and an id.
    ''' Like the other data classes, it only stores what the serializer assigns.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Queue
        
        Private nameField As String
        
        Private stageTypeField As Integer
        
        ''' <summary>
        ''' TasksCount, UserTasksCount and PostponedTaskCount are three separate stored counts, and
        ''' this class does not check or derive any of them from the others.
        ''' </summary>
        Private tasksCountField As Integer
        
        Private userTasksCountField As Integer
        
        Private postponedTaskCountField As Integer
        
        ''' <summary>
        ''' A Boolean whose element, if absent from the XML, leaves the default False.
        ''' </summary>
        Private isEnabledField As Boolean
        
        Private idField As Integer
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property StageType() As Integer
            Get
                Return Me.stageTypeField
            End Get
            Set
                Me.stageTypeField = value
            End Set
        End Property
        
        Public Property TasksCount() As Integer
            Get
                Return Me.tasksCountField
            End Get
            Set
                Me.tasksCountField = value
            End Set
        End Property
        
        Public Property UserTasksCount() As Integer
            Get
                Return Me.userTasksCountField
            End Get
            Set
                Me.userTasksCountField = value
            End Set
        End Property
        
        Public Property PostponedTaskCount() As Integer
            Get
                Return Me.postponedTaskCountField
            End Get
            Set
                Me.postponedTaskCountField = value
            End Set
        End Property
        
        Public Property IsEnabled() As Boolean
            Get
                Return Me.isEnabledField
            End Get
            Set
                Me.isEnabledField = value
            End Set
        End Property
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
End Namespace
