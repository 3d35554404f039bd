' Wraps the document and attachment operations of a remote SOAP service as client calls: deleting
' pages and documents, adding documents and pages with file content, replacing a page image,
' setting document properties, and loading, saving, removing or listing custom files and
' attachments. Every operation has the same shape: its arguments are packed into an object array
' in declared order and passed to the base protocol's Invoke, BeginInvoke or InvokeAsync. The base
' protocol serializes them using the SOAP attributes of the method whose name is passed as a
' string. Replies come back as an object array whose first element is the return value, cast to
' the declared type. The event-based variants share per-operation callback fields that are filled
' on first use, and each End call needs the IAsyncResult from its own Begin call.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi

    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' This overload starts the delete without a caller token, so the DeletePageCompleted event
        ''' reports Nothing as its UserState.
        ''' </summary>
        Public Overloads Sub DeletePageAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal pageId As Integer)
            Me.DeletePageAsync(sessionId, batchId, documentId, pageId, Nothing)
        End Sub

        ''' <summary>
        ''' Event-based variant that returns at once; the outcome, including any fault, arrives only
        ''' through the DeletePageCompleted event and is never thrown from here.
        ''' </summary>
        Public Overloads Sub DeletePageAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal userState As Object)
            ' The callback delegate is created on the first asynchronous call and reused
            ' afterwards, so repeated calls allocate no new delegate.
            If (Me.DeletePageOperationCompleted Is Nothing) Then
                Me.DeletePageOperationCompleted = AddressOf Me.OnDeletePageOperationCompleted
            End If
            ' InvokeAsync finds the SOAP metadata through the string "DeletePage", which must
            ' match the name of this class's method that carries the SOAP attributes. Values are
            ' mapped by position, so the array order must equal that method's parameter order.
            Me.InvokeAsync("DeletePage", New Object() {sessionId, batchId, documentId, pageId}, Me.DeletePageOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' InvokeAsync captures the synchronization context current when the call started and runs
        ''' this handler there, so in a UI application the handlers can update controls directly.
        ''' </summary>
        Private Sub OnDeletePageOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of the event is Nothing when no handler is attached, and in
            ' that case the completion is silently dropped.
            If (Not (Me.DeletePageCompletedEvent) Is Nothing) Then
                ' The base protocol passes InvokeCompletedEventArgs to this callback, so the cast
                ' holds for completions started by DeletePageAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error holds any SOAP fault or transport failure from the call, so handlers
                ' should check it and Cancelled before they use the results.
                RaiseEvent DeletePageCompleted(Me, New DeletePageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This is document/literal and wrapped: the three arguments become child elements of one
        ''' request element named after the operation, and the Boolean reply is read from the
        ''' element named "return". The SOAPAction header carries "#DeleteDocument".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteDocument", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteDocument(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Blocking call that waits for the reply and throws a SoapException for a server fault
            ' or a WebException for a transport failure. For example, DeleteDocument(7, 3, 12)
            ' sends sessionId 7, batchId 3 and documentId 12 in that order.
            Dim results() As Object = Me.Invoke("DeleteDocument", New Object() {sessionId, batchId, documentId})
            ' Element 0 of the result array is the return value. Further elements would hold ByRef
            ' outputs, and this operation has none.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Begin half of the callback pattern. It builds the same argument array as the blocking
        ''' call and passes callback and asyncState straight to the base protocol.
        ''' </summary>
        Public Function BeginDeleteDocument(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("DeleteDocument", New Object() {sessionId, batchId, documentId}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Expects the IAsyncResult returned by BeginDeleteDocument. It waits if the reply has not
        ''' arrived yet and rethrows any fault raised during the call.
        ''' </summary>
        Public Function EndDeleteDocument(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Boolean)
        End Function

        Public Overloads Sub DeleteDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer)
            Me.DeleteDocumentAsync(sessionId, batchId, documentId, Nothing)
        End Sub

        ''' <summary>
        ''' Uses the same lazy callback setup as DeletePageAsync. Give each concurrent call its own
        ''' userState so that handlers can tell the completions apart.
        ''' </summary>
        Public Overloads Sub DeleteDocumentAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal userState As Object)
            If (Me.DeleteDocumentOperationCompleted Is Nothing) Then
                Me.DeleteDocumentOperationCompleted = AddressOf Me.OnDeleteDocumentOperationCompleted
            End If
            Me.InvokeAsync("DeleteDocument", New Object() {sessionId, batchId, documentId}, Me.DeleteDocumentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Wraps the raw result array in the operation's own args type instead of handing handlers
        ''' a bare object array.
        ''' </summary>
        Private Sub OnDeleteDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteDocumentCompleted(Me, New DeleteDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a DocumentEx description together with a File payload. XmlSerializer writes both
        ''' from their public members, so what those types expose is what reaches the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewDocumentEx", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function AddNewDocumentEx(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal document As DocumentEx, ByVal file As File, ByVal excludeFromAutomaticAssembling As Boolean) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The five values go in declared order, and the Boolean excludeFromAutomaticAssembling
            ' travels as its own element after the file.
            Dim results() As Object = Me.Invoke("AddNewDocumentEx", New Object() {sessionId, batchId, document, file, excludeFromAutomaticAssembling})
            ' The Integer comes from the "return" element. A reply carrying 42 yields a boxed 42
            ' in results(0), and the call returns 42.
            Return CType(results(0), Integer)
        End Function

        Public Function BeginAddNewDocumentEx(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal document As DocumentEx, ByVal file As File, ByVal excludeFromAutomaticAssembling As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AddNewDocumentEx", New Object() {sessionId, batchId, document, file, excludeFromAutomaticAssembling}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Expects the IAsyncResult from BeginAddNewDocumentEx and unboxes the Integer in element
        ''' 0, just as the blocking call does.
        ''' </summary>
        Public Function EndAddNewDocumentEx(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub AddNewDocumentExAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal document As DocumentEx, ByVal file As File, ByVal excludeFromAutomaticAssembling As Boolean)
            Me.AddNewDocumentExAsync(sessionId, batchId, document, file, excludeFromAutomaticAssembling, Nothing)
        End Sub

        ''' <summary>
        ''' Returns before the request finishes, and the Integer result arrives later in
        ''' AddNewDocumentExCompleted.
        ''' </summary>
        Public Overloads Sub AddNewDocumentExAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal document As DocumentEx, ByVal file As File, ByVal excludeFromAutomaticAssembling As Boolean, ByVal userState As Object)
            If (Me.AddNewDocumentExOperationCompleted Is Nothing) Then
                Me.AddNewDocumentExOperationCompleted = AddressOf Me.OnAddNewDocumentExOperationCompleted
            End If
            Me.InvokeAsync("AddNewDocumentEx", New Object() {sessionId, batchId, document, file, excludeFromAutomaticAssembling}, Me.AddNewDocumentExOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The typed args carry the Integer result, which handlers should read only when Error is
        ''' Nothing and Cancelled is False.
        ''' </summary>
        Private Sub OnAddNewDocumentExOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewDocumentExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddNewDocumentExCompleted(Me, New AddNewDocumentExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds a page to the document given by documentId within batchId. The PageEx metadata and
        ''' the File content go as separate elements of one request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewPageEx", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function AddNewPageEx(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal page As PageEx, ByVal file As File) As <System.Xml.Serialization.XmlElementAttribute("return")> Integer
            ' The order is sessionId, batchId, documentId, page, file, which matches this method's
            ' parameter list exactly.
            Dim results() As Object = Me.Invoke("AddNewPageEx", New Object() {sessionId, batchId, documentId, page, file})
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' The callback runs when the reply arrives, on a thread picked by the base protocol. The
        ''' event-based variant instead uses the caller's context.
        ''' </summary>
        Public Function BeginAddNewPageEx(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal page As PageEx, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("AddNewPageEx", New Object() {sessionId, batchId, documentId, page, file}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Reads the Integer from element 0 once EndInvoke has returned without a fault.
        ''' </summary>
        Public Function EndAddNewPageEx(ByVal asyncResult As System.IAsyncResult) As Integer
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub AddNewPageExAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal page As PageEx, ByVal file As File)
            Me.AddNewPageExAsync(sessionId, batchId, documentId, page, file, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup as above. The new Integer is delivered through
        ''' AddNewPageExCompleted.
        ''' </summary>
        Public Overloads Sub AddNewPageExAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal page As PageEx, ByVal file As File, ByVal userState As Object)
            If (Me.AddNewPageExOperationCompleted Is Nothing) Then
                Me.AddNewPageExOperationCompleted = AddressOf Me.OnAddNewPageExOperationCompleted
            End If
            Me.InvokeAsync("AddNewPageEx", New Object() {sessionId, batchId, documentId, page, file}, Me.AddNewPageExOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Follows the same dispatch path as the other completion handlers and produces
        ''' AddNewPageExCompletedEventArgs from the raw results.
        ''' </summary>
        Private Sub OnAddNewPageExOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddNewPageExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddNewPageExCompleted(Me, New AddNewPageExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Has no return value. Unlike the other page and document operations shown, it takes no
        ''' batchId: the page is addressed by documentId and pageId alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ReplacePageImage", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub ReplacePageImage(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal file As File)
            ' The result array from Invoke is discarded, so returning without an exception is the
            ' only sign of success.
            Me.Invoke("ReplacePageImage", New Object() {sessionId, documentId, pageId, file})
        End Sub

        ''' <summary>
        ''' The argument array matches ReplacePageImage exactly, because the metadata is looked up
        ''' by that name.
        ''' </summary>
        Public Function BeginReplacePageImage(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ReplacePageImage", New Object() {sessionId, documentId, pageId, file}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Still needed without a result, because EndInvoke is where a server fault or transport
        ''' error from the Begin call surfaces.
        ''' </summary>
        Public Sub EndReplacePageImage(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        Public Overloads Sub ReplacePageImageAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal file As File)
            Me.ReplacePageImageAsync(sessionId, documentId, pageId, file, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup as before. The completion event reports only error, cancellation and
        ''' user state.
        ''' </summary>
        Public Overloads Sub ReplacePageImageAsync(ByVal sessionId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.ReplacePageImageOperationCompleted Is Nothing) Then
                Me.ReplacePageImageOperationCompleted = AddressOf Me.OnReplacePageImageOperationCompleted
            End If
            Me.InvokeAsync("ReplacePageImage", New Object() {sessionId, documentId, pageId, file}, Me.ReplacePageImageOperationCompleted, userState)
        End Sub

        Private Sub OnReplacePageImageOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReplacePageImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain AsyncCompletedEventArgs is enough here because there is no return
                ' value to carry.
                RaiseEvent ReplacePageImageCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' IsNullable on the array lets a Nothing properties array be sent as a nil element instead
        ''' of being left out. IsNullable False on the items means Nothing entries inside the array
        ''' are not written.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetDocumentProperties", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SetDocumentProperties(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=True), _
            System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> ByVal properties() As RegistrationProperty)
            ' An empty array and Nothing serialize differently: an empty array gives a wrapper
            ' element with no children, and Nothing gives a nil element.
            Me.Invoke("SetDocumentProperties", New Object() {sessionId, batchId, documentId, properties})
        End Sub

        ''' <summary>
        ''' The array reference goes into the argument array as-is, so it should not be changed
        ''' until the call completes.
        ''' </summary>
        Public Function BeginSetDocumentProperties(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal properties() As RegistrationProperty, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("SetDocumentProperties", New Object() {sessionId, batchId, documentId, properties}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Raises any fault from the matching BeginSetDocumentProperties call; there is no result
        ''' to return.
        ''' </summary>
        Public Sub EndSetDocumentProperties(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        Public Overloads Sub SetDocumentPropertiesAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal properties() As RegistrationProperty)
            Me.SetDocumentPropertiesAsync(sessionId, batchId, documentId, properties, Nothing)
        End Sub

        ''' <summary>
        ''' The properties array is carried the same way as in the blocking call, and completion is
        ''' reported without a result.
        ''' </summary>
        Public Overloads Sub SetDocumentPropertiesAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal properties() As RegistrationProperty, ByVal userState As Object)
            If (Me.SetDocumentPropertiesOperationCompleted Is Nothing) Then
                Me.SetDocumentPropertiesOperationCompleted = AddressOf Me.OnSetDocumentPropertiesOperationCompleted
            End If
            Me.InvokeAsync("SetDocumentProperties", New Object() {sessionId, batchId, documentId, properties}, Me.SetDocumentPropertiesOperationCompleted, userState)
        End Sub

        Private Sub OnSetDocumentPropertiesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetDocumentPropertiesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports only error, cancellation and user state, since the operation returns
                ' nothing.
                RaiseEvent SetDocumentPropertiesCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes only a file name and no sessionId, unlike SaveCustomFile and RemoveCustomFile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadCustomFile", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function LoadCustomFile(ByVal fileName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> File
            Dim results() As Object = Me.Invoke("LoadCustomFile", New Object() {fileName})
            ' If the reply holds no "return" element, results(0) is Nothing and so is the File
            ' returned, so callers should check before use.
            Return CType(results(0), File)
        End Function

        ''' <summary>
        ''' Sends a one-element array holding just the file name.
        ''' </summary>
        Public Function BeginLoadCustomFile(ByVal fileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("LoadCustomFile", New Object() {fileName}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Uses the same cast as the blocking call and can likewise yield Nothing.
        ''' </summary>
        Public Function EndLoadCustomFile(ByVal asyncResult As System.IAsyncResult) As File
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), File)
        End Function

        Public Overloads Sub LoadCustomFileAsync(ByVal fileName As String)
            Me.LoadCustomFileAsync(fileName, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup. The File arrives through LoadCustomFileCompleted.
        ''' </summary>
        Public Overloads Sub LoadCustomFileAsync(ByVal fileName As String, ByVal userState As Object)
            If (Me.LoadCustomFileOperationCompleted Is Nothing) Then
                Me.LoadCustomFileOperationCompleted = AddressOf Me.OnLoadCustomFileOperationCompleted
            End If
            Me.InvokeAsync("LoadCustomFile", New Object() {fileName}, Me.LoadCustomFileOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The typed args wrap the File taken from the raw results.
        ''' </summary>
        Private Sub OnLoadCustomFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadCustomFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadCustomFileCompleted(Me, New LoadCustomFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Only the session and the File object are sent, and no separate name parameter exists for
        ''' this upload.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveCustomFile", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SaveCustomFile(ByVal sessionId As Integer, ByVal file As File)
            ' Nothing is read back, so success is the absence of an exception.
            Me.Invoke("SaveCustomFile", New Object() {sessionId, file})
        End Sub

        Public Function BeginSaveCustomFile(ByVal sessionId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The two values are sent in the order sessionId then file, the same as in the
            ' blocking call.
            Return Me.BeginInvoke("SaveCustomFile", New Object() {sessionId, file}, callback, asyncState)
        End Function

        Public Sub EndSaveCustomFile(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        Public Overloads Sub SaveCustomFileAsync(ByVal sessionId As Integer, ByVal file As File)
            Me.SaveCustomFileAsync(sessionId, file, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup, and completion carries no result.
        ''' </summary>
        Public Overloads Sub SaveCustomFileAsync(ByVal sessionId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.SaveCustomFileOperationCompleted Is Nothing) Then
                Me.SaveCustomFileOperationCompleted = AddressOf Me.OnSaveCustomFileOperationCompleted
            End If
            Me.InvokeAsync("SaveCustomFile", New Object() {sessionId, file}, Me.SaveCustomFileOperationCompleted, userState)
        End Sub

        Private Sub OnSaveCustomFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveCustomFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain completion args, because the save returns nothing.
                RaiseEvent SaveCustomFileCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Removes by name only, so no file content is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RemoveCustomFile", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub RemoveCustomFile(ByVal sessionId As Integer, ByVal fileName As String)
            ' The two values go in the order sessionId, fileName, and the reply carries nothing.
            Me.Invoke("RemoveCustomFile", New Object() {sessionId, fileName})
        End Sub

        Public Function BeginRemoveCustomFile(ByVal sessionId As Integer, ByVal fileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array matches RemoveCustomFile, whose metadata is found by that name.
            Return Me.BeginInvoke("RemoveCustomFile", New Object() {sessionId, fileName}, callback, asyncState)
        End Function

        Public Sub EndRemoveCustomFile(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        Public Overloads Sub RemoveCustomFileAsync(ByVal sessionId As Integer, ByVal fileName As String)
            Me.RemoveCustomFileAsync(sessionId, fileName, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup like the other event-based variants.
        ''' </summary>
        Public Overloads Sub RemoveCustomFileAsync(ByVal sessionId As Integer, ByVal fileName As String, ByVal userState As Object)
            If (Me.RemoveCustomFileOperationCompleted Is Nothing) Then
                Me.RemoveCustomFileOperationCompleted = AddressOf Me.OnRemoveCustomFileOperationCompleted
            End If
            Me.InvokeAsync("RemoveCustomFile", New Object() {sessionId, fileName}, Me.RemoveCustomFileOperationCompleted, userState)
        End Sub

        Private Sub OnRemoveCustomFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveCustomFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No result to wrap, so the plain completion args are used.
                RaiseEvent RemoveCustomFileCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The returned array is nullable, so a nil "fileNames" element comes back as Nothing
        ''' rather than an empty array. Callers iterating the result must handle both.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetCustomFileNames", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetCustomFileNames() As <System.Xml.Serialization.XmlArrayAttribute("fileNames", IsNullable:=True), _
            System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=False)> String()
            ' New Object(-1) {} is an empty array: an upper bound of -1 means zero elements,
            ' matching an operation with no parameters.
            Dim results() As Object = Me.Invoke("GetCustomFileNames", New Object(-1) {})
            ' Each name comes from a child of the "fileNames" element, and the cast turns the
            ' deserialized value into a String array.
            Return CType(results(0), String())
        End Function

        Public Function BeginGetCustomFileNames(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetCustomFileNames", New Object(-1) {}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Can return Nothing exactly as the blocking call can.
        ''' </summary>
        Public Function EndGetCustomFileNames(ByVal asyncResult As System.IAsyncResult) As String()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), String())
        End Function

        Public Overloads Sub GetCustomFileNamesAsync()
            Me.GetCustomFileNamesAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Even with no arguments, the userState is what lets handlers tell overlapping listing
        ''' calls apart.
        ''' </summary>
        Public Overloads Sub GetCustomFileNamesAsync(ByVal userState As Object)
            If (Me.GetCustomFileNamesOperationCompleted Is Nothing) Then
                Me.GetCustomFileNamesOperationCompleted = AddressOf Me.OnGetCustomFileNamesOperationCompleted
            End If
            ' Passes the same zero-length argument array as the blocking call.
            Me.InvokeAsync("GetCustomFileNames", New Object(-1) {}, Me.GetCustomFileNamesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The typed args wrap the String array, which may itself be Nothing.
        ''' </summary>
        Private Sub OnGetCustomFileNamesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetCustomFileNamesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCustomFileNamesCompleted(Me, New GetCustomFileNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' An attachment is addressed by type, objectId, batchId and projectId plus fileName. All
        ''' four integers are sent every time, in this fixed order, whatever type is given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadAttachment", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function LoadAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String) As <System.Xml.Serialization.XmlElementAttribute("return")> File
            ' The six values go in the order of the parameters above, and swapping any two
            ' integers would address a different attachment without any error here.
            Dim results() As Object = Me.Invoke("LoadAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName})
            Return CType(results(0), File)
        End Function

        Public Function BeginLoadAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("LoadAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName}, callback, asyncState)
        End Function

        ''' <summary>
        ''' The File comes from element 0 and is Nothing when the reply holds no return element.
        ''' </summary>
        Public Function EndLoadAttachment(ByVal asyncResult As System.IAsyncResult) As File
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), File)
        End Function

        Public Overloads Sub LoadAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String)
            Me.LoadAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup. The File is delivered through LoadAttachmentCompleted.
        ''' </summary>
        Public Overloads Sub LoadAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String, ByVal userState As Object)
            If (Me.LoadAttachmentOperationCompleted Is Nothing) Then
                Me.LoadAttachmentOperationCompleted = AddressOf Me.OnLoadAttachmentOperationCompleted
            End If
            Me.InvokeAsync("LoadAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName}, Me.LoadAttachmentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The typed args wrap the File from the raw results.
        ''' </summary>
        Private Sub OnLoadAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoadAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent LoadAttachmentCompleted(Me, New LoadAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Uses the same addressing values as LoadAttachment, but sends a File where LoadAttachment
        ''' takes a name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveAttachment", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub SaveAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal file As File)
            ' The result array is ignored, so an exception is the only failure signal.
            Me.Invoke("SaveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, file})
        End Sub

        Public Function BeginSaveAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal file As File, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The six values go in the same order as in SaveAttachment.
            Return Me.BeginInvoke("SaveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, file}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Surfaces any fault from BeginSaveAttachment; there is nothing to return.
        ''' </summary>
        Public Sub EndSaveAttachment(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        Public Overloads Sub SaveAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal file As File)
            Me.SaveAttachmentAsync(sessionId, type, objectId, batchId, projectId, file, Nothing)
        End Sub

        ''' <summary>
        ''' Lazy callback setup, with no result on completion.
        ''' </summary>
        Public Overloads Sub SaveAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal file As File, ByVal userState As Object)
            If (Me.SaveAttachmentOperationCompleted Is Nothing) Then
                Me.SaveAttachmentOperationCompleted = AddressOf Me.OnSaveAttachmentOperationCompleted
            End If
            Me.InvokeAsync("SaveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, file}, Me.SaveAttachmentOperationCompleted, userState)
        End Sub

        Private Sub OnSaveAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The plain completion args suffice because the save returns nothing.
                RaiseEvent SaveAttachmentCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Uses the same addressing as LoadAttachment and SaveAttachment, and no result comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RemoveAttachment", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Sub RemoveAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String)
            ' The reply is discarded, so returning without an exception means the call succeeded.
            Me.Invoke("RemoveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName})
        End Sub

        Public Function BeginRemoveAttachment(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array matches RemoveAttachment, whose metadata is found by that name.
            Return Me.BeginInvoke("RemoveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName}, callback, asyncState)
        End Function

        ''' <summary>
        ''' Raises any fault from the matching Begin call.
        ''' </summary>
        Public Sub EndRemoveAttachment(ByVal asyncResult As System.IAsyncResult)
            Me.EndInvoke(asyncResult)
        End Sub

        ''' <summary>
        ''' Starts the removal without a user token, so the completion reports Nothing as UserState.
        ''' </summary>
        Public Overloads Sub RemoveAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String)
            Me.RemoveAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, Nothing)
        End Sub

        ''' <summary>
        ''' Fills the callback field on first use, as the other event-based variants do.
        ''' </summary>
        Public Overloads Sub RemoveAttachmentAsync(ByVal sessionId As Integer, ByVal type As Integer, ByVal objectId As Integer, ByVal batchId As Integer, ByVal projectId As Integer, ByVal fileName As String, ByVal userState As Object)
            If (Me.RemoveAttachmentOperationCompleted Is Nothing) Then
                Me.RemoveAttachmentOperationCompleted = AddressOf Me.OnRemoveAttachmentOperationCompleted
            End If
            ' The six values must keep RemoveAttachment's parameter order, and the callback field
            ' set above receives the completion.
            Me.InvokeAsync("RemoveAttachment", New Object() {sessionId, type, objectId, batchId, projectId, fileName}, Me.RemoveAttachmentOperationCompleted, userState)
        End Sub

    End Class

End Namespace
