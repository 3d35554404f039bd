Option Strict On
Option Explicit On


Namespace AuthServiceApi
    
    ''' <summary>
    ''' Each delegate is the handler type for the Completed event of the matching asynchronous
    ''' service call. Its event arguments carry the outcome of that call only.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserCompletedEventArgs)

    ''' <summary>
    ''' Each delegate here takes the raising object as sender and the finished call's outcome as e,
    ''' so a method with this exact signature can be attached with AddHandler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub CreatePermissionRequestCompletedEventHandler(ByVal sender As Object, ByVal e As CreatePermissionRequestCompletedEventArgs)

    ''' <summary>
    ''' GetUserRequests has its own args type, separate from GetUser's, so its handler reads only
    ''' this call's outcome.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserRequestsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserRequestsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub IsDatabaseConnectedCompletedEventHandler(ByVal sender As Object, ByVal e As IsDatabaseConnectedCompletedEventArgs)

    ''' <summary>
    ''' GetUserPermissions and GetUser use different args types, so a handler moved from one call to
    ''' the other must change its parameter type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub GetUserPermissionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUserPermissionsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub ValidateUserCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserCompletedEventArgs)

    ''' <summary>
    ''' CreateUser's handler receives a typed args object, unlike the UpdateUser handler further
    ''' down.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub CreateUserCompletedEventHandler(ByVal sender As Object, ByVal e As CreateUserCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub FindUserCompletedEventHandler(ByVal sender As Object, ByVal e As FindUserCompletedEventArgs)

    ''' <summary>
    ''' UpdateUser returns nothing, so its handler gets plain AsyncCompletedEventArgs. Only Error,
    ''' Cancelled and UserState are available, with no result value to read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub UpdateUserCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' ChangePassword, unlike UpdateUser just above, has its own args type, so its handler is not
    ''' limited to Error, Cancelled and UserState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub ChangePasswordCompletedEventHandler(ByVal sender As Object, ByVal e As ChangePasswordCompletedEventArgs)

    ''' <summary>
    ''' The GeneratedCodeAttribute on each delegate names System.Web.Services as the producing tool,
    ''' so code analysis treats these declarations as generated.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")>  _
    Public Delegate Sub UserNeedToResetPasswordCompletedEventHandler(ByVal sender As Object, ByVal e As UserNeedToResetPasswordCompletedEventArgs)

End Namespace
