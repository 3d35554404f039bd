' Wraps a remote SOAP authentication service so callers can fetch, create, find and update users,
' change and validate passwords, list permission requests and role permissions, file a permission
' request, ask whether a password reset is due, and check the service's database link. Each
' operation comes in three forms: a blocking call, a Begin/End pair built on IAsyncResult, and an
' event-based form whose result arrives through a matching Completed event. Every form packs its
' parameters into an object array in declaration order and hands it, with the operation name, to
' the base protocol class. The base class serializes the request, posts it to Url, and returns the
' reply elements, of which element 0 is the value that gets cast. For the event form, subscribe to
' the event before calling the Async method, and call each End method only with the IAsyncResult
' returned by the matching Begin method.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AuthServiceApi
    
    ''' <summary>
    ''' These attributes fix the binding name and the XML namespace of every SOAP message. The two
    ''' XmlInclude entries tell the serializer up front about the PermissionRequestInfo and
    ''' RolePermissionInfo array types, which otherwise appear only as return values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WelleLiaAuthServiceSoap", [Namespace]:="urn:WelleLiaAuthService"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(PermissionRequestInfo())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RolePermissionInfo()))>  _
    Public Class WelleLiaAuthService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each OperationCompleted field caches the callback that one event-based operation passes
        ''' to InvokeAsync. It stays Nothing until that operation's Async method first runs, and the
        ''' same delegate is reused for every later call, so no new delegate is allocated per
        ''' request.
        ''' </summary>
        Private GetUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FindUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ChangePasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ValidateUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserRequestsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserPermissionsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreatePermissionRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UserNeedToResetPasswordOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsDatabaseConnectedOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor must run first, because Url is a property of the base protocol
            ' class that is set just below.
            MyBase.New
            ' AppSettings returns Nothing when the key is absent from the configuration file,
            ' which is what the following test checks.
            Dim urlSetting As String = System.Configuration.ConfigurationManager.AppSettings("Torlatix.WelleLia.WebStations.AuthServiceApi.AuthService")
            ' Only a missing key triggers the fallback; any value that is present is assigned to
            ' Url exactly as written, with no format check.
            If (Not (urlSetting) Is Nothing) Then
                Me.Url = CType(urlSetting,String)
            Else
                ' This fixed endpoint is used whenever configuration supplies nothing, so a
                ' deployment that omits the setting silently talks to this address.
                Me.Url = "http://localhost:80/wellelia10/server/AuthService.dll?Handler=AuthService"
            End If
        End Sub
        
        '''<remarks/>
        Public Event GetUserCompleted As GetUserCompletedEventHandler
        
        '''<remarks/>
        Public Event CreateUserCompleted As CreateUserCompletedEventHandler
        
        '''<remarks/>
        Public Event FindUserCompleted As FindUserCompletedEventHandler
        
        '''<remarks/>
        Public Event UpdateUserCompleted As UpdateUserCompletedEventHandler
        
        '''<remarks/>
        Public Event ChangePasswordCompleted As ChangePasswordCompletedEventHandler
        
        '''<remarks/>
        Public Event ValidateUserCompleted As ValidateUserCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserRequestsCompleted As GetUserRequestsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetUserPermissionsCompleted As GetUserPermissionsCompletedEventHandler
        
        '''<remarks/>
        Public Event CreatePermissionRequestCompleted As CreatePermissionRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event UserNeedToResetPasswordCompleted As UserNeedToResetPasswordCompletedEventHandler
        
        '''<remarks/>
        Public Event IsDatabaseConnectedCompleted As IsDatabaseConnectedCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUser", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUser(ByVal userName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> UserInfo
            ' Invoke finds the SoapDocumentMethodAttribute on the method named "GetUser" to build
            ' a wrapped, literal request, sends it to Url, and blocks until the reply arrives. A
            ' SOAP fault or transport failure comes back as an exception thrown from here, not as
            ' a return value.
            Dim results() As Object = Me.Invoke("GetUser", New Object() {userName})
            ' The reply's "return" element is deserialized into a UserInfo. If the reply carries
            ' no such element, results(0) is Nothing and so is the value returned.
            Return CType(results(0),UserInfo)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUser(ByVal userName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Returns at once. The request runs in the background, callback is invoked when it
            ' finishes, and asyncState comes back on the IAsyncResult for the caller's own use.
            Return Me.BeginInvoke("GetUser", New Object() {userName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUser(ByVal asyncResult As System.IAsyncResult) As UserInfo
            ' EndInvoke waits if the call is still running, and rethrows any fault the call
            ' produced. It must receive the IAsyncResult from BeginGetUser, not from another
            ' operation.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),UserInfo)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserAsync(ByVal userName As String)
            ' Passes Nothing as userState, so completion handlers receive no caller-supplied token
            ' to tell overlapping GetUser calls apart.
            Me.GetUserAsync(userName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserAsync(ByVal userName As String, ByVal userState As Object)
            ' Creates the completion delegate only on first use and keeps it in the field for
            ' later calls.
            If (Me.GetUserOperationCompleted Is Nothing) Then
                Me.GetUserOperationCompleted = AddressOf Me.OnGetUserOperationCompleted
            End If
            ' InvokeAsync records the caller's synchronization context and later posts completion
            ' to OnGetUserOperationCompleted there. With a UI context, the GetUserCompleted event
            ' therefore fires on the thread that started the call.
            Me.InvokeAsync("GetUser", New Object() {userName}, Me.GetUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserOperationCompleted(ByVal arg As Object)
            ' The base class always hands its completion callback an InvokeCompletedEventArgs, so
            ' this cast matches what InvokeAsync supplies.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Repackages the raw result array, error, cancel flag and user state into the
            ' operation's own event argument type. If no handler is attached, RaiseEvent does
            ' nothing and the result is dropped.
            RaiseEvent GetUserCompleted(Me, New GetUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateUser", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateUser(ByVal userName As String, ByVal fullName As String, ByVal password As String, ByVal email As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The four values go in the same order as the parameters, because the base class pairs
            ' array positions with the method's parameter list when it writes the request.
            Dim results() As Object = Me.Invoke("CreateUser", New Object() {userName, fullName, password, email})
            ' The integer comes straight from the service's "return" element. Its meaning is
            ' defined by the service, and this proxy does not interpret it.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginCreateUser(ByVal userName As String, ByVal fullName As String, ByVal password As String, ByVal email As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument order as the blocking CreateUser, with callback and asyncState passed
            ' through to the base class.
            Return Me.BeginInvoke("CreateUser", New Object() {userName, fullName, password, email}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCreateUser(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Converting a missing element with CType to Integer yields 0, so a reply without a
            ' "return" value reads as 0 instead of failing here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateUserAsync(ByVal userName As String, ByVal fullName As String, ByVal password As String, ByVal email As String)
            ' Forwards to the overload below with Nothing as userState.
            Me.CreateUserAsync(userName, fullName, password, email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateUserAsync(ByVal userName As String, ByVal fullName As String, ByVal password As String, ByVal email As String, ByVal userState As Object)
            ' The delegate is created once and reused by every later CreateUserAsync call on this
            ' instance.
            If (Me.CreateUserOperationCompleted Is Nothing) Then
                Me.CreateUserOperationCompleted = AddressOf Me.OnCreateUserOperationCompleted
            End If
            ' The request is sent in the background. The result reaches subscribers through
            ' CreateUserCompleted via OnCreateUserOperationCompleted.
            Me.InvokeAsync("CreateUser", New Object() {userName, fullName, password, email}, Me.CreateUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on the context captured by InvokeAsync and turns the base class's completion data
        ''' into the CreateUser event.
        ''' </summary>
        Private Sub OnCreateUserOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CreateUserCompleted(Me, New CreateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#FindUser", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FindUser(ByVal userName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' FindUser sends only the user name and returns the integer from the "return" element.
            ' What values it can take is decided by the service.
            Dim results() As Object = Me.Invoke("FindUser", New Object() {userName})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginFindUser(ByVal userName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("FindUser", New Object() {userName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndFindUser(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As in EndCreateUser, a missing return element converts to 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FindUserAsync(ByVal userName As String)
            ' Forwards to the overload below with no user state.
            Me.FindUserAsync(userName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FindUserAsync(ByVal userName As String, ByVal userState As Object)
            If (Me.FindUserOperationCompleted Is Nothing) Then
                Me.FindUserOperationCompleted = AddressOf Me.OnFindUserOperationCompleted
            End If
            ' Completion flows through OnFindUserOperationCompleted to the FindUserCompleted
            ' event.
            Me.InvokeAsync("FindUser", New Object() {userName}, Me.FindUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnFindUserOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results are passed along so the typed event arguments can expose the integer to
            ' handlers.
            RaiseEvent FindUserCompleted(Me, New FindUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateUser", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateUser(ByVal userId As Integer, ByVal userName As String, ByVal fullName As String, ByVal email As String)
            ' UpdateUser has no return value, so the result array from Invoke is discarded.
            ' Success shows only as the absence of an exception. userId goes first, matching the
            ' parameter order.
            Me.Invoke("UpdateUser", New Object() {userId, userName, fullName, email})
        End Sub
        
        '''<remarks/>
        Public Function BeginUpdateUser(ByVal userId As Integer, ByVal userName As String, ByVal fullName As String, ByVal email As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Argument order matches UpdateUser. Only EndUpdateUser can report whether the update
            ' failed.
            Return Me.BeginInvoke("UpdateUser", New Object() {userId, userName, fullName, email}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndUpdateUser(ByVal asyncResult As System.IAsyncResult)
            ' Even with no result to read, this call is what rethrows any fault from the request,
            ' so skipping it hides failures.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateUserAsync(ByVal userId As Integer, ByVal userName As String, ByVal fullName As String, ByVal email As String)
            ' Forwards to the overload below with Nothing as userState.
            Me.UpdateUserAsync(userId, userName, fullName, email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateUserAsync(ByVal userId As Integer, ByVal userName As String, ByVal fullName As String, ByVal email As String, ByVal userState As Object)
            If (Me.UpdateUserOperationCompleted Is Nothing) Then
                Me.UpdateUserOperationCompleted = AddressOf Me.OnUpdateUserOperationCompleted
            End If
            ' Completion goes to OnUpdateUserOperationCompleted, which raises UpdateUserCompleted.
            Me.InvokeAsync("UpdateUser", New Object() {userId, userName, fullName, email}, Me.UpdateUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateUserOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Because the operation returns nothing, the plain AsyncCompletedEventArgs is used and
            ' invokeArgs.Results is not passed on. Handlers can inspect only Error, Cancelled and
            ' UserState.
            RaiseEvent UpdateUserCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ChangePassword", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ChangePassword(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' The old and new passwords are sent in this order, together with the user name. The
            ' Boolean reply comes from the service, and the proxy performs no checks of its own.
            Dim results() As Object = Me.Invoke("ChangePassword", New Object() {userName, oldPassword, newPassword})
            ' CType of Nothing to Boolean gives False, so a reply missing its "return" element
            ' reads the same as a refusal.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginChangePassword(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ChangePassword", New Object() {userName, oldPassword, newPassword}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndChangePassword(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' A missing element likewise converts to False here.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangePasswordAsync(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String)
            ' Forwards to the overload below with Nothing as userState.
            Me.ChangePasswordAsync(userName, oldPassword, newPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangePasswordAsync(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String, ByVal userState As Object)
            If (Me.ChangePasswordOperationCompleted Is Nothing) Then
                Me.ChangePasswordOperationCompleted = AddressOf Me.OnChangePasswordOperationCompleted
            End If
            ' Completion is routed through OnChangePasswordOperationCompleted to the
            ' ChangePasswordCompleted event.
            Me.InvokeAsync("ChangePassword", New Object() {userName, oldPassword, newPassword}, Me.ChangePasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnChangePasswordOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ChangePasswordCompleted(Me, New ChangePasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ValidateUser", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUser(ByVal userName As String, ByVal passwordHash As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' The second argument is sent exactly as the caller passes it. Any hashing or encoding
            ' expected by the service must be done before this call.
            Dim results() As Object = Me.Invoke("ValidateUser", New Object() {userName, passwordHash})
            ' A True or False verdict from the service. A missing element converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginValidateUser(ByVal userName As String, ByVal passwordHash As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same two arguments as ValidateUser, in the same order.
            Return Me.BeginInvoke("ValidateUser", New Object() {userName, passwordHash}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndValidateUser(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateUserAsync(ByVal userName As String, ByVal passwordHash As String)
            ' Forwards to the overload below with no user state.
            Me.ValidateUserAsync(userName, passwordHash, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateUserAsync(ByVal userName As String, ByVal passwordHash As String, ByVal userState As Object)
            If (Me.ValidateUserOperationCompleted Is Nothing) Then
                Me.ValidateUserOperationCompleted = AddressOf Me.OnValidateUserOperationCompleted
            End If
            ' Completion is delivered through OnValidateUserOperationCompleted to the
            ' ValidateUserCompleted event.
            Me.InvokeAsync("ValidateUser", New Object() {userName, passwordHash}, Me.ValidateUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateUserOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ValidateUserCompleted(Me, New ValidateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserRequests", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRequests(ByVal userName As String) As <System.Xml.Serialization.XmlArrayAttribute("requests", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> PermissionRequestInfo()
            ' The array is read from a "requests" element declared nullable, so the service can
            ' send a nil element and the caller then gets Nothing rather than an empty array.
            ' Items inside the array are declared non-nullable, so individual entries are expected
            ' to be present.
            Dim results() As Object = Me.Invoke("GetUserRequests", New Object() {userName})
            ' Callers should handle both Nothing and a zero-length array, since either can result
            ' from a reply with no requests.
            Return CType(results(0),PermissionRequestInfo())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserRequests(ByVal userName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserRequests", New Object() {userName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserRequests(ByVal asyncResult As System.IAsyncResult) As PermissionRequestInfo()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same Nothing-or-empty distinction applies to the asynchronous result.
            Return CType(results(0),PermissionRequestInfo())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserRequestsAsync(ByVal userName As String)
            ' Forwards to the overload below with Nothing as userState.
            Me.GetUserRequestsAsync(userName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserRequestsAsync(ByVal userName As String, ByVal userState As Object)
            If (Me.GetUserRequestsOperationCompleted Is Nothing) Then
                Me.GetUserRequestsOperationCompleted = AddressOf Me.OnGetUserRequestsOperationCompleted
            End If
            ' Completion is delivered through OnGetUserRequestsOperationCompleted to the
            ' GetUserRequestsCompleted event.
            Me.InvokeAsync("GetUserRequests", New Object() {userName}, Me.GetUserRequestsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRequestsOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetUserRequestsCompleted(Me, New GetUserRequestsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserPermissions", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserPermissions(ByVal userName As String) As <System.Xml.Serialization.XmlArrayAttribute("rolePermissions", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> RolePermissionInfo()
            ' Read from a nullable "rolePermissions" element with non-nullable items, so the
            ' result may be Nothing, empty, or a list of entries.
            Dim results() As Object = Me.Invoke("GetUserPermissions", New Object() {userName})
            Return CType(results(0),RolePermissionInfo())
        End Function
        
        '''<remarks/>
        Public Function BeginGetUserPermissions(ByVal userName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUserPermissions", New Object() {userName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUserPermissions(ByVal asyncResult As System.IAsyncResult) As RolePermissionInfo()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As with the blocking call, callers must allow for a Nothing array here.
            Return CType(results(0),RolePermissionInfo())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserPermissionsAsync(ByVal userName As String)
            ' Forwards to the overload below with no user state.
            Me.GetUserPermissionsAsync(userName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserPermissionsAsync(ByVal userName As String, ByVal userState As Object)
            If (Me.GetUserPermissionsOperationCompleted Is Nothing) Then
                Me.GetUserPermissionsOperationCompleted = AddressOf Me.OnGetUserPermissionsOperationCompleted
            End If
            ' Completion is delivered through OnGetUserPermissionsOperationCompleted to the
            ' GetUserPermissionsCompleted event.
            Me.InvokeAsync("GetUserPermissions", New Object() {userName}, Me.GetUserPermissionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserPermissionsOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetUserPermissionsCompleted(Me, New GetUserPermissionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreatePermissionRequest", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePermissionRequest(ByVal userName As String, ByVal requestText As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Sends the user name and the free-text request in that order. The Boolean reply
            ' reports the service's outcome, and a missing element reads as False.
            Dim results() As Object = Me.Invoke("CreatePermissionRequest", New Object() {userName, requestText})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginCreatePermissionRequest(ByVal userName As String, ByVal requestText As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same argument order as the blocking CreatePermissionRequest.
            Return Me.BeginInvoke("CreatePermissionRequest", New Object() {userName, requestText}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndCreatePermissionRequest(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreatePermissionRequestAsync(ByVal userName As String, ByVal requestText As String)
            ' Forwards to the overload below with Nothing as userState.
            Me.CreatePermissionRequestAsync(userName, requestText, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreatePermissionRequestAsync(ByVal userName As String, ByVal requestText As String, ByVal userState As Object)
            If (Me.CreatePermissionRequestOperationCompleted Is Nothing) Then
                Me.CreatePermissionRequestOperationCompleted = AddressOf Me.OnCreatePermissionRequestOperationCompleted
            End If
            ' Completion is delivered through OnCreatePermissionRequestOperationCompleted to the
            ' CreatePermissionRequestCompleted event.
            Me.InvokeAsync("CreatePermissionRequest", New Object() {userName, requestText}, Me.CreatePermissionRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreatePermissionRequestOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent CreatePermissionRequestCompleted(Me, New CreatePermissionRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UserNeedToResetPassword", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UserNeedToResetPassword(ByVal userName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Asks the service about one user and returns its Boolean flag. As elsewhere, an
            ' absent "return" element becomes False.
            Dim results() As Object = Me.Invoke("UserNeedToResetPassword", New Object() {userName})
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginUserNeedToResetPassword(ByVal userName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same single argument as the blocking call.
            Return Me.BeginInvoke("UserNeedToResetPassword", New Object() {userName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndUserNeedToResetPassword(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UserNeedToResetPasswordAsync(ByVal userName As String)
            ' Forwards to the overload below with no user state.
            Me.UserNeedToResetPasswordAsync(userName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UserNeedToResetPasswordAsync(ByVal userName As String, ByVal userState As Object)
            If (Me.UserNeedToResetPasswordOperationCompleted Is Nothing) Then
                Me.UserNeedToResetPasswordOperationCompleted = AddressOf Me.OnUserNeedToResetPasswordOperationCompleted
            End If
            ' Completion is delivered through OnUserNeedToResetPasswordOperationCompleted to the
            ' UserNeedToResetPasswordCompleted event.
            Me.InvokeAsync("UserNeedToResetPassword", New Object() {userName}, Me.UserNeedToResetPasswordOperationCompleted, userState)
        End Sub
        
        Private Sub OnUserNeedToResetPasswordOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UserNeedToResetPasswordCompleted(Me, New UserNeedToResetPasswordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#IsDatabaseConnected", RequestNamespace:="urn:WelleLiaAuthService", ResponseNamespace:="urn:WelleLiaAuthService", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsDatabaseConnected() As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' New Object(-1) {} declares an upper bound of -1, which gives a zero-length array.
            ' The base Invoke still needs an array even for an operation that has no parameters.
            Dim results() As Object = Me.Invoke("IsDatabaseConnected", New Object(-1) {})
            ' If the call cannot reach the service at all, Invoke throws before this line, so
            ' False here reflects the service's reply, or a missing element, not a network
            ' failure.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginIsDatabaseConnected(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The same empty argument array is passed for the Begin form.
            Return Me.BeginInvoke("IsDatabaseConnected", New Object(-1) {}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndIsDatabaseConnected(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Transport failures are rethrown by EndInvoke rather than turned into False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsDatabaseConnectedAsync()
            ' Forwards to the overload below with Nothing as userState.
            Me.IsDatabaseConnectedAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsDatabaseConnectedAsync(ByVal userState As Object)
            If (Me.IsDatabaseConnectedOperationCompleted Is Nothing) Then
                Me.IsDatabaseConnectedOperationCompleted = AddressOf Me.OnIsDatabaseConnectedOperationCompleted
            End If
            ' Completion is delivered through OnIsDatabaseConnectedOperationCompleted to the
            ' IsDatabaseConnectedCompleted event.
            Me.InvokeAsync("IsDatabaseConnected", New Object(-1) {}, Me.IsDatabaseConnectedOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsDatabaseConnectedOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent IsDatabaseConnectedCompleted(Me, New IsDatabaseConnectedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows exposes the base class's CancelAsync as a public member of this type and
            ' forwards to it unchanged. The base class cancels a pending event-based call started
            ' with the same userState, and that call's Completed event then reports Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
    End Class
    
End Namespace
