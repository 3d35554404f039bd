Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenSession", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenSession() As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' Sends a SOAP request whose wrapped body has no child elements, because the
            ' zero-length array New Object(-1) {} supplies no parameters. The call blocks the
            ' current thread until the response arrives or the base class's Timeout elapses. A
            ' SOAP fault or a transport failure surfaces here as an exception, not as a return
            ' value.
            Dim results() As Object = Me.Invoke("OpenSession", New Object(-1) {})
            ' Invoke returns an array whose first slot holds the operation's result, read from the
            ' response element named "return". If that slot is Nothing, CType to Integer yields 0,
            ' so a missing value and a real zero look the same to callers.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginOpenSession(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same request without blocking and returns the IAsyncResult that must
            ' later be passed to EndOpenSession. The callback runs once the response or an error
            ' is ready, and asyncState comes back unchanged as the result's AsyncState.
            Return Me.BeginInvoke("OpenSession", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndOpenSession(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits if the call is still running and rethrows any failure of the
            ' request, so errors started through BeginOpenSession appear here rather than there.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same conversion as the synchronous path: a Nothing slot becomes 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OpenSessionAsync()
            ' Passing Nothing as userState means this call cannot be singled out later, for
            ' instance with CancelAsync, from other calls that were also started without a state.
            Me.OpenSessionAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OpenSessionAsync(ByVal userState As Object)
            ' The completion delegate is built on first use and kept in this field, so later
            ' OpenSessionAsync calls on the same proxy reuse one delegate instead of allocating a
            ' new one each time.
            If (Me.OpenSessionOperationCompleted Is Nothing) Then
                Me.OpenSessionOperationCompleted = AddressOf Me.OnOpenSessionOperationCompleted
            End If
            ' InvokeAsync returns at once. When the request finishes, the base class posts the
            ' stored delegate through the synchronization context that was current at this call,
            ' so the handler below runs on that context, for example a UI thread.
            Me.InvokeAsync("OpenSession", New Object(-1) {}, Me.OpenSessionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for each OpenSessionAsync call that completes, fails or is cancelled, and turns the
        ''' base class's generic completion data into the typed OpenSessionCompleted event.
        ''' </summary>
        Private Sub OnOpenSessionOperationCompleted(ByVal arg As Object)
            ' OpenSessionCompletedEvent is the delegate Visual Basic keeps behind the
            ' OpenSessionCompleted event. While no handler is attached it is Nothing, and the
            ' arguments object is never built; the request has still been sent and answered.
            If (Not (Me.OpenSessionCompletedEvent) Is Nothing) Then
                ' The base class hands an InvokeCompletedEventArgs to callbacks registered through
                ' InvokeAsync, so this cast holds for calls started above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through as they are. On
                ' failure Error holds the exception and nothing is thrown on this path, so
                ' handlers must check it themselves.
                RaiseEvent OpenSessionCompleted(Me, New OpenSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenSessionEx", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenSessionEx(ByVal roleType As Integer, ByVal stationType As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The array order is the order of the request's child elements, so roleType goes first
            ' and stationType second. OpenSessionEx(2, 5) sends roleType 2 and stationType 5;
            ' swapping the two entries would send each value in the other's element.
            Dim results() As Object = Me.Invoke("OpenSessionEx", New Object() {roleType, stationType})
            ' Read from the "return" element like OpenSession; a Nothing slot again converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginOpenSessionEx(ByVal roleType As Integer, ByVal stationType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Packs the arguments in the same order as the synchronous call, so both paths build
            ' the same request for the same values.
            Return Me.BeginInvoke("OpenSessionEx", New Object() {roleType, stationType}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndOpenSessionEx(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Only an IAsyncResult from BeginOpenSessionEx belongs here; any server fault from
            ' that call is thrown at this point.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OpenSessionExAsync(ByVal roleType As Integer, ByVal stationType As Integer)
            ' Forwards with no user state.
            Me.OpenSessionExAsync(roleType, stationType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OpenSessionExAsync(ByVal roleType As Integer, ByVal stationType As Integer, ByVal userState As Object)
            ' This delegate is separate from OpenSession's, so completions of the two operations
            ' raise different events even when both are pending at once.
            If (Me.OpenSessionExOperationCompleted Is Nothing) Then
                Me.OpenSessionExOperationCompleted = AddressOf Me.OnOpenSessionExOperationCompleted
            End If
            ' The integers are boxed into the array at this moment, so the request carries the
            ' values passed here even if the caller's variables change before it is sent.
            Me.InvokeAsync("OpenSessionEx", New Object() {roleType, stationType}, Me.OpenSessionExOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpenSessionExOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when nobody listens to OpenSessionExCompleted.
            If (Not (Me.OpenSessionExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the whole response array, with the operation's return value at index
                ' 0.
                RaiseEvent OpenSessionExCompleted(Me, New OpenSessionExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProjects", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjects() As <System.Xml.Serialization.XmlArrayAttribute("projects", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Project()
            ' No parameters again. The serializer turns the response's "projects" array into
            ' Project objects before this returns.
            Dim results() As Object = Me.Invoke("GetProjects", New Object(-1) {})
            ' The "projects" element is marked nullable, so a nil element comes back as Nothing
            ' rather than an empty array, while an empty element gives a zero-length array.
            ' Callers that loop over the result must check for Nothing first.
            Return CType(results(0),Project())
        End Function
        
        '''<remarks/>
        Public Function BeginGetProjects(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same request as GetProjects; the Project array is available only through
            ' EndGetProjects.
            Return Me.BeginInvoke("GetProjects", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetProjects(ByVal asyncResult As System.IAsyncResult) As Project()
            ' The cast to Project() succeeds for Nothing too, so a nil "projects" element reaches
            ' the caller as Nothing on this path as well.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returns the array of the request begun with BeginGetProjects.
            Return CType(results(0),Project())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProjectsAsync()
            ' Forwards with userState Nothing.
            Me.GetProjectsAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProjectsAsync(ByVal userState As Object)
            ' Lazily stores the completion delegate shared by all GetProjectsAsync calls on this
            ' instance.
            If (Me.GetProjectsOperationCompleted Is Nothing) Then
                Me.GetProjectsOperationCompleted = AddressOf Me.OnGetProjectsOperationCompleted
            End If
            ' Several GetProjectsAsync calls may be pending at once; userState is what ties each
            ' GetProjectsCompleted event back to the call that started it.
            Me.InvokeAsync("GetProjects", New Object(-1) {}, Me.GetProjectsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectsOperationCompleted(ByVal arg As Object)
            ' With no handler on GetProjectsCompleted the response is dropped once it arrives.
            If (Not (Me.GetProjectsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Project array, or Nothing, sits at Results(0); on failure Error is set
                ' instead.
                RaiseEvent GetProjectsCompleted(Me, New GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProjectsForUser", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProjectsForUser(ByVal userId As Integer, ByVal roleType As Integer) As <System.Xml.Serialization.XmlArrayAttribute("projects", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Project()
            ' Sends userId then roleType. GetProjectsForUser(12, 3) produces a request with userId
            ' 12 followed by roleType 3, and the reply is read into a Project array from the
            ' "projects" element, just as for GetProjects.
            Dim results() As Object = Me.Invoke("GetProjectsForUser", New Object() {userId, roleType})
            ' A nil "projects" element gives Nothing here, an empty one a zero-length array.
            Return CType(results(0),Project())
        End Function
        
        '''<remarks/>
        Public Function BeginGetProjectsForUser(ByVal userId As Integer, ByVal roleType As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches GetProjectsForUser, so the two paths build the same message.
            Return Me.BeginInvoke("GetProjectsForUser", New Object() {userId, roleType}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetProjectsForUser(ByVal asyncResult As System.IAsyncResult) As Project()
            ' Failures of the call begun by BeginGetProjectsForUser are rethrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Project())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProjectsForUserAsync(ByVal userId As Integer, ByVal roleType As Integer)
            ' Delegates to the three-argument overload with no user state.
            Me.GetProjectsForUserAsync(userId, roleType, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProjectsForUserAsync(ByVal userId As Integer, ByVal roleType As Integer, ByVal userState As Object)
            ' Separate cached delegate for this operation, created on its first asynchronous call.
            If (Me.GetProjectsForUserOperationCompleted Is Nothing) Then
                Me.GetProjectsForUserOperationCompleted = AddressOf Me.OnGetProjectsForUserOperationCompleted
            End If
            ' The answer is delivered later to OnGetProjectsForUserOperationCompleted.
            Me.InvokeAsync("GetProjectsForUser", New Object() {userId, roleType}, Me.GetProjectsForUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProjectsForUserOperationCompleted(ByVal arg As Object)
            ' Nothing is built unless a handler is attached to GetProjectsForUserCompleted.
            If (Not (Me.GetProjectsForUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event with the response array, error, cancellation flag and caller
                ' state.
                RaiseEvent GetProjectsForUserCompleted(Me, New GetProjectsForUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProcessingStages", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessingStages(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String) As <System.Xml.Serialization.XmlArrayAttribute("stages", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ProcessingStage()
            ' Four values go into the request in the order projectId, batchTypeId, stageType,
            ' stageName. GetProcessingStages(4, 9, 1, "Scan") sends exactly those values in that
            ' order; stageName is the only text argument.
            Dim results() As Object = Me.Invoke("GetProcessingStages", New Object() {projectId, batchTypeId, stageType, stageName})
            ' The stages come from the nullable "stages" element, so Nothing is a possible result
            ' alongside a zero-length array.
            Return CType(results(0),ProcessingStage())
        End Function
        
        '''<remarks/>
        Public Function BeginGetProcessingStages(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same four arguments in the same order as the synchronous call.
            Return Me.BeginInvoke("GetProcessingStages", New Object() {projectId, batchTypeId, stageType, stageName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetProcessingStages(ByVal asyncResult As System.IAsyncResult) As ProcessingStage()
            ' Waits for the request begun with BeginGetProcessingStages, or rethrows its error.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A nil "stages" element arrives here as Nothing.
            Return CType(results(0),ProcessingStage())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProcessingStagesAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String)
            ' Forwards with userState Nothing.
            Me.GetProcessingStagesAsync(projectId, batchTypeId, stageType, stageName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProcessingStagesAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.GetProcessingStagesOperationCompleted Is Nothing) Then
                Me.GetProcessingStagesOperationCompleted = AddressOf Me.OnGetProcessingStagesOperationCompleted
            End If
            ' Arguments are captured now; the answer goes to
            ' OnGetProcessingStagesOperationCompleted.
            Me.InvokeAsync("GetProcessingStages", New Object() {projectId, batchTypeId, stageType, stageName}, Me.GetProcessingStagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessingStagesOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler listens to GetProcessingStagesCompleted.
            If (Not (Me.GetProcessingStagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments wrap the response array, whose first entry is the
                ' ProcessingStage array.
                RaiseEvent GetProcessingStagesCompleted(Me, New GetProcessingStagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProcessingStagesExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProcessingStagesExt(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String) As <System.Xml.Serialization.XmlArrayAttribute("stagesExt", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ProcessingStageExt()
            ' Takes the same four arguments as GetProcessingStages in the same order but names a
            ' different SOAP action and reads the reply from "stagesExt" into ProcessingStageExt
            ' objects, so the two calls are not interchangeable even for identical inputs.
            Dim results() As Object = Me.Invoke("GetProcessingStagesExt", New Object() {projectId, batchTypeId, stageType, stageName})
            ' A nil "stagesExt" element yields Nothing rather than an empty array.
            Return CType(results(0),ProcessingStageExt())
        End Function
        
        '''<remarks/>
        Public Function BeginGetProcessingStagesExt(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches the synchronous call.
            Return Me.BeginInvoke("GetProcessingStagesExt", New Object() {projectId, batchTypeId, stageType, stageName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetProcessingStagesExt(ByVal asyncResult As System.IAsyncResult) As ProcessingStageExt()
            ' Rethrows any failure of the request begun by BeginGetProcessingStagesExt.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ProcessingStageExt())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProcessingStagesExtAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String)
            ' Forwards with no user state.
            Me.GetProcessingStagesExtAsync(projectId, batchTypeId, stageType, stageName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProcessingStagesExtAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageType As Integer, ByVal stageName As String, ByVal userState As Object)
            ' Kept apart from the GetProcessingStages delegate so each operation raises its own
            ' event.
            If (Me.GetProcessingStagesExtOperationCompleted Is Nothing) Then
                Me.GetProcessingStagesExtOperationCompleted = AddressOf Me.OnGetProcessingStagesExtOperationCompleted
            End If
            ' Completion goes to OnGetProcessingStagesExtOperationCompleted.
            Me.InvokeAsync("GetProcessingStagesExt", New Object() {projectId, batchTypeId, stageType, stageName}, Me.GetProcessingStagesExtOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProcessingStagesExtOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a handler on GetProcessingStagesExtCompleted.
            If (Not (Me.GetProcessingStagesExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) holds the ProcessingStageExt array or Nothing.
                RaiseEvent GetProcessingStagesExtCompleted(Me, New GetProcessingStagesExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTemplates", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTemplates(ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("templates", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Template()
            ' Only projectId is sent; the reply's "templates" array becomes Template objects.
            Dim results() As Object = Me.Invoke("GetTemplates", New Object() {projectId})
            ' Nothing or a zero-length array, depending on whether "templates" is nil or empty.
            Return CType(results(0),Template())
        End Function
        
        '''<remarks/>
        Public Function BeginGetTemplates(ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single argument as GetTemplates.
            Return Me.BeginInvoke("GetTemplates", New Object() {projectId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetTemplates(ByVal asyncResult As System.IAsyncResult) As Template()
            ' Rethrows failures of the call begun by BeginGetTemplates.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Template())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTemplatesAsync(ByVal projectId As Integer)
            ' Forwards with userState Nothing.
            Me.GetTemplatesAsync(projectId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTemplatesAsync(ByVal projectId As Integer, ByVal userState As Object)
            ' Delegate for GetTemplates completions, built once per proxy.
            If (Me.GetTemplatesOperationCompleted Is Nothing) Then
                Me.GetTemplatesOperationCompleted = AddressOf Me.OnGetTemplatesOperationCompleted
            End If
            ' The Template array is delivered through GetTemplatesCompleted.
            Me.InvokeAsync("GetTemplates", New Object() {projectId}, Me.GetTemplatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTemplatesOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler is attached.
            If (Not (Me.GetTemplatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) carries the Template array; Error is set on failure.
                RaiseEvent GetTemplatesCompleted(Me, New GetTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypeTemplates", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatchTypeTemplates(ByVal projectId As Integer, ByVal batchTypeId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("templateIds", IsNullable:=True)> Integer()
            ' Sends projectId then batchTypeId. Unlike the other list calls, the reply
            ' "templateIds" is a plain Integer array, not an array of objects.
            Dim results() As Object = Me.Invoke("GetBatchTypeTemplates", New Object() {projectId, batchTypeId})
            ' "templateIds" is nullable, so results(0) may be Nothing; CType then returns Nothing,
            ' not an empty array.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Function BeginGetBatchTypeTemplates(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches GetBatchTypeTemplates.
            Return Me.BeginInvoke("GetBatchTypeTemplates", New Object() {projectId, batchTypeId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetBatchTypeTemplates(ByVal asyncResult As System.IAsyncResult) As Integer()
            ' Rethrows failures of the call begun by BeginGetBatchTypeTemplates.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same Nothing rule as the synchronous path.
            Return CType(results(0),Integer())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBatchTypeTemplatesAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer)
            ' Forwards with no user state.
            Me.GetBatchTypeTemplatesAsync(projectId, batchTypeId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetBatchTypeTemplatesAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal userState As Object)
            ' Cached delegate for this operation's completions.
            If (Me.GetBatchTypeTemplatesOperationCompleted Is Nothing) Then
                Me.GetBatchTypeTemplatesOperationCompleted = AddressOf Me.OnGetBatchTypeTemplatesOperationCompleted
            End If
            ' Both integers are boxed now; completion goes to
            ' OnGetBatchTypeTemplatesOperationCompleted.
            Me.InvokeAsync("GetBatchTypeTemplates", New Object() {projectId, batchTypeId}, Me.GetBatchTypeTemplatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchTypeTemplatesOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a GetBatchTypeTemplatesCompleted handler.
            If (Not (Me.GetBatchTypeTemplatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) holds the Integer array or Nothing.
                RaiseEvent GetBatchTypeTemplatesCompleted(Me, New GetBatchTypeTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseSession", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CloseSession(ByVal sessionId As Integer)
            ' Sends sessionId and waits for the reply. The operation has no return value, so the
            ' array from Invoke is discarded, and success shows only as the absence of an
            ' exception.
            Me.Invoke("CloseSession", New Object() {sessionId})
        End Sub
        
        '''<remarks/>
        Public Function BeginCloseSession(ByVal sessionId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the call without blocking; EndCloseSession must still be called with the
            ' returned IAsyncResult.
            Return Me.BeginInvoke("CloseSession", New Object() {sessionId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndCloseSession(ByVal asyncResult As System.IAsyncResult)
            ' EndInvoke is still needed although nothing is returned: it completes the call and
            ' rethrows any fault.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseSessionAsync(ByVal sessionId As Integer)
            ' Forwards with userState Nothing.
            Me.CloseSessionAsync(sessionId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseSessionAsync(ByVal sessionId As Integer, ByVal userState As Object)
            ' Cached delegate for CloseSession completions.
            If (Me.CloseSessionOperationCompleted Is Nothing) Then
                Me.CloseSessionOperationCompleted = AddressOf Me.OnCloseSessionOperationCompleted
            End If
            ' Completion goes to OnCloseSessionOperationCompleted.
            Me.InvokeAsync("CloseSession", New Object() {sessionId}, Me.CloseSessionOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseSessionOperationCompleted(ByVal arg As Object)
            ' Skipped when no handler listens to CloseSessionCompleted.
            If (Not (Me.CloseSessionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no return value there is nothing to wrap, so the plain
                ' AsyncCompletedEventArgs carries only Error, Cancelled and UserState.
                RaiseEvent CloseSessionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenProject", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenProject(ByVal sessionId As Integer, ByVal projectNameOrGuid As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' Sends sessionId then projectNameOrGuid; the string goes out as given, and this code
            ' neither parses nor checks it.
            Dim results() As Object = Me.Invoke("OpenProject", New Object() {sessionId, projectNameOrGuid})
            ' Read from the "return" element; a Nothing slot converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginOpenProject(ByVal sessionId As Integer, ByVal projectNameOrGuid As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches OpenProject.
            Return Me.BeginInvoke("OpenProject", New Object() {sessionId, projectNameOrGuid}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndOpenProject(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Rethrows failures of the call begun by BeginOpenProject.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same 0-for-Nothing conversion as the synchronous call.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub OpenProjectAsync(ByVal sessionId As Integer, ByVal projectNameOrGuid As String)
            ' Forwards with no user state.
            Me.OpenProjectAsync(sessionId, projectNameOrGuid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub OpenProjectAsync(ByVal sessionId As Integer, ByVal projectNameOrGuid As String, ByVal userState As Object)
            ' Cached delegate for OpenProject completions.
            If (Me.OpenProjectOperationCompleted Is Nothing) Then
                Me.OpenProjectOperationCompleted = AddressOf Me.OnOpenProjectOperationCompleted
            End If
            ' Both arguments are captured now; the result arrives through OpenProjectCompleted.
            Me.InvokeAsync("OpenProject", New Object() {sessionId, projectNameOrGuid}, Me.OpenProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpenProjectOperationCompleted(ByVal arg As Object)
            ' Nothing is built without an OpenProjectCompleted handler.
            If (Not (Me.OpenProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) holds the integer return value.
                RaiseEvent OpenProjectCompleted(Me, New OpenProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseProject", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CloseProject(ByVal sessionId As Integer, ByVal projectId As Integer)
            ' Sends sessionId then projectId. Like CloseSession it returns nothing and reports
            ' failure only by throwing.
            Me.Invoke("CloseProject", New Object() {sessionId, projectId})
        End Sub
        
        '''<remarks/>
        Public Function BeginCloseProject(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' EndCloseProject must be called with this IAsyncResult to finish the call.
            Return Me.BeginInvoke("CloseProject", New Object() {sessionId, projectId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndCloseProject(ByVal asyncResult As System.IAsyncResult)
            ' Completes the call and rethrows any fault; there is no value to return.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseProjectAsync(ByVal sessionId As Integer, ByVal projectId As Integer)
            ' Forwards with userState Nothing.
            Me.CloseProjectAsync(sessionId, projectId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CloseProjectAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal userState As Object)
            ' Cached delegate for CloseProject completions.
            If (Me.CloseProjectOperationCompleted Is Nothing) Then
                Me.CloseProjectOperationCompleted = AddressOf Me.OnCloseProjectOperationCompleted
            End If
            ' Completion goes to OnCloseProjectOperationCompleted.
            Me.InvokeAsync("CloseProject", New Object() {sessionId, projectId}, Me.CloseProjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseProjectOperationCompleted(ByVal arg As Object)
            ' Skipped without a CloseProjectCompleted handler.
            If (Not (Me.CloseProjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As for CloseSession, only Error, Cancelled and UserState are reported.
                RaiseEvent CloseProjectCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypes", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatchTypes(ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("batchTypes", IsNullable:=True), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> BatchType()
            ' Sends projectId and reads the "batchTypes" array into BatchType objects.
            Dim results() As Object = Me.Invoke("GetBatchTypes", New Object() {projectId})
            ' A nil "batchTypes" element comes back as Nothing, an empty one as a zero-length
            ' array.
            Return CType(results(0),BatchType())
        End Function
        
        '''<remarks/>
        Public Function BeginGetBatchTypes(ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single argument as GetBatchTypes.
            Return Me.BeginInvoke("GetBatchTypes", New Object() {projectId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetBatchTypes(ByVal asyncResult As System.IAsyncResult) As BatchType()
            ' Rethrows failures of the call begun by BeginGetBatchTypes.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),BatchType())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBatchTypesAsync(ByVal projectId As Integer)
            ' Forwards with no user state.
            Me.GetBatchTypesAsync(projectId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetBatchTypesAsync(ByVal projectId As Integer, ByVal userState As Object)
            ' Cached delegate for GetBatchTypes completions, built on first use.
            If (Me.GetBatchTypesOperationCompleted Is Nothing) Then
                Me.GetBatchTypesOperationCompleted = AddressOf Me.OnGetBatchTypesOperationCompleted
            End If
            ' The answer goes to OnGetBatchTypesOperationCompleted.
            Me.InvokeAsync("GetBatchTypes", New Object() {projectId}, Me.GetBatchTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchTypesOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a GetBatchTypesCompleted handler.
            If (Not (Me.GetBatchTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results(0) carries the BatchType array or Nothing; Error is set on failure.
                RaiseEvent GetBatchTypesCompleted(Me, New GetBatchTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
