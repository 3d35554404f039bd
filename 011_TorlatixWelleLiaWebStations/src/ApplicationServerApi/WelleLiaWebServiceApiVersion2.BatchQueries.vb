' Calls a remote SOAP service to check sessions, read batch types, batches, detailed batch views
' and documents, update, open and close batches, and delete pages, all through the request
' machinery this class inherits from SoapHttpClientProtocol. Each operation comes as a blocking
' call built on Invoke and as a Begin/End pair built on BeginInvoke and EndInvoke. Every operation
' except DeletePage also has an event-based pair of Async overloads, whose completion goes through
' a private handler that raises a matching Completed event. Each event-based operation creates its
' completion delegate on first use, stores it in an instance field and reuses it on later calls.
' Every method that returns a value reads element 0 of the object array the base class hands back
' and casts it to the declared return type.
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
        
        ''' <summary>
        ''' The attribute sets the SOAPAction header to "#IsSessionExists", the namespace of the
        ''' request and response wrapper elements, and literal, wrapped encoding, so the single
        ''' argument is sent as a child element named after the parameter inside an element named
        ''' after the method. The base class finds this method by the name string passed to Invoke
        ''' and reads these settings from it by reflection, so renaming the method or its parameter
        ''' changes what goes over the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#IsSessionExists", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsSessionExists(ByVal sessionId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' Invoke serializes the array in the order of the method's parameters, blocks until
            ' the response arrives, and returns the deserialized return value as element 0. A SOAP
            ' fault from the server surfaces as a SoapException, and an HTTP or network failure
            ' surfaces as a WebException, so neither reaches the cast below.
            Dim results() As Object = Me.Invoke("IsSessionExists", New Object() {sessionId})
            ' If element 0 is Nothing, CType to Boolean yields False, so an empty result reads the
            ' same as a negative answer; any other non-Boolean value throws InvalidCastException.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking and returns at once. The callback, if given,
        ''' runs on a thread the caller does not control once the response is in. The caller must
        ''' pass the returned IAsyncResult to EndIsSessionExists to get the value or the failure.
        ''' </summary>
        Public Function BeginIsSessionExists(ByVal sessionId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("IsSessionExists", New Object() {sessionId}, callback, asyncState)
        End Function
        
        Public Function EndIsSessionExists(ByVal asyncResult As System.IAsyncResult) As Boolean
            ' EndInvoke waits if the call has not finished yet, and rethrows any SOAP fault or
            ' transport error that occurred. It should be called exactly once per
            ' BeginIsSessionExists.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as the user state, so completion handlers of calls started this way all
        ''' receive the same state and cannot be told apart through it.
        ''' </summary>
        Public Overloads Sub IsSessionExistsAsync(ByVal sessionId As Integer)
            Me.IsSessionExistsAsync(sessionId, Nothing)
        End Sub
        
        Public Overloads Sub IsSessionExistsAsync(ByVal sessionId As Integer, ByVal userState As Object)
            ' The completion delegate is built only once per instance and then reused, so repeated
            ' calls do not allocate a new delegate each time. Every Async overload in the class
            ' follows this same check-then-assign step.
            If (Me.IsSessionExistsOperationCompleted Is Nothing) Then
                Me.IsSessionExistsOperationCompleted = AddressOf Me.OnIsSessionExistsOperationCompleted
            End If
            ' InvokeAsync returns immediately and later calls the cached delegate through the
            ' synchronization context captured at this point, so in a UI app the Completed event
            ' is raised on the UI thread. userState comes back unchanged in the event arguments
            ' and is also the key that CancelAsync takes to cancel this particular call.
            Me.InvokeAsync("IsSessionExists", New Object() {sessionId}, Me.IsSessionExistsOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsSessionExistsOperationCompleted(ByVal arg As Object)
            ' InvokeAsync always hands its callback an InvokeCompletedEventArgs, so this cast only
            ' restates the type of the untyped argument.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are forwarded as they are. A handler must
            ' check Error and Cancelled before using the result, because on failure or
            ' cancellation Results carries no valid value.
            RaiseEvent IsSessionExistsCompleted(Me, New IsSessionExistsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Same SOAP settings as the other operations, with "#GetBatchType" as the action;
        ''' batchTypeId is sent as the element batchTypeId and the reply is read from an element
        ''' named "return".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchType", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatchType(ByVal batchTypeId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> BatchType
            Dim results() As Object = Me.Invoke("GetBatchType", New Object() {batchTypeId})
            ' A reply whose return element is missing or nil comes back as Nothing, so callers
            ' must handle a Nothing BatchType as well as a populated one.
            Return CType(results(0),BatchType)
        End Function
        
        Public Function BeginGetBatchType(ByVal batchTypeId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array must list values in the same order as the parameters of
            ' GetBatchType, because the base class pairs array entries with that method's
            ' parameters by position.
            Return Me.BeginInvoke("GetBatchType", New Object() {batchTypeId}, callback, asyncState)
        End Function
        
        Public Function EndGetBatchType(ByVal asyncResult As System.IAsyncResult) As BatchType
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Same waiting, rethrowing and Nothing behavior as GetBatchType, and only valid for an
            ' IAsyncResult from BeginGetBatchType.
            Return CType(results(0),BatchType)
        End Function
        
        Public Overloads Sub GetBatchTypeAsync(ByVal batchTypeId As Integer)
            Me.GetBatchTypeAsync(batchTypeId, Nothing)
        End Sub
        
        Public Overloads Sub GetBatchTypeAsync(ByVal batchTypeId As Integer, ByVal userState As Object)
            ' Each operation keeps its own cached delegate field, so completions of
            ' GetBatchTypeAsync never raise another operation's event.
            If (Me.GetBatchTypeOperationCompleted Is Nothing) Then
                Me.GetBatchTypeOperationCompleted = AddressOf Me.OnGetBatchTypeOperationCompleted
            End If
            Me.InvokeAsync("GetBatchType", New Object() {batchTypeId}, Me.GetBatchTypeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchTypeOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Raises GetBatchTypeCompleted on the context captured when GetBatchTypeAsync was
            ' called; Error holds any failure instead of it being thrown.
            RaiseEvent GetBatchTypeCompleted(Me, New GetBatchTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' The return array is serialized as an element named "batches" holding one child per
        ''' Batch. IsNullable true on the array means the server may send it as nil, while
        ''' IsNullable false on the items means entries are not expected to be nil.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatches", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatches(ByVal projectId As Integer) As <System.Xml.Serialization.XmlArrayAttribute("batches", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> Batch()
            Dim results() As Object = Me.Invoke("GetBatches", New Object() {projectId})
            ' A nil "batches" element turns into Nothing, while an empty "batches" element turns
            ' into an array of length 0. Callers must treat both as "no batches" and check for
            ' Nothing before reading Length.
            Return CType(results(0),Batch())
        End Function
        
        Public Function BeginGetBatches(ByVal projectId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Takes only the project id, like GetBatches. The batches come back through
            ' EndGetBatches, not through the callback itself.
            Return Me.BeginInvoke("GetBatches", New Object() {projectId}, callback, asyncState)
        End Function
        
        Public Function EndGetBatches(ByVal asyncResult As System.IAsyncResult) As Batch()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Returns the same Nothing or possibly empty Batch array as GetBatches.
            Return CType(results(0),Batch())
        End Function
        
        Public Overloads Sub GetBatchesAsync(ByVal projectId As Integer)
            Me.GetBatchesAsync(projectId, Nothing)
        End Sub
        
        Public Overloads Sub GetBatchesAsync(ByVal projectId As Integer, ByVal userState As Object)
            If (Me.GetBatchesOperationCompleted Is Nothing) Then
                ' Reuses the cached GetBatches delegate after the first Async call on this
                ' instance.
                Me.GetBatchesOperationCompleted = AddressOf Me.OnGetBatchesOperationCompleted
            End If
            Me.InvokeAsync("GetBatches", New Object() {projectId}, Me.GetBatchesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchesOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Handlers get the array through the event arguments and must apply the same Nothing
            ' and empty checks as for GetBatches.
            RaiseEvent GetBatchesCompleted(Me, New GetBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' A single Batch looked up by id, with "#GetBatch" as the action and "return" as the
        ''' result element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBatch(ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Batch
            Dim results() As Object = Me.Invoke("GetBatch", New Object() {batchId})
            ' Nothing comes back when the response has no batch in the return element, so a
            ' missing batch does not raise an exception here.
            Return CType(results(0),Batch)
        End Function
        
        Public Function BeginGetBatch(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetBatch", New Object() {batchId}, callback, asyncState)
        End Function
        
        Public Function EndGetBatch(ByVal asyncResult As System.IAsyncResult) As Batch
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Batch)
        End Function
        
        Public Overloads Sub GetBatchAsync(ByVal batchId As Integer)
            Me.GetBatchAsync(batchId, Nothing)
        End Sub
        
        Public Overloads Sub GetBatchAsync(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetBatchOperationCompleted Is Nothing) Then
                Me.GetBatchOperationCompleted = AddressOf Me.OnGetBatchOperationCompleted
            End If
            Me.InvokeAsync("GetBatch", New Object() {batchId}, Me.GetBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBatchOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetBatchCompleted(Me, New GetBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Three parameters are sent, in this order, as elements projectId, userId and
        ''' onlyPrivateBatches inside a GetDetailedBatches wrapper. The result uses the same
        ''' nullable array element, "detailedBatches", as GetBatches does with "batches".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatches", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDetailedBatches(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlArrayAttribute("detailedBatches", IsNullable:=true), System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)> DetailedBatch()
            ' For example, GetDetailedBatches(7, 3, True) builds the array {7, 3, True}, which
            ' serializes as projectId 7, userId 3 and onlyPrivateBatches true. Swapping two
            ' entries in this array would send each value under the wrong element name.
            Dim results() As Object = Me.Invoke("GetDetailedBatches", New Object() {projectId, userId, onlyPrivateBatches})
            ' Same Nothing or empty array cases as GetBatches, here with DetailedBatch elements.
            Return CType(results(0),DetailedBatch())
        End Function
        
        Public Function BeginGetDetailedBatches(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The argument array is identical to the synchronous call, so any change to the
            ' parameter list must be made in the synchronous method, in both Async overloads and
            ' here together.
            Return Me.BeginInvoke("GetDetailedBatches", New Object() {projectId, userId, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        Public Function EndGetDetailedBatches(ByVal asyncResult As System.IAsyncResult) As DetailedBatch()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DetailedBatch())
        End Function
        
        Public Overloads Sub GetDetailedBatchesAsync(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean)
            ' Forwards all three filters unchanged and adds a Nothing user state.
            Me.GetDetailedBatchesAsync(projectId, userId, onlyPrivateBatches, Nothing)
        End Sub
        
        Public Overloads Sub GetDetailedBatchesAsync(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetDetailedBatchesOperationCompleted Is Nothing) Then
                Me.GetDetailedBatchesOperationCompleted = AddressOf Me.OnGetDetailedBatchesOperationCompleted
            End If
            ' Captures the three filter values in a new array each call, so changing the caller's
            ' variables after this returns does not affect the request.
            Me.InvokeAsync("GetDetailedBatches", New Object() {projectId, userId, onlyPrivateBatches}, Me.GetDetailedBatchesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDetailedBatchesOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDetailedBatchesCompleted(Me, New GetDetailedBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Detailed view of one batch by id, returned from the "return" element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDetailedBatch(ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> DetailedBatch
            Dim results() As Object = Me.Invoke("GetDetailedBatch", New Object() {batchId})
            ' Nothing when the server returns no such batch in the return element.
            Return CType(results(0),DetailedBatch)
        End Function
        
        Public Function BeginGetDetailedBatch(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDetailedBatch", New Object() {batchId}, callback, asyncState)
        End Function
        
        Public Function EndGetDetailedBatch(ByVal asyncResult As System.IAsyncResult) As DetailedBatch
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DetailedBatch)
        End Function
        
        Public Overloads Sub GetDetailedBatchAsync(ByVal batchId As Integer)
            Me.GetDetailedBatchAsync(batchId, Nothing)
        End Sub
        
        Public Overloads Sub GetDetailedBatchAsync(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetDetailedBatchOperationCompleted Is Nothing) Then
                Me.GetDetailedBatchOperationCompleted = AddressOf Me.OnGetDetailedBatchOperationCompleted
            End If
            Me.InvokeAsync("GetDetailedBatch", New Object() {batchId}, Me.GetDetailedBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDetailedBatchOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDetailedBatchCompleted(Me, New GetDetailedBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Takes the same parameters and uses the same "detailedBatches" array element name as
        ''' GetDetailedBatches, but deserializes the items as DetailedBatch2. The attributes on the
        ''' return value appear in a different order, which has no effect on serialization.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatches2", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDetailedBatches2(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean) As <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false), System.Xml.Serialization.XmlArrayAttribute("detailedBatches", IsNullable:=true)> DetailedBatch2()
            Dim results() As Object = Me.Invoke("GetDetailedBatches2", New Object() {projectId, userId, onlyPrivateBatches})
            ' The array may be Nothing or empty, as with the other array results; an item type
            ' that does not match DetailedBatch2 makes the cast throw InvalidCastException.
            Return CType(results(0),DetailedBatch2())
        End Function
        
        Public Function BeginGetDetailedBatches2(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the action name "GetDetailedBatches2", not "GetDetailedBatches", so the two
            ' Begin methods reach different server operations even though their arguments look the
            ' same.
            Return Me.BeginInvoke("GetDetailedBatches2", New Object() {projectId, userId, onlyPrivateBatches}, callback, asyncState)
        End Function
        
        Public Function EndGetDetailedBatches2(ByVal asyncResult As System.IAsyncResult) As DetailedBatch2()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DetailedBatch2())
        End Function
        
        Public Overloads Sub GetDetailedBatches2Async(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean)
            Me.GetDetailedBatches2Async(projectId, userId, onlyPrivateBatches, Nothing)
        End Sub
        
        Public Overloads Sub GetDetailedBatches2Async(ByVal projectId As Integer, ByVal userId As Integer, ByVal onlyPrivateBatches As Boolean, ByVal userState As Object)
            If (Me.GetDetailedBatches2OperationCompleted Is Nothing) Then
                Me.GetDetailedBatches2OperationCompleted = AddressOf Me.OnGetDetailedBatches2OperationCompleted
            End If
            ' The event raised on completion is GetDetailedBatches2Completed, separate from
            ' GetDetailedBatchesCompleted, so a handler on one never sees results of the other.
            Me.InvokeAsync("GetDetailedBatches2", New Object() {projectId, userId, onlyPrivateBatches}, Me.GetDetailedBatches2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDetailedBatches2OperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDetailedBatches2Completed(Me, New GetDetailedBatches2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Single-batch counterpart of GetDetailedBatches2, returning a DetailedBatch2 from the
        ''' "return" element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatch2", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDetailedBatch2(ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> DetailedBatch2
            Dim results() As Object = Me.Invoke("GetDetailedBatch2", New Object() {batchId})
            ' Nothing when no batch is returned.
            Return CType(results(0),DetailedBatch2)
        End Function
        
        Public Function BeginGetDetailedBatch2(ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDetailedBatch2", New Object() {batchId}, callback, asyncState)
        End Function
        
        Public Function EndGetDetailedBatch2(ByVal asyncResult As System.IAsyncResult) As DetailedBatch2
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DetailedBatch2)
        End Function
        
        Public Overloads Sub GetDetailedBatch2Async(ByVal batchId As Integer)
            Me.GetDetailedBatch2Async(batchId, Nothing)
        End Sub
        
        Public Overloads Sub GetDetailedBatch2Async(ByVal batchId As Integer, ByVal userState As Object)
            If (Me.GetDetailedBatch2OperationCompleted Is Nothing) Then
                Me.GetDetailedBatch2OperationCompleted = AddressOf Me.OnGetDetailedBatch2OperationCompleted
            End If
            ' Runs independently of GetDetailedBatchAsync, because each has its own action name,
            ' cached delegate and Completed event.
            Me.InvokeAsync("GetDetailedBatch2", New Object() {batchId}, Me.GetDetailedBatch2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDetailedBatch2OperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDetailedBatch2Completed(Me, New GetDetailedBatch2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Sends the session id and a whole Batch object, which the XML serializer writes out as an
        ''' element named batch, and expects no return value. The Batch instance is serialized as it
        ''' is at the moment of the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UpdateBatch(ByVal sessionId As Integer, ByVal batch As Batch)
            ' The response has no result, so the returned array is ignored, but a SOAP fault or
            ' transport error is still thrown from Invoke, and that is the only sign that an
            ' update failed.
            Me.Invoke("UpdateBatch", New Object() {sessionId, batch})
        End Sub
        
        Public Function BeginUpdateBatch(ByVal sessionId As Integer, ByVal batch As Batch, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The batch is serialized when the request is actually written, so the caller should
            ' not change the Batch object until EndUpdateBatch has returned.
            Return Me.BeginInvoke("UpdateBatch", New Object() {sessionId, batch}, callback, asyncState)
        End Function
        
        Public Sub EndUpdateBatch(ByVal asyncResult As System.IAsyncResult)
            ' Called only to wait for completion and to rethrow any failure; skipping it hides
            ' errors from BeginUpdateBatch.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub UpdateBatchAsync(ByVal sessionId As Integer, ByVal batch As Batch)
            Me.UpdateBatchAsync(sessionId, batch, Nothing)
        End Sub
        
        Public Overloads Sub UpdateBatchAsync(ByVal sessionId As Integer, ByVal batch As Batch, ByVal userState As Object)
            If (Me.UpdateBatchOperationCompleted Is Nothing) Then
                Me.UpdateBatchOperationCompleted = AddressOf Me.OnUpdateBatchOperationCompleted
            End If
            ' The same rule holds as for BeginUpdateBatch: leave the Batch unchanged until
            ' UpdateBatchCompleted is raised.
            Me.InvokeAsync("UpdateBatch", New Object() {sessionId, batch}, Me.UpdateBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateBatchOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' With no result to carry, completion uses the plain AsyncCompletedEventArgs, so
            ' handlers only get Error, Cancelled and UserState.
            RaiseEvent UpdateBatchCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Sends a session id and a batch id and reads back a Boolean from the "return" element.
        ''' The proxy does not check or track which batches are open; that state lives only on the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function OpenBatch(ByVal sessionId As Integer, ByVal batchId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            Dim results() As Object = Me.Invoke("OpenBatch", New Object() {sessionId, batchId})
            ' A missing return value reads as False, the same as an explicit False from the
            ' server.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginOpenBatch(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("OpenBatch", New Object() {sessionId, batchId}, callback, asyncState)
        End Function
        
        Public Function EndOpenBatch(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Rethrows failures from BeginOpenBatch; a False result means the server answered
            ' without a fault.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub OpenBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer)
            Me.OpenBatchAsync(sessionId, batchId, Nothing)
        End Sub
        
        Public Overloads Sub OpenBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal userState As Object)
            If (Me.OpenBatchOperationCompleted Is Nothing) Then
                Me.OpenBatchOperationCompleted = AddressOf Me.OnOpenBatchOperationCompleted
            End If
            Me.InvokeAsync("OpenBatch", New Object() {sessionId, batchId}, Me.OpenBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnOpenBatchOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' The Boolean result reaches handlers inside OpenBatchCompletedEventArgs, together
            ' with any Error.
            RaiseEvent OpenBatchCompleted(Me, New OpenBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Takes the same session id and batch id as OpenBatch and returns nothing. The proxy
        ''' enforces no pairing or order between OpenBatch and CloseBatch, so any such order is a
        ''' matter for the caller and the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseBatch", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub CloseBatch(ByVal sessionId As Integer, ByVal batchId As Integer)
            ' As with UpdateBatch, the result array is discarded and only a thrown exception
            ' reports failure.
            Me.Invoke("CloseBatch", New Object() {sessionId, batchId})
        End Sub
        
        Public Function BeginCloseBatch(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("CloseBatch", New Object() {sessionId, batchId}, callback, asyncState)
        End Function
        
        Public Sub EndCloseBatch(ByVal asyncResult As System.IAsyncResult)
            ' Only rethrows a failure from BeginCloseBatch; there is no value to return.
            Me.EndInvoke(asyncResult)
        End Sub
        
        Public Overloads Sub CloseBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer)
            Me.CloseBatchAsync(sessionId, batchId, Nothing)
        End Sub
        
        Public Overloads Sub CloseBatchAsync(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal userState As Object)
            If (Me.CloseBatchOperationCompleted Is Nothing) Then
                Me.CloseBatchOperationCompleted = AddressOf Me.OnCloseBatchOperationCompleted
            End If
            Me.InvokeAsync("CloseBatch", New Object() {sessionId, batchId}, Me.CloseBatchOperationCompleted, userState)
        End Sub
        
        Private Sub OnCloseBatchOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Plain AsyncCompletedEventArgs, because CloseBatch has no result.
            RaiseEvent CloseBatchCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Looks up a document by both the batch id and the document id, sent in that order as
        ''' elements batchId and documentId, and returns a DocumentEx.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocument", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocument(ByVal batchId As Integer, ByVal documentId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> DocumentEx
            ' Swapping batchId and documentId in this array would send each value under the
            ' other's element name without any compile-time error, since both are Integer.
            Dim results() As Object = Me.Invoke("GetDocument", New Object() {batchId, documentId})
            ' Nothing when the server returns no document in the return element.
            Return CType(results(0),DocumentEx)
        End Function
        
        Public Function BeginGetDocument(ByVal batchId As Integer, ByVal documentId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDocument", New Object() {batchId, documentId}, callback, asyncState)
        End Function
        
        Public Function EndGetDocument(ByVal asyncResult As System.IAsyncResult) As DocumentEx
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),DocumentEx)
        End Function
        
        Public Overloads Sub GetDocumentAsync(ByVal batchId As Integer, ByVal documentId As Integer)
            Me.GetDocumentAsync(batchId, documentId, Nothing)
        End Sub
        
        Public Overloads Sub GetDocumentAsync(ByVal batchId As Integer, ByVal documentId As Integer, ByVal userState As Object)
            If (Me.GetDocumentOperationCompleted Is Nothing) Then
                Me.GetDocumentOperationCompleted = AddressOf Me.OnGetDocumentOperationCompleted
            End If
            Me.InvokeAsync("GetDocument", New Object() {batchId, documentId}, Me.GetDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocumentOperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDocumentCompleted(Me, New GetDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Same two ids as GetDocument, but the action name and result type are GetDocument2 and
        ''' Document2.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocument2", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDocument2(ByVal batchId As Integer, ByVal documentId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Document2
            Dim results() As Object = Me.Invoke("GetDocument2", New Object() {batchId, documentId})
            ' Nothing when no document is returned; a reply of a different type makes the cast
            ' throw InvalidCastException.
            Return CType(results(0),Document2)
        End Function
        
        Public Function BeginGetDocument2(ByVal batchId As Integer, ByVal documentId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetDocument2", New Object() {batchId, documentId}, callback, asyncState)
        End Function
        
        Public Function EndGetDocument2(ByVal asyncResult As System.IAsyncResult) As Document2
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),Document2)
        End Function
        
        Public Overloads Sub GetDocument2Async(ByVal batchId As Integer, ByVal documentId As Integer)
            Me.GetDocument2Async(batchId, documentId, Nothing)
        End Sub
        
        Public Overloads Sub GetDocument2Async(ByVal batchId As Integer, ByVal documentId As Integer, ByVal userState As Object)
            If (Me.GetDocument2OperationCompleted Is Nothing) Then
                Me.GetDocument2OperationCompleted = AddressOf Me.OnGetDocument2OperationCompleted
            End If
            ' Uses its own cached delegate and raises GetDocument2Completed, separate from
            ' GetDocumentAsync.
            Me.InvokeAsync("GetDocument2", New Object() {batchId, documentId}, Me.GetDocument2OperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDocument2OperationCompleted(ByVal arg As Object)
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetDocument2Completed(Me, New GetDocument2CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End Sub
        
        ''' <summary>
        ''' Four Integer ids are sent as elements sessionId, batchId, documentId and pageId, in that
        ''' order, and a Boolean comes back in "return".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeletePage", RequestNamespace:="urn:http://www.torlatix.com/WelleLia", ResponseNamespace:="urn:http://www.torlatix.com/WelleLia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeletePage(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal pageId As Integer) As <System.Xml.Serialization.XmlElementAttribute("return")> Boolean
            ' For example, DeletePage(12, 5, 40, 2) sends {12, 5, 40, 2}; because all four are
            ' Integer, a mistake in argument order still compiles and targets the wrong page.
            Dim results() As Object = Me.Invoke("DeletePage", New Object() {sessionId, batchId, documentId, pageId})
            ' A missing return value reads as False, so False can mean either a negative server
            ' answer or an empty response, while faults still arrive as exceptions.
            Return CType(results(0),Boolean)
        End Function
        
        Public Function BeginDeletePage(ByVal sessionId As Integer, ByVal batchId As Integer, ByVal documentId As Integer, ByVal pageId As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Builds the same four-element array in the same order as DeletePage.
            Return Me.BeginInvoke("DeletePage", New Object() {sessionId, batchId, documentId, pageId}, callback, asyncState)
        End Function
        
        Public Function EndDeletePage(ByVal asyncResult As System.IAsyncResult) As Boolean
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Waits if needed, rethrows any failure from BeginDeletePage, and otherwise returns
            ' the Boolean as DeletePage does.
            Return CType(results(0),Boolean)
        End Function
        
    End Class
    
End Namespace
