' Client-side SOAP proxy methods for batch, document, page and result operations on a remote web
' service, each offered in three calling styles on top of SoapHttpClientProtocol. The attributed
' synchronous method of each operation holds the wire metadata. Its Begin/End pair and its
' event-based Async overloads pass the same operation name string to BeginInvoke or InvokeAsync,
' which look that method up by name, so the method name, parameter order and parameter names must
' stay in step across every variant. Each operation caches one completion delegate in a field of
' the class. Its private OnXxxOperationCompleted handler turns the base class's
' InvokeCompletedEventArgs into a completed event. Option Strict Off lets CType convert the Object
' values the base class returns into the declared result types.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAllowedBatchTypes", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllowedBatchTypes(ByVal userId As Integer, ByVal roleType As Integer, ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
                System.Xml.Serialization.XmlArrayAttribute("batchTypeIds", IsNullable:=true)> BatchTypeIdentity()
            ' Invoke finds the attributed method of this class whose name matches the string. It
            ' wraps the arguments in a GetAllowedBatchTypes element whose children are named
            ' userId, roleType and projectId, in array order, and posts it with the SOAPAction
            ' from the attribute. It then blocks until the reply arrives. Because the style is
            ' Wrapped, renaming a parameter changes the XML the server receives. A SOAP fault is
            ' thrown here as a SoapException.
            Dim results() As Object = Me.Invoke("GetAllowedBatchTypes", New Object() {userId, roleType, projectId})
            ' With no ByRef parameters, the result array holds only the return value, at index 0.
            ' The batchTypeIds array is declared nullable, so a nil element gives Nothing while a
            ' present but empty element gives a zero-length array. Callers must test for both
            ' before iterating.
            Return CType(results(0),BatchTypeIdentity())
        End Function
        
        '''<remarks/>
        Public Function BeginGetAllowedBatchTypes(ByVal userId As Integer, ByVal roleType As Integer, ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' BeginInvoke reads the same metadata as the synchronous method by looking up the name
            ' string and returns at once. When the reply arrives it runs the callback on a worker
            ' thread. The returned IAsyncResult must be passed to EndGetAllowedBatchTypes to
            ' collect the array.
            Return Me.BeginInvoke("GetAllowedBatchTypes", New Object() {userId, roleType, projectId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetAllowedBatchTypes(ByVal asyncResult As System.IAsyncResult) As BatchTypeIdentity()
            ' EndInvoke waits if the reply has not arrived yet. Any transport error or SOAP fault
            ' from the call is thrown here, not in the Begin method, so skipping this call hides
            ' failures.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same nullable-array conversion as the synchronous method: a nil batchTypeIds element
            ' becomes Nothing.
            Return CType(results(0),BatchTypeIdentity())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllowedBatchTypesAsync(ByVal userId As Integer, ByVal roleType As Integer, ByVal projectId As Integer)
            ' Passing Nothing as userState means the completed handler cannot tell such calls
            ' apart, and CancelAsync cannot single one of them out.
            Me.GetAllowedBatchTypesAsync(userId, roleType, projectId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllowedBatchTypesAsync(ByVal userId As Integer, ByVal roleType As Integer, ByVal projectId As Integer, ByVal userState As Object)
            ' The completion delegate is created on first use and kept in the field, so each later
            ' call of this operation reuses the same instance instead of allocating a new one.
            If (Me.GetAllowedBatchTypesOperationCompleted Is Nothing) Then
                Me.GetAllowedBatchTypesOperationCompleted = AddressOf Me.OnGetAllowedBatchTypesOperationCompleted
            End If
            ' InvokeAsync captures the synchronization context of the calling thread. The
            ' completion delegate is therefore posted back to that thread, for example the UI
            ' thread of a forms application, rather than run on a worker thread. userState comes
            ' back unchanged and is also the token CancelAsync takes.
            Me.InvokeAsync("GetAllowedBatchTypes", New Object() {userId, roleType, projectId}, Me.GetAllowedBatchTypesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllowedBatchTypesOperationCompleted(ByVal arg As Object)
            ' With no handler attached the completion is dropped, including any Error, so
            ' subscribe to GetAllowedBatchTypesCompleted before starting the call.
            If (Not (Me.GetAllowedBatchTypesCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this delegate an InvokeCompletedEventArgs typed as Object; the
                ' cast recovers Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is passed on, together with Error, Cancelled and
                ' UserState, in the typed event arguments for the handler. When Error is set, the
                ' handler should inspect it before using any result.
                RaiseEvent GetAllowedBatchTypesCompleted(Me, New GetAllowedBatchTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewBatch(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The batch object is serialized by XmlSerializer into a child element named batch,
            ' after sessionId and projectId. This call identifies the caller by a session id,
            ' whereas GetAllowedBatchTypes takes a user id and a role type.
            Dim results() As Object = Me.Invoke("AddNewBatch", New Object() {sessionId, projectId, batch})
            ' The reply element is named return, as the attribute on the result declares. Its
            ' boxed Integer is converted here because Invoke hands every value back as Object.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAddNewBatch(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must keep the order sessionId, projectId, batch, because the base
            ' class matches it to the synchronous method's parameters by position, not by name.
            Return Me.BeginInvoke("AddNewBatch", New Object() {sessionId, projectId, batch}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddNewBatch(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Transport errors and SOAP faults from BeginAddNewBatch are thrown here, when the
            ' result is collected.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddNewBatchAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch)
            ' Delegates to the four-argument overload with a Nothing userState; the same limits on
            ' matching and cancelling apply as for the other parameterless overloads.
            Me.AddNewBatchAsync(sessionId, projectId, batch, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewBatchAsync(ByVal sessionId As Integer, ByVal projectId As Integer, ByVal batch As Batch, ByVal userState As Object)
            If (Me.AddNewBatchOperationCompleted Is Nothing) Then
                ' Assigning the field only while it is empty keeps a single delegate per
                ' operation, even when several AddNewBatchAsync calls are outstanding at once;
                ' their userState values are what tell them apart.
                Me.AddNewBatchOperationCompleted = AddressOf Me.OnAddNewBatchOperationCompleted
            End If
            ' The batch reference goes into the argument array, and the request body may still be
            ' being written after this method returns. Leave the object unchanged until
            ' AddNewBatchCompleted fires.
            Me.InvokeAsync("AddNewBatch", New Object() {sessionId, projectId, batch}, Me.AddNewBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewBatchOperationCompleted(ByVal arg As Object)
            ' The test reads the event's backing field, so event arguments are built only when at
            ' least one handler is attached.
            If (Not (Me.AddNewBatchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer answer sits inside invokeArgs.Results and is not unwrapped here; the
                ' typed arguments class receives the raw array.
                RaiseEvent AddNewBatchCompleted(Me, New AddNewBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteBatch(ByVal sessionId As Integer, ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Only two arguments are sent. A False answer arrives as a normal reply and does not
            ' throw, while a failure reported as a SOAP fault does. Callers therefore need to
            ' handle both outcomes.
            Dim results() As Object = Me.Invoke("DeleteBatch", New Object() {sessionId, batchId})
            ' The boxed Boolean from the return element is converted back to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Function BeginDeleteBatch(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' callback may be Nothing; the caller can then wait on the returned IAsyncResult
            ' before calling EndDeleteBatch.
            Return Me.BeginInvoke("DeleteBatch", New Object() {sessionId, batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndDeleteBatch(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' Blocks the calling thread while the reply is pending, for example when it is called
            ' straight after BeginDeleteBatch with no callback.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer)
            Me.DeleteBatchAsync(sessionId, batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal userState As Object)
            If (Me.DeleteBatchOperationCompleted Is Nothing) Then
                Me.DeleteBatchOperationCompleted = AddressOf Me.OnDeleteBatchOperationCompleted
            End If
            ' Two outstanding DeleteBatchAsync calls can be matched to their completions only if
            ' each was given its own userState.
            Me.InvokeAsync("DeleteBatch", New Object() {sessionId, batchId}, Me.DeleteBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteBatchOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteBatchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments carry the Boolean result together with Error, so a handler
                ' needs to check Error before trusting a False.
                RaiseEvent DeleteBatchCompleted(Me, New DeleteBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewImage", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddNewImage(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File)
            ' The array Invoke returns is ignored because the operation has no return value. The
            ' call still blocks until the server replies and throws on a fault, which is the only
            ' sign of failure.
            Me.Invoke("AddNewImage", New Object() {sessionId, batchId, file})
        End Sub
        
        '''<remarks/>
        Public Function BeginAddNewImage(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The file object is serialized into the request together with both ids when
            ' BeginInvoke writes the message.
            Return Me.BeginInvoke("AddNewImage", New Object() {sessionId, batchId, file}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndAddNewImage(ByVal asyncResult As System.IAsyncResult)
            ' EndInvoke is still needed for this operation with no result: it is where a fault or
            ' transport error from BeginAddNewImage is thrown.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewImageAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File)
            ' Same Nothing-userState forwarding as the other short overloads.
            Me.AddNewImageAsync(sessionId, batchId, file, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewImageAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.AddNewImageOperationCompleted Is Nothing) Then
                Me.AddNewImageOperationCompleted = AddressOf Me.OnAddNewImageOperationCompleted
            End If
            ' Completion is reported through AddNewImageCompleted on the captured context, like
            ' the other event-based calls.
            Me.InvokeAsync("AddNewImage", New Object() {sessionId, batchId, file}, Me.AddNewImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewImageOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, an error from the upload is never observed.
            If (Not (Me.AddNewImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no result to pass on, so a plain AsyncCompletedEventArgs carries only
                ' Error, Cancelled and UserState instead of a typed arguments class.
                RaiseEvent AddNewImageCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewDocument", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewDocument(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The request has the same argument list as AddNewImage (sessionId, batchId, file);
            ' only the SOAPAction and wrapper element differ. Here the server also sends back an
            ' Integer in the return element.
            Dim results() As Object = Me.Invoke("AddNewDocument", New Object() {sessionId, batchId, file})
            ' Converts the boxed return value. For example, a reply whose return element holds 7
            ' yields the Integer 7.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAddNewDocument(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin variant of the same message; the file is serialized later, when the request
            ' stream is written.
            Return Me.BeginInvoke("AddNewDocument", New Object() {sessionId, batchId, file}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddNewDocument(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Faults from the call surface here rather than in BeginAddNewDocument.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddNewDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File)
            Me.AddNewDocumentAsync(sessionId, batchId, file, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.AddNewDocumentOperationCompleted Is Nothing) Then
                Me.AddNewDocumentOperationCompleted = AddressOf Me.OnAddNewDocumentOperationCompleted
            End If
            ' As with AddNewBatchAsync, keep the file object unchanged until
            ' AddNewDocumentCompleted fires.
            Me.InvokeAsync("AddNewDocument", New Object() {sessionId, batchId, file}, Me.AddNewDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result stays in the Results array handed to the typed arguments
                ' class.
                RaiseEvent AddNewDocumentCompleted(Me, New AddNewDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewEmptyDocument", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewEmptyDocument(ByVal sessionId As Integer, ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' No file element is sent, only sessionId and batchId; an Integer comes back in the
            ' return element.
            Dim results() As Object = Me.Invoke("AddNewEmptyDocument", New Object() {sessionId, batchId})
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAddNewEmptyDocument(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Both ids are sent in order sessionId, batchId, matching the synchronous method's
            ' parameters.
            Return Me.BeginInvoke("AddNewEmptyDocument", New Object() {sessionId, batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddNewEmptyDocument(ByVal asyncResult As System.IAsyncResult) As Integer
            ' EndInvoke rethrows any fault from the call before the Integer is read.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddNewEmptyDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer)
            Me.AddNewEmptyDocumentAsync(sessionId, batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewEmptyDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal userState As Object)
            If (Me.AddNewEmptyDocumentOperationCompleted Is Nothing) Then
                Me.AddNewEmptyDocumentOperationCompleted = AddressOf Me.OnAddNewEmptyDocumentOperationCompleted
            End If
            ' Started on the current thread's synchronization context, so
            ' AddNewEmptyDocumentCompleted is raised back there.
            Me.InvokeAsync("AddNewEmptyDocument", New Object() {sessionId, batchId}, Me.AddNewEmptyDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewEmptyDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewEmptyDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged in the typed
                ' arguments.
                RaiseEvent AddNewEmptyDocumentCompleted(Me, New AddNewEmptyDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewPage", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddNewPage(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal file As File) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The second argument goes out as documentId rather than batchId. Both are plain
            ' Integer, so passing the wrong kind of id compiles and is caught, if at all, only by
            ' the server.
            Dim results() As Object = Me.Invoke("AddNewPage", New Object() {sessionId, documentId, file})
            ' The Integer in the return element is converted from the boxed value Invoke returns.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginAddNewPage(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must stay in the order sessionId, documentId, file to match the
            ' synchronous method.
            Return Me.BeginInvoke("AddNewPage", New Object() {sessionId, documentId, file}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndAddNewPage(ByVal asyncResult As System.IAsyncResult) As Integer
            ' Faults from the call are thrown here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddNewPageAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal file As File)
            Me.AddNewPageAsync(sessionId, documentId, file, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddNewPageAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.AddNewPageOperationCompleted Is Nothing) Then
                Me.AddNewPageOperationCompleted = AddressOf Me.OnAddNewPageOperationCompleted
            End If
            ' The file object is held by reference in the argument array until the request has
            ' been written.
            Me.InvokeAsync("AddNewPage", New Object() {sessionId, documentId, file}, Me.AddNewPageOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddNewPageOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewPageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed arguments class receives the raw Results array holding the Integer
                ' answer.
                RaiseEvent AddNewPageCompleted(Me, New AddNewPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ProcessBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub ProcessBatch(ByVal sessionId As Integer, ByVal batchId As Integer)
            ' No result is returned, so success is known only because no exception was thrown. The
            ' call blocks until the server replies.
            Me.Invoke("ProcessBatch", New Object() {sessionId, batchId})
        End Sub
        
        '''<remarks/>
        Public Function BeginProcessBatch(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The callback is the only notification that the operation ended; call EndProcessBatch
            ' from it to learn whether it failed.
            Return Me.BeginInvoke("ProcessBatch", New Object() {sessionId, batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Sub EndProcessBatch(ByVal asyncResult As System.IAsyncResult)
            ' Because the operation has no result, the main purpose of this call is to throw any
            ' error from BeginProcessBatch.
            Me.EndInvoke(asyncResult)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ProcessBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer)
            Me.ProcessBatchAsync(sessionId, batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ProcessBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal userState As Object)
            If (Me.ProcessBatchOperationCompleted Is Nothing) Then
                Me.ProcessBatchOperationCompleted = AddressOf Me.OnProcessBatchOperationCompleted
            End If
            ' userState is passed through unchanged, so a handler can use it to match the
            ' completion to the batch it started.
            Me.InvokeAsync("ProcessBatch", New Object() {sessionId, batchId}, Me.ProcessBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnProcessBatchOperationCompleted(ByVal arg As Object)
            If (Not (Me.ProcessBatchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with AddNewImage, the operation has no return value, so plain
                ' AsyncCompletedEventArgs is used.
                RaiseEvent ProcessBatchCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchPercentCompleted", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatchPercentCompleted(ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' Only batchId is sent, with no session id, unlike the calls that add, delete or
            ' process batches.
            Dim results() As Object = Me.Invoke("GetBatchPercentCompleted", New Object() {batchId})
            ' The Integer is returned as the server sent it; the client does not clamp it or check
            ' its range.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Function BeginGetBatchPercentCompleted(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' A single-element argument array is built from batchId.
            Return Me.BeginInvoke("GetBatchPercentCompleted", New Object() {batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetBatchPercentCompleted(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Unboxes the Integer after EndInvoke has thrown any fault.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBatchPercentCompletedAsync(ByVal batchId As Integer)
            Me.GetBatchPercentCompletedAsync(batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetBatchPercentCompletedAsync(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetBatchPercentCompletedOperationCompleted Is Nothing) Then
                Me.GetBatchPercentCompletedOperationCompleted = AddressOf Me.OnGetBatchPercentCompletedOperationCompleted
            End If
            ' The operation name string passed here must match the synchronous method name
            ' exactly, or the base class cannot find its metadata.
            Me.InvokeAsync("GetBatchPercentCompleted", New Object() {batchId}, Me.GetBatchPercentCompletedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchPercentCompletedOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBatchPercentCompletedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event and arguments names repeat Completed because the operation name
                ' already ends in that word.
                RaiseEvent GetBatchPercentCompletedCompleted(Me, New GetBatchPercentCompletedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocuments", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocuments(ByVal batchId As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
                System.Xml.Serialization.XmlArrayAttribute("documents", IsNullable:=true)> Document()
            ' Only batchId is sent; the reply is read as a nullable documents array.
            Dim results() As Object = Me.Invoke("GetDocuments", New Object() {batchId})
            ' A nil documents element gives Nothing, while an empty one gives a zero-length array;
            ' callers must handle both.
            Return CType(results(0),Document())
        End Function
        
        '''<remarks/>
        Public Function BeginGetDocuments(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Reuses the GetDocuments metadata by name for the non-blocking call.
            Return Me.BeginInvoke("GetDocuments", New Object() {batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDocuments(ByVal asyncResult As System.IAsyncResult) As Document()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same nil-versus-empty rule applies to the array returned here.
            Return CType(results(0),Document())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDocumentsAsync(ByVal batchId As Integer)
            Me.GetDocumentsAsync(batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDocumentsAsync(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetDocumentsOperationCompleted Is Nothing) Then
                Me.GetDocumentsOperationCompleted = AddressOf Me.OnGetDocumentsOperationCompleted
            End If
            ' The completion for GetDocumentsAsync is posted to the captured synchronization
            ' context.
            Me.InvokeAsync("GetDocuments", New Object() {batchId}, Me.GetDocumentsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocumentsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocumentsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The documents array is forwarded inside the raw Results array.
                RaiseEvent GetDocumentsCompleted(Me, New GetDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocuments2", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocuments2(ByVal batchId As Integer) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
                System.Xml.Serialization.XmlArrayAttribute("documents", IsNullable:=true)> Document2()
            ' The reply array has the same wrapper element name, documents, as GetDocuments but is
            ' deserialized into Document2 items. The SOAPAction #GetDocuments2 is what selects
            ' this operation on the server.
            Dim results() As Object = Me.Invoke("GetDocuments2", New Object() {batchId})
            ' A nil documents element gives Nothing rather than an empty array.
            Return CType(results(0),Document2())
        End Function
        
        '''<remarks/>
        Public Function BeginGetDocuments2(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The name string GetDocuments2 keeps this variant bound to the Document2 method and
            ' not to GetDocuments.
            Return Me.BeginInvoke("GetDocuments2", New Object() {batchId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDocuments2(ByVal asyncResult As System.IAsyncResult) As Document2()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Conversion to Document2 matches the element type declared on the synchronous method.
            Return CType(results(0),Document2())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDocuments2Async(ByVal batchId As Integer)
            Me.GetDocuments2Async(batchId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDocuments2Async(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetDocuments2OperationCompleted Is Nothing) Then
                Me.GetDocuments2OperationCompleted = AddressOf Me.OnGetDocuments2OperationCompleted
            End If
            ' Only batchId and userState reach the server call; userState stays on the client.
            Me.InvokeAsync("GetDocuments2", New Object() {batchId}, Me.GetDocuments2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocuments2OperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocuments2CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results are forwarded in GetDocuments2CompletedEventArgs, which is separate from
                ' the GetDocuments arguments class.
                RaiseEvent GetDocuments2Completed(Me, New GetDocuments2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocumentResultsList", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocumentResultsList(ByVal documentId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("fileNames", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> String()
            ' documentId is sent; the reply is a fileNames array whose items are declared
            ' non-nullable strings.
            Dim results() As Object = Me.Invoke("GetDocumentResultsList", New Object() {documentId})
            ' A nil fileNames element gives Nothing, and a present but empty one gives a
            ' zero-length String array.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Function BeginGetDocumentResultsList(ByVal documentId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Non-blocking form of the same request; call EndGetDocumentResultsList with the
            ' returned IAsyncResult.
            Return Me.BeginInvoke("GetDocumentResultsList", New Object() {documentId}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetDocumentResultsList(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same nil-versus-empty rule applies here.
            Return CType(results(0),String())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDocumentResultsListAsync(ByVal documentId As Integer)
            Me.GetDocumentResultsListAsync(documentId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDocumentResultsListAsync(ByVal documentId As Integer, ByVal userState As Object)
            If (Me.GetDocumentResultsListOperationCompleted Is Nothing) Then
                Me.GetDocumentResultsListOperationCompleted = AddressOf Me.OnGetDocumentResultsListOperationCompleted
            End If
            ' Completion is raised through GetDocumentResultsListCompleted on the captured
            ' context.
            Me.InvokeAsync("GetDocumentResultsList", New Object() {documentId}, Me.GetDocumentResultsListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocumentResultsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDocumentResultsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDocumentResultsListCompleted(Me, New GetDocumentResultsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadDocumentResult", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://w"& _ 
            "ww.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoadDocumentResult(ByVal documentId As Integer, ByVal fileName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> File
            ' documentId and fileName are sent as elements named after the parameters, in that
            ' order.
            Dim results() As Object = Me.Invoke("LoadDocumentResult", New Object() {documentId, fileName})
            ' The return element is deserialized into a File; if that element is missing from the
            ' reply, the result is Nothing.
            Return CType(results(0),File)
        End Function
        
        '''<remarks/>
        Public Function BeginLoadDocumentResult(ByVal documentId As Integer, ByVal fileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' fileName is held in the argument array until the request is written.
            Return Me.BeginInvoke("LoadDocumentResult", New Object() {documentId, fileName}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndLoadDocumentResult(ByVal asyncResult As System.IAsyncResult) As File
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Converts the deserialized reply to File after any fault has been thrown by
            ' EndInvoke.
            Return CType(results(0),File)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoadDocumentResultAsync(ByVal documentId As Integer, ByVal fileName As String)
            Me.LoadDocumentResultAsync(documentId, fileName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoadDocumentResultAsync(ByVal documentId As Integer, ByVal fileName As String, ByVal userState As Object)
            If (Me.LoadDocumentResultOperationCompleted Is Nothing) Then
                Me.LoadDocumentResultOperationCompleted = AddressOf Me.OnLoadDocumentResultOperationCompleted
            End If
            ' Matching completions to requests relies on userState, because the same document can
            ' be asked for several file names at once.
            Me.InvokeAsync("LoadDocumentResult", New Object() {documentId, fileName}, Me.LoadDocumentResultOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoadDocumentResultOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadDocumentResultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The File result stays in the raw Results array handed to the typed arguments
                ' class, together with Error and Cancelled.
                RaiseEvent LoadDocumentResultCompleted(Me, New LoadDocumentResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
