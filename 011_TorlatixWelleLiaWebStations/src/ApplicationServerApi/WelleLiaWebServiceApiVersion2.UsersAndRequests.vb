' Exposes the SOAP service's user, request, queue, batch and task operations as client calls
' through the SoapHttpClientProtocol base class. Most operations have a synchronous method
' carrying the SOAP attribute, a Begin/End pair for the IAsyncResult pattern, two ...Async
' overloads for the event-based pattern, and a private completion handler. Every form passes the
' same operation-name string and a positional argument array in signature order to the base class.
' The base class uses that name to find the attributed method that describes the message. Results
' return as an object array that each method casts: the return value first, then out parameters.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion handler for the event-based SetSettingValue call. The operation returns
        ''' nothing, so only the error, the cancellation flag and the caller's user state are
        ''' forwarded, in a plain AsyncCompletedEventArgs.
        ''' </summary>
        Private Sub OnSetSettingValueOperationCompleted(ByVal arg As Object)
            ' SetSettingValueCompletedEvent is the hidden backing delegate of the
            ' SetSettingValueCompleted event. With no handler attached the completion is dropped,
            ' and so is any exception it carries in Error.
            If (Not (Me.SetSettingValueCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs typed as Object, so
                ' this cast matches what the base class supplies.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetSettingValueCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute gives the SOAP action and sends the parameters as literal elements wrapped
        ''' in an element named after the operation. The return value is read from an element named
        ''' userId. The base class finds this attribute through the name string passed to Invoke, so
        ''' that string has to keep matching this method's name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#FindUser", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FindUser(ByVal userLogin As String) As <System.Xml.Serialization.XmlElementAttribute("userId")> Integer
            ' Blocks until the reply arrives. A SOAP fault or transport failure is thrown from
            ' Invoke, not returned. The array holds the arguments in signature order, here only
            ' userLogin.
            Dim results() As Object = Me.Invoke("FindUser", New Object() {userLogin})
            ' There are no out parameters, so slot 0, the deserialized userId element, is the only
            ' value to read.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts the same FindUser exchange without blocking. The returned IAsyncResult has to be
        ''' passed to EndFindUser to get the userId or the error.
        ''' </summary>
        Public Function BeginFindUser(ByVal userLogin As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FindUser", New Object() {userLogin}, callback, asyncState)
        End Function
        
        Public Function EndFindUser(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke waits if the exchange is still running and rethrows any failure from it,
            ' so the cast below only runs on a successful reply.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so handlers cannot tell apart completions of several
        ''' state-less FindUser calls by UserState.
        ''' </summary>
        Public Overloads Sub FindUserAsync(ByVal userLogin As String)
            Me.FindUserAsync(userLogin, Nothing)
        End Sub
        
        Public Overloads Sub FindUserAsync(ByVal userLogin As String, ByVal userState As Object)
            ' The SendOrPostCallback field is created on first use and then reused, so every
            ' event-based FindUser call on this instance completes through the same handler.
            If (Me.FindUserOperationCompleted Is Nothing) Then
                Me.FindUserOperationCompleted = AddressOf Me.OnFindUserOperationCompleted
            End If
            ' Returns at once. The base class later runs the callback through the synchronization
            ' context captured when this call started, passing the results or the error.
            Me.InvokeAsync("FindUser", New Object() {userLogin}, Me.FindUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for FindUserAsync. It passes the whole Results array, together with
        ''' Error, Cancelled and UserState, to FindUserCompletedEventArgs, and raises the event only
        ''' when it has a subscriber.
        ''' </summary>
        Private Sub OnFindUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.FindUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FindUserCompleted(Me, New FindUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' AddUserIfNotExist has no parameters, so its wrapped request element is empty, and the
        ''' caller has no argument that picks which user is checked or added. The reply's userId
        ''' element is returned as an Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddUserIfNotExist", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddUserIfNotExist() As <System.Xml.Serialization.XmlElementAttribute("userId")> Integer
            ' New Object(-1) {} has an upper bound of -1, which makes an array with zero elements,
            ' matching the empty parameter list.
            Dim results() As Object = Me.Invoke("AddUserIfNotExist", New Object(-1) {})
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' The Begin form also sends an empty argument array. The caller's callback and asyncState
        ''' are passed straight through to BeginInvoke.
        ''' </summary>
        Public Function BeginAddUserIfNotExist(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AddUserIfNotExist", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Finishes the call that BeginAddUserIfNotExist started and casts slot 0 of the reply to
        ''' the userId Integer. Any failure is rethrown here.
        ''' </summary>
        Public Function EndAddUserIfNotExist(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Parameterless overload that forwards Nothing as the user state.
        ''' </summary>
        Public Overloads Sub AddUserIfNotExistAsync()
            Me.AddUserIfNotExistAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is created lazily, as for the other operations, before the
        ''' empty-argument exchange is queued.
        ''' </summary>
        Public Overloads Sub AddUserIfNotExistAsync(ByVal userState As Object)
            If (Me.AddUserIfNotExistOperationCompleted Is Nothing) Then
                Me.AddUserIfNotExistOperationCompleted = AddressOf Me.OnAddUserIfNotExistOperationCompleted
            End If
            Me.InvokeAsync("AddUserIfNotExist", New Object(-1) {}, Me.AddUserIfNotExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the whole result array to AddUserIfNotExistCompletedEventArgs. Nothing is
        ''' raised when no handler is attached.
        ''' </summary>
        Private Sub OnAddUserIfNotExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddUserIfNotExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUserIfNotExistCompleted(Me, New AddUserIfNotExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetUser returns two values: the Boolean in the return element, and the user element
        ''' bound to the ByRef parameter. OutAttribute keeps user out of the request, which is why
        ''' the array sent below holds only userId.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUser", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUser(ByVal userId As Integer, <System.Runtime.InteropServices.OutAttribute()> ByRef user As User) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Reply slots follow the signature, with the return value first and the out parameter
            ' second. A reply with a true result and a user record gives results = {True,
            ' userObject}.
            Dim results() As Object = Me.Invoke("GetUser", New Object() {userId})
            ' The out parameter is assigned before the Boolean is returned, so user is set
            ' whatever the result is. It is Nothing when the reply held no user element.
            user = CType(results(1),User)
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginGetUser(ByVal userId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUser", New Object() {userId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The End form takes the same Out ByRef parameter and fills it from slot 1 before
        ''' returning slot 0, the same way the synchronous form does.
        ''' </summary>
        Public Function EndGetUser(ByVal asyncResult As System.IAsyncResult, <System.Runtime.InteropServices.OutAttribute()> ByRef user As User) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            user = CType(results(1),User)
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub GetUserAsync(ByVal userId As Integer)
            Me.GetUserAsync(userId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Only userId is sent. Both reply values reach subscribers through
        ''' GetUserCompletedEventArgs, which receives the full Results array.
        ''' </summary>
        Public Overloads Sub GetUserAsync(ByVal userId As Integer, ByVal userState As Object)
            If (Me.GetUserOperationCompleted Is Nothing) Then
                Me.GetUserOperationCompleted = AddressOf Me.OnGetUserOperationCompleted
            End If
            Me.InvokeAsync("GetUser", New Object() {userId}, Me.GetUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserCompleted(Me, New GetUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetUsers sends no arguments and returns the UserList deserialized from the return
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUsers", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUsers() As <System.Xml.Serialization.XmlElementAttribute("return")> UserList
            ' An empty argument array is used because GetUsers has no parameters. Slot 0 holds the
            ' UserList.
            Dim results() As Object = Me.Invoke("GetUsers", New Object(-1) {})
            Return CType(results(0),UserList)
        End Function
        
        Public Function BeginGetUsers(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUsers", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndGetUsers(ByVal asyncResult As System.IAsyncResult) As UserList
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),UserList)
        End Function
        
        Public Overloads Sub GetUsersAsync()
            Me.GetUsersAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates the completion callback once, then queues the argument-less GetUsers
        ''' exchange with the caller's state.
        ''' </summary>
        Public Overloads Sub GetUsersAsync(ByVal userState As Object)
            If (Me.GetUsersOperationCompleted Is Nothing) Then
                Me.GetUsersOperationCompleted = AddressOf Me.OnGetUsersOperationCompleted
            End If
            Me.InvokeAsync("GetUsers", New Object(-1) {}, Me.GetUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUsersCompleted(Me, New GetUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The three integers go out in signature order, and the wrapped style names each element
        ''' after its parameter. GetAvailableUsers(5, 2, 7) therefore sends projectId 5, batchTypeId
        ''' 2 and stageExternalId 7. Swapping array items would send each value under the wrong
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableUsers", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableUsers(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageExternalId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> UserList
            Dim results() As Object = Me.Invoke("GetAvailableUsers", New Object() {projectId, batchTypeId, stageExternalId})
            Return CType(results(0),UserList)
        End Function
        
        ''' <summary>
        ''' The Begin form builds the argument array in the same order as the synchronous call, so
        ''' both forms serialize identically.
        ''' </summary>
        Public Function BeginGetAvailableUsers(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageExternalId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableUsers", New Object() {projectId, batchTypeId, stageExternalId}, callback, asyncState)
        End Function
        
        Public Function EndGetAvailableUsers(ByVal asyncResult As System.IAsyncResult) As UserList
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),UserList)
        End Function
        
        Public Overloads Sub GetAvailableUsersAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageExternalId As Integer)
            Me.GetAvailableUsersAsync(projectId, batchTypeId, stageExternalId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The four-argument overload is where the other GetAvailableUsersAsync overload ends up.
        ''' It keeps the same projectId, batchTypeId, stageExternalId order.
        ''' </summary>
        Public Overloads Sub GetAvailableUsersAsync(ByVal projectId As Integer, ByVal batchTypeId As Integer, ByVal stageExternalId As Integer, ByVal userState As Object)
            If (Me.GetAvailableUsersOperationCompleted Is Nothing) Then
                Me.GetAvailableUsersOperationCompleted = AddressOf Me.OnGetAvailableUsersOperationCompleted
            End If
            Me.InvokeAsync("GetAvailableUsers", New Object() {projectId, batchTypeId, stageExternalId}, Me.GetAvailableUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAvailableUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableUsersCompleted(Me, New GetAvailableUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CreateRequest serializes the whole ServerRequest object into the request body and
        ''' returns the Integer from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateRequest", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateRequest(ByVal request As ServerRequest) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("CreateRequest", New Object() {request})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginCreateRequest(ByVal request As ServerRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CreateRequest", New Object() {request}, callback, asyncState)
        End Function
        
        Public Function EndCreateRequest(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub CreateRequestAsync(ByVal request As ServerRequest)
            Me.CreateRequestAsync(request, Nothing)
        End Sub
        
        ''' <summary>
        ''' The request object is placed in the argument array by reference when the call is queued.
        ''' It is serialized when the exchange runs.
        ''' </summary>
        Public Overloads Sub CreateRequestAsync(ByVal request As ServerRequest, ByVal userState As Object)
            If (Me.CreateRequestOperationCompleted Is Nothing) Then
                Me.CreateRequestOperationCompleted = AddressOf Me.OnCreateRequestOperationCompleted
            End If
            Me.InvokeAsync("CreateRequest", New Object() {request}, Me.CreateRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateRequestCompleted(Me, New CreateRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DeleteRequest returns nothing, but it is still a request/response exchange: Invoke waits
        ''' for the reply and throws on a fault. The result array it returns is ignored.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteRequest", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub DeleteRequest(ByVal requestId As Integer, ByVal sessionId As Integer)
            ' The argument order requestId, then sessionId, has to match the signature. Both are
            ' Integers, so swapping them would still compile but send each value under the other
            ' element.
            Me.Invoke("DeleteRequest", New Object() {requestId, sessionId})
        End Sub
        
        Public Function BeginDeleteRequest(ByVal requestId As Integer, ByVal sessionId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteRequest", New Object() {requestId, sessionId}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Only finishes the call and rethrows any failure. There is no return value to read.
        ''' </summary>
        Public Sub EndDeleteRequest(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub DeleteRequestAsync(ByVal requestId As Integer, ByVal sessionId As Integer)
            Me.DeleteRequestAsync(requestId, sessionId, Nothing)
        End Sub
        
        Public Overloads Sub DeleteRequestAsync(ByVal requestId As Integer, ByVal sessionId As Integer, ByVal userState As Object)
            If (Me.DeleteRequestOperationCompleted Is Nothing) Then
                Me.DeleteRequestOperationCompleted = AddressOf Me.OnDeleteRequestOperationCompleted
            End If
            Me.InvokeAsync("DeleteRequest", New Object() {requestId, sessionId}, Me.DeleteRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' DeleteRequest has no result, so the plain AsyncCompletedEventArgs is enough and no
        ''' Results array is passed on.
        ''' </summary>
        Private Sub OnDeleteRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteRequestCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetRequestStatus sends a single requestId and returns the Integer from the return
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRequestStatus", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRequestStatus(ByVal requestId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("GetRequestStatus", New Object() {requestId})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginGetRequestStatus(ByVal requestId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRequestStatus", New Object() {requestId}, callback, asyncState)
        End Function
        
        Public Function EndGetRequestStatus(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetRequestStatusAsync(ByVal requestId As Integer)
            Me.GetRequestStatusAsync(requestId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The completion callback is created on first use and shared by all GetRequestStatusAsync
        ''' calls on this proxy.
        ''' </summary>
        Public Overloads Sub GetRequestStatusAsync(ByVal requestId As Integer, ByVal userState As Object)
            If (Me.GetRequestStatusOperationCompleted Is Nothing) Then
                Me.GetRequestStatusOperationCompleted = AddressOf Me.OnGetRequestStatusOperationCompleted
            End If
            Me.InvokeAsync("GetRequestStatus", New Object() {requestId}, Me.GetRequestStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRequestStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRequestStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRequestStatusCompleted(Me, New GetRequestStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SetRequestStatus sends requestId and then status, both Integers, and returns nothing. As
        ''' with DeleteRequest, a fault is still thrown from Invoke.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetRequestStatus", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SetRequestStatus(ByVal requestId As Integer, ByVal status As Integer)
            Me.Invoke("SetRequestStatus", New Object() {requestId, status})
        End Sub
        
        Public Function BeginSetRequestStatus(ByVal requestId As Integer, ByVal status As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetRequestStatus", New Object() {requestId, status}, callback, asyncState)
        End Function
        
        Public Sub EndSetRequestStatus(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub SetRequestStatusAsync(ByVal requestId As Integer, ByVal status As Integer)
            Me.SetRequestStatusAsync(requestId, status, Nothing)
        End Sub
        
        Public Overloads Sub SetRequestStatusAsync(ByVal requestId As Integer, ByVal status As Integer, ByVal userState As Object)
            If (Me.SetRequestStatusOperationCompleted Is Nothing) Then
                Me.SetRequestStatusOperationCompleted = AddressOf Me.OnSetRequestStatusOperationCompleted
            End If
            ' Arguments are queued in signature order. Completion goes through a plain
            ' AsyncCompletedEventArgs, because there is no result.
            Me.InvokeAsync("SetRequestStatus", New Object() {requestId, status}, Me.SetRequestStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetRequestStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRequestStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetRequestStatusCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The result array comes back in a requests element marked nillable, so a nil element is
        ''' read as Nothing rather than an empty array. Items are non-nillable. A caller that
        ''' iterates the result has to handle Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRequests", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRequests(ByVal batchId As Integer, ByVal taskId As Integer, ByVal sessionId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("requests", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> ServerRequest()
            ' Argument order is batchId, taskId, sessionId, matching the signature. Slot 0 holds
            ' the deserialized ServerRequest array or Nothing.
            Dim results() As Object = Me.Invoke("GetRequests", New Object() {batchId, taskId, sessionId})
            Return CType(results(0),ServerRequest())
        End Function
        
        Public Function BeginGetRequests(ByVal batchId As Integer, ByVal taskId As Integer, ByVal sessionId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetRequests", New Object() {batchId, taskId, sessionId}, callback, asyncState)
        End Function
        
        Public Function EndGetRequests(ByVal asyncResult As System.IAsyncResult) As ServerRequest()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),ServerRequest())
        End Function
        
        Public Overloads Sub GetRequestsAsync(ByVal batchId As Integer, ByVal taskId As Integer, ByVal sessionId As Integer)
            Me.GetRequestsAsync(batchId, taskId, sessionId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The three filter arguments are queued in the same order as the synchronous form.
        ''' GetRequestsCompletedEventArgs receives the full Results array.
        ''' </summary>
        Public Overloads Sub GetRequestsAsync(ByVal batchId As Integer, ByVal taskId As Integer, ByVal sessionId As Integer, ByVal userState As Object)
            If (Me.GetRequestsOperationCompleted Is Nothing) Then
                Me.GetRequestsOperationCompleted = AddressOf Me.OnGetRequestsOperationCompleted
            End If
            Me.InvokeAsync("GetRequests", New Object() {batchId, taskId, sessionId}, Me.GetRequestsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRequestsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRequestsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRequestsCompleted(Me, New GetRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetAvailableQueues sends sessionId and then projectId, and reads the Queue array from a
        ''' nillable queueInfo element. A nil reply therefore becomes Nothing and not an empty
        ''' array.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableQueues", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAvailableQueues(ByVal sessionId As Integer, ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute("queueInfo", IsNullable:=true)> Queue()
            Dim results() As Object = Me.Invoke("GetAvailableQueues", New Object() {sessionId, projectId})
            Return CType(results(0),Queue())
        End Function
        
        Public Function BeginGetAvailableQueues(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetAvailableQueues", New Object() {sessionId, projectId}, callback, asyncState)
        End Function
        
        Public Function EndGetAvailableQueues(ByVal asyncResult As System.IAsyncResult) As Queue()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Queue())
        End Function
        
        Public Overloads Sub GetAvailableQueuesAsync(ByVal sessionId As Integer, ByVal projectId As Integer)
            Me.GetAvailableQueuesAsync(sessionId, projectId, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is created lazily and then reused. sessionId comes before projectId here,
        ''' which is the reverse of GetBatchesExt.
        ''' </summary>
        Public Overloads Sub GetAvailableQueuesAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal userState As Object)
            If (Me.GetAvailableQueuesOperationCompleted Is Nothing) Then
                Me.GetAvailableQueuesOperationCompleted = AddressOf Me.OnGetAvailableQueuesOperationCompleted
            End If
            Me.InvokeAsync("GetAvailableQueues", New Object() {sessionId, projectId}, Me.GetAvailableQueuesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAvailableQueuesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAvailableQueuesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAvailableQueuesCompleted(Me, New GetAvailableQueuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' AddNewBatchExt sends sessionId, projectId, the serialized Batch object and ownerId in
        ''' that order, and returns the Integer from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewBatchExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewBatchExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal ownerId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            Dim results() As Object = Me.Invoke("AddNewBatchExt", New Object() {sessionId, projectId, batch, ownerId})
            Return CType(results(0),Integer)
        End Function
        
        Public Function BeginAddNewBatchExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal ownerId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AddNewBatchExt", New Object() {sessionId, projectId, batch, ownerId}, callback, asyncState)
        End Function
        
        Public Function EndAddNewBatchExt(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub AddNewBatchExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal ownerId As Integer)
            Me.AddNewBatchExtAsync(sessionId, projectId, batch, ownerId, Nothing)
        End Sub
        
        ''' <summary>
        ''' All four arguments, including the Batch reference, are placed in the array when the call
        ''' is queued. The handler forwards the whole Results array to
        ''' AddNewBatchExtCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub AddNewBatchExtAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal ownerId As Integer, ByVal userState As Object)
            If (Me.AddNewBatchExtOperationCompleted Is Nothing) Then
                Me.AddNewBatchExtOperationCompleted = AddressOf Me.OnAddNewBatchExtOperationCompleted
            End If
            Me.InvokeAsync("AddNewBatchExt", New Object() {sessionId, projectId, batch, ownerId}, Me.AddNewBatchExtOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewBatchExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewBatchExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddNewBatchExtCompleted(Me, New AddNewBatchExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetBatchesExt takes projectId before sessionId, unlike GetAvailableQueues, and sends the
        ''' Boolean as its own element. The batches wrapper is nillable, so the result can be
        ''' Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchesExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatchesExt(ByVal projectId As Integer, ByVal sessionId As Integer, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlArrayAttribute("batches", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Batch()
            Dim results() As Object = Me.Invoke("GetBatchesExt", New Object() {projectId, sessionId, onlyPrivateBatches})
            Return CType(results(0),Batch())
        End Function
        
        Public Function BeginGetBatchesExt(ByVal projectId As Integer, ByVal sessionId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetBatchesExt", New Object() {projectId, sessionId, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        Public Function EndGetBatchesExt(ByVal asyncResult As System.IAsyncResult) As Batch()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Batch())
        End Function
        
        Public Overloads Sub GetBatchesExtAsync(ByVal projectId As Integer, ByVal sessionId As Integer, ByVal onlyPrivateBatches As Boolean)
            Me.GetBatchesExtAsync(projectId, sessionId, onlyPrivateBatches, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Boolean filter is boxed into the argument array together with the two Integers, in
        ''' the same order as the synchronous form.
        ''' </summary>
        Public Overloads Sub GetBatchesExtAsync(ByVal projectId As Integer, ByVal sessionId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetBatchesExtOperationCompleted Is Nothing) Then
                Me.GetBatchesExtOperationCompleted = AddressOf Me.OnGetBatchesExtOperationCompleted
            End If
            Me.InvokeAsync("GetBatchesExt", New Object() {projectId, sessionId, onlyPrivateBatches}, Me.GetBatchesExtOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchesExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBatchesExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBatchesExtCompleted(Me, New GetBatchesExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetTaskExt sends five values: the session, project and stage-type Integers, then the two
        ''' Boolean filters. It returns the Integer from the return element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskExt", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTaskExt(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal stageType As Integer, ByVal onlyPreprocessedTasks As Boolean, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The two Booleans sit side by side in the array, so their order has to match the
            ' signature. Swapping them compiles but sends each flag under the other's element.
            Dim results() As Object = Me.Invoke("GetTaskExt", New Object() {sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches})
            ' Slot 0 holds the returned Integer. Any fault was already thrown by Invoke, so this
            ' cast only runs on a successful reply.
            Return CType(results(0),Integer)
        End Function
        
    End Class
    
End Namespace
