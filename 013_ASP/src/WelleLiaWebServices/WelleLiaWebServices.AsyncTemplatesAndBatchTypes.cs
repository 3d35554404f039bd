/*
 * Client-side SOAP proxy operations for template check-out, template info and ordering,
 * attachments, and batch types, built on SoapHttpClientProtocol. Each operation has up to three
 * calling styles that all go through the base class: a blocking method calling Invoke, a Begin/End
 * pair over IAsyncResult, and an event-based Async method calling InvokeAsync whose completion
 * runs a private handler that raises a matching Completed event. The string name given to Invoke,
 * BeginInvoke and InvokeAsync picks the attributed blocking method whose metadata drives
 * serialization. Values come back as an object array holding the return value first, then any out
 * or ref parameters in declaration order.
 */
namespace WelleLiaWebServices
{
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;

    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        /// <summary>
        /// The attribute sets the SOAPAction header, the namespace of the request and response
        /// wrapper elements, and literal, wrapped document style, so each parameter becomes a child
        /// element of a wrapper named after the operation.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UndoCheckoutTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UndoCheckoutTemplate(int sessionId, int templateId) {
            // Invoke blocks until the response arrives and throws if the server returns a fault or
            // the transport fails. The name string must stay equal to this method's name, and the
            // array must list the parameters in declaration order, because the base class finds
            // this method's metadata by that name and serializes values by position.
            object[] results = this.Invoke("UndoCheckoutTemplate", new object[] {
                        sessionId,
                        templateId});
        }
        
        /// <summary>
        /// Starts the same request without blocking and returns at once; the returned IAsyncResult
        /// must be passed to EndUndoCheckoutTemplate to finish the call and observe any error. The
        /// callback is not marshalled to the caller's synchronization context.
        /// </summary>
        public System.IAsyncResult BeginUndoCheckoutTemplate(int sessionId, int templateId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UndoCheckoutTemplate", new object[] {
                        sessionId,
                        templateId}, callback, asyncState);
        }
        
        /// <summary>
        /// Blocks until the request started by BeginUndoCheckoutTemplate completes, and rethrows
        /// any fault or transport error raised during it.
        /// </summary>
        public void EndUndoCheckoutTemplate(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <summary>
        /// Passing null means the Completed event will report a null UserState and the caller
        /// cannot tell overlapping calls apart.
        /// </summary>
        public void UndoCheckoutTemplateAsync(int sessionId, int templateId) {
            this.UndoCheckoutTemplateAsync(sessionId, templateId, null);
        }

        public void UndoCheckoutTemplateAsync(int sessionId, int templateId, object userState) {
            // The callback delegate is created once per proxy instance on first use and then
            // reused by every later call to this operation.
            if ((this.UndoCheckoutTemplateOperationCompleted == null)) {
                this.UndoCheckoutTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUndoCheckoutTemplateOperationCompleted);
            }
            // InvokeAsync captures the current synchronization context at call time, so the
            // completion handler, and with it the Completed event, runs on that context, such as a
            // UI thread. The userState is handed back unchanged in the event arguments.
            this.InvokeAsync("UndoCheckoutTemplate", new object[] {
                        sessionId,
                        templateId}, this.UndoCheckoutTemplateOperationCompleted, userState);
        }
        /// <summary>
        /// Converts the base class's InvokeCompletedEventArgs into the public event arguments and
        /// raises UndoCheckoutTemplateCompleted. With no subscriber the outcome, including any
        /// error, is dropped silently. Cancelled is true when the base class's CancelAsync was
        /// called with the same userState.
        /// </summary>
        private void OnUndoCheckoutTemplateOperationCompleted(object arg) {
            if ((this.UndoCheckoutTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UndoCheckoutTemplateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The TemplateInfo object is serialized by XmlSerializer as a child element of the request
        /// wrapper, so its public members define what the server receives.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateTemplateInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateTemplateInfo(int sessionId, TemplateInfo templateInfo) {
            // Blocks until the server replies; nothing is returned, so success is signalled only
            // by the absence of an exception.
            object[] results = this.Invoke("UpdateTemplateInfo", new object[] {
                        sessionId,
                        templateInfo});
        }
        
        /// <summary>
        /// Non-blocking start of UpdateTemplateInfo; must be finished with EndUpdateTemplateInfo
        /// using the returned IAsyncResult.
        /// </summary>
        public System.IAsyncResult BeginUpdateTemplateInfo(int sessionId, TemplateInfo templateInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UpdateTemplateInfo", new object[] {
                        sessionId,
                        templateInfo}, callback, asyncState);
        }
        
        public void EndUpdateTemplateInfo(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void UpdateTemplateInfoAsync(int sessionId, TemplateInfo templateInfo) {
            this.UpdateTemplateInfoAsync(sessionId, templateInfo, null);
        }

        /// <summary>
        /// Same lazy callback pattern as the other operations: the first call creates the delegate,
        /// and later calls reuse it.
        /// </summary>
        public void UpdateTemplateInfoAsync(int sessionId, TemplateInfo templateInfo, object userState) {
            if ((this.UpdateTemplateInfoOperationCompleted == null)) {
                this.UpdateTemplateInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateTemplateInfoOperationCompleted);
            }
            this.InvokeAsync("UpdateTemplateInfo", new object[] {
                        sessionId,
                        templateInfo}, this.UpdateTemplateInfoOperationCompleted, userState);
        }
        /// <summary>
        /// The operation returns no value, so the plain AsyncCompletedEventArgs carries only the
        /// error, cancellation flag and user state.
        /// </summary>
        private void OnUpdateTemplateInfoOperationCompleted(object arg) {
            if ((this.UpdateTemplateInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UpdateTemplateInfoCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Sends four integers as separate elements, in the order sessionId, templateId, projectId,
        /// previousId; reordering the parameters changes which element receives which value.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#MoveTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void MoveTemplate(int sessionId, int templateId, int projectId, int previousId) {
            // The array order must match the parameter order above, because values are bound to
            // elements by position.
            object[] results = this.Invoke("MoveTemplate", new object[] {
                        sessionId,
                        templateId,
                        projectId,
                        previousId});
        }
        
        public System.IAsyncResult BeginMoveTemplate(int sessionId, int templateId, int projectId, int previousId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("MoveTemplate", new object[] {
                        sessionId,
                        templateId,
                        projectId,
                        previousId}, callback, asyncState);
        }
        
        public void EndMoveTemplate(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void MoveTemplateAsync(int sessionId, int templateId, int projectId, int previousId) {
            this.MoveTemplateAsync(sessionId, templateId, projectId, previousId, null);
        }

        public void MoveTemplateAsync(int sessionId, int templateId, int projectId, int previousId, object userState) {
            if ((this.MoveTemplateOperationCompleted == null)) {
                this.MoveTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnMoveTemplateOperationCompleted);
            }
            // The array must list the same four values in the same order as the blocking call so
            // the server sees an identical request.
            this.InvokeAsync("MoveTemplate", new object[] {
                        sessionId,
                        templateId,
                        projectId,
                        previousId}, this.MoveTemplateOperationCompleted, userState);
        }
        private void OnMoveTemplateOperationCompleted(object arg) {
            if ((this.MoveTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.MoveTemplateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The return value is read from a response element named "return"; the out byte array
        /// travels as base64Binary text and is decoded back to bytes by the serializer.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadTemplateAttachment", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool LoadTemplateAttachment(int projectId, int templateId, string name, [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] out byte[] stream) {
            // Only the three input parameters go into the request; the out parameter is not sent
            // and is filled from the response instead.
            object[] results = this.Invoke("LoadTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name});
            // Out values follow the return value in the results array, so index 1 holds the
            // decoded attachment bytes; for a reply of true plus a 10-byte payload, results is
            // {true, byte[10]}.
            stream = ((byte[])(results[1]));
            // Unboxes the operation's boolean return value from the first slot.
            return ((bool)(results[0]));
        }
        
        /// <summary>
        /// The Begin variant has no out parameter, because the bytes exist only after the reply;
        /// they are obtained from EndLoadTemplateAttachment.
        /// </summary>
        public System.IAsyncResult BeginLoadTemplateAttachment(int projectId, int templateId, string name, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("LoadTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name}, callback, asyncState);
        }
        
        /// <summary>
        /// Reads results in the same layout as the blocking call: index 0 is the boolean return
        /// value and index 1 the attachment bytes delivered through the out parameter.
        /// </summary>
        public bool EndLoadTemplateAttachment(System.IAsyncResult asyncResult, out byte[] stream) {
            object[] results = this.EndInvoke(asyncResult);
            stream = ((byte[])(results[1]));
            return ((bool)(results[0]));
        }
        
        public void LoadTemplateAttachmentAsync(int projectId, int templateId, string name) {
            this.LoadTemplateAttachmentAsync(projectId, templateId, name, null);
        }

        public void LoadTemplateAttachmentAsync(int projectId, int templateId, string name, object userState) {
            if ((this.LoadTemplateAttachmentOperationCompleted == null)) {
                this.LoadTemplateAttachmentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadTemplateAttachmentOperationCompleted);
            }
            this.InvokeAsync("LoadTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name}, this.LoadTemplateAttachmentOperationCompleted, userState);
        }
        private void OnLoadTemplateAttachmentOperationCompleted(object arg) {
            if ((this.LoadTemplateAttachmentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Unlike the void operations, this passes invokeArgs.Results to a dedicated
                // event-args type so subscribers can reach the returned values.
                this.LoadTemplateAttachmentCompleted(this, new LoadTemplateAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The byte array is encoded as base64Binary text inside the request body, so the whole
        /// payload is held in memory and grows by about a third on the wire.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveTemplateAttachment", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveTemplateAttachment(int projectId, int templateId, string name, [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] byte[] stream) {
            // All four values are sent, including the byte array; the response carries nothing the
            // caller uses.
            object[] results = this.Invoke("SaveTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name,
                        stream});
        }
        
        /// <summary>
        /// Non-blocking start of the upload; the stream array is serialized when the request is
        /// written, so it should not be changed before the call completes.
        /// </summary>
        public System.IAsyncResult BeginSaveTemplateAttachment(int projectId, int templateId, string name, byte[] stream, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name,
                        stream}, callback, asyncState);
        }
        
        public void EndSaveTemplateAttachment(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveTemplateAttachmentAsync(int projectId, int templateId, string name, byte[] stream) {
            this.SaveTemplateAttachmentAsync(projectId, templateId, name, stream, null);
        }

        /// <summary>
        /// The stream argument is carried in the argument array until the request is sent; the
        /// completion event reports only error, cancellation and user state.
        /// </summary>
        public void SaveTemplateAttachmentAsync(int projectId, int templateId, string name, byte[] stream, object userState) {
            if ((this.SaveTemplateAttachmentOperationCompleted == null)) {
                this.SaveTemplateAttachmentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveTemplateAttachmentOperationCompleted);
            }
            this.InvokeAsync("SaveTemplateAttachment", new object[] {
                        projectId,
                        templateId,
                        name,
                        stream}, this.SaveTemplateAttachmentOperationCompleted, userState);
        }
        private void OnSaveTemplateAttachmentOperationCompleted(object arg) {
            if ((this.SaveTemplateAttachmentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SaveTemplateAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The XmlArray attribute reads the result from a "fileNames" element and, because
        /// IsNullable is true, a nil element gives a null array rather than an empty one, so
        /// callers must check for null. The item attribute declares that individual names are never
        /// nil.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAttachmentNames", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("fileNames", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public string[] GetAttachmentNames(int type, int objectId, int batchId, int projectId) {
            // Sends the four integers positionally in the order type, objectId, batchId,
            // projectId.
            object[] results = this.Invoke("GetAttachmentNames", new object[] {
                        type,
                        objectId,
                        batchId,
                        projectId});
            // The cast unwraps the deserialized array from the first result slot; it may be null,
            // as described above.
            return ((string[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetAttachmentNames", new object[] {
                        type,
                        objectId,
                        batchId,
                        projectId}, callback, asyncState);
        }
        
        /// <summary>
        /// Completes the Begin call and returns the same possibly-null array that the blocking call
        /// returns.
        /// </summary>
        public string[] EndGetAttachmentNames(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((string[])(results[0]));
        }
        
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId) {
            this.GetAttachmentNamesAsync(type, objectId, batchId, projectId, null);
        }

        /// <summary>
        /// Reuses one lazily created callback for every GetAttachmentNames call on this proxy
        /// instance.
        /// </summary>
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId, object userState) {
            if ((this.GetAttachmentNamesOperationCompleted == null)) {
                this.GetAttachmentNamesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetAttachmentNamesOperationCompleted);
            }
            this.InvokeAsync("GetAttachmentNames", new object[] {
                        type,
                        objectId,
                        batchId,
                        projectId}, this.GetAttachmentNamesOperationCompleted, userState);
        }
        private void OnGetAttachmentNamesOperationCompleted(object arg) {
            if ((this.GetAttachmentNamesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Wraps the raw results in GetAttachmentNamesCompletedEventArgs so subscribers can
                // read the name array when the call did not fail.
                this.GetAttachmentNamesCompleted(this, new GetAttachmentNamesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Sends six values, in the order sessionId, type, objectId, batchId, projectId, fileName;
        /// the reply carries no data.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RemoveAttachment", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            // Argument order must follow the parameter list exactly, because elements are bound by
            // position.
            object[] results = this.Invoke("RemoveAttachment", new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName});
        }
        
        /// <summary>
        /// Non-blocking form; EndRemoveAttachment must be called to learn whether the server raised
        /// a fault.
        /// </summary>
        public System.IAsyncResult BeginRemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("RemoveAttachment", new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, callback, asyncState);
        }
        
        public void EndRemoveAttachment(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            this.RemoveAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, null);
        }

        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, object userState) {
            if ((this.RemoveAttachmentOperationCompleted == null)) {
                this.RemoveAttachmentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRemoveAttachmentOperationCompleted);
            }
            this.InvokeAsync("RemoveAttachment", new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, this.RemoveAttachmentOperationCompleted, userState);
        }
        /// <summary>
        /// Without a subscriber to RemoveAttachmentCompleted, a failed asynchronous removal goes
        /// unreported.
        /// </summary>
        private void OnRemoveAttachmentOperationCompleted(object arg) {
            if ((this.RemoveAttachmentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RemoveAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The result comes from a "batchTypes" array element; a nil element deserializes as a null
        /// array, and each item is a non-null BatchTypeInfo.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batchTypes", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchTypeInfo[] GetBatchTypes(int projectId) {
            // Only the project identifier is sent.
            object[] results = this.Invoke("GetBatchTypes", new object[] {
                        projectId});
            // The first result slot holds the deserialized BatchTypeInfo array, which may be null.
            return ((BatchTypeInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBatchTypes", new object[] {
                        projectId}, callback, asyncState);
        }
        
        public BatchTypeInfo[] EndGetBatchTypes(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((BatchTypeInfo[])(results[0]));
        }
        
        public void GetBatchTypesAsync(int projectId) {
            this.GetBatchTypesAsync(projectId, null);
        }

        public void GetBatchTypesAsync(int projectId, object userState) {
            if ((this.GetBatchTypesOperationCompleted == null)) {
                this.GetBatchTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBatchTypesOperationCompleted);
            }
            this.InvokeAsync("GetBatchTypes", new object[] {
                        projectId}, this.GetBatchTypesOperationCompleted, userState);
        }
        private void OnGetBatchTypesOperationCompleted(object arg) {
            if ((this.GetBatchTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetBatchTypesCompleted(this, new GetBatchTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The timeStamp is passed by reference: its current value is sent to the server, and the
        /// value in the reply replaces it in the caller's variable.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUpdatedBatchTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batchTypes", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchTypeInfo[] GetUpdatedBatchTypes(int projectId, ref long timeStamp) {
            // A ref parameter is both an input and an output, so timeStamp is included in the
            // request array alongside projectId.
            object[] results = this.Invoke("GetUpdatedBatchTypes", new object[] {
                        projectId,
                        timeStamp});
            // The returned stamp sits after the return value at index 1 and overwrites the
            // caller's variable; a caller that reuses the same variable therefore sends the
            // previous reply's stamp on its next call.
            timeStamp = ((long)(results[1]));
            return ((BatchTypeInfo[])(results[0]));
        }
        
        /// <summary>
        /// The Begin form takes timeStamp by value, since the updated stamp is available only after
        /// the reply; it is read through EndGetUpdatedBatchTypes.
        /// </summary>
        public System.IAsyncResult BeginGetUpdatedBatchTypes(int projectId, long timeStamp, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetUpdatedBatchTypes", new object[] {
                        projectId,
                        timeStamp}, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the updated stamp through an out parameter from index 1 and the batch types from
        /// index 0, matching the blocking call's layout.
        /// </summary>
        public BatchTypeInfo[] EndGetUpdatedBatchTypes(System.IAsyncResult asyncResult, out long timeStamp) {
            object[] results = this.EndInvoke(asyncResult);
            timeStamp = ((long)(results[1]));
            return ((BatchTypeInfo[])(results[0]));
        }
        
        public void GetUpdatedBatchTypesAsync(int projectId, long timeStamp) {
            this.GetUpdatedBatchTypesAsync(projectId, timeStamp, null);
        }

        public void GetUpdatedBatchTypesAsync(int projectId, long timeStamp, object userState) {
            if ((this.GetUpdatedBatchTypesOperationCompleted == null)) {
                this.GetUpdatedBatchTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUpdatedBatchTypesOperationCompleted);
            }
            // The given timeStamp is sent as-is; the updated value reaches subscribers only
            // through the results in the completion event arguments.
            this.InvokeAsync("GetUpdatedBatchTypes", new object[] {
                        projectId,
                        timeStamp}, this.GetUpdatedBatchTypesOperationCompleted, userState);
        }
        private void OnGetUpdatedBatchTypesOperationCompleted(object arg) {
            if ((this.GetUpdatedBatchTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Passes the raw results so the event arguments can expose both the returned batch
                // types and the new timestamp.
                this.GetUpdatedBatchTypesCompleted(this, new GetUpdatedBatchTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Returns integers read from a "batchTypes" array element; because IsNullable is true, a
        /// nil element gives a null array.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAllowedBatchTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batchTypes", IsNullable=true)]
        public int[] GetAllowedBatchTypes(int projectId, int sessionId) {
            // Sends projectId first, then sessionId; this order differs from several other
            // operations that put sessionId first.
            object[] results = this.Invoke("GetAllowedBatchTypes", new object[] {
                        projectId,
                        sessionId});
            return ((int[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetAllowedBatchTypes(int projectId, int sessionId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetAllowedBatchTypes", new object[] {
                        projectId,
                        sessionId}, callback, asyncState);
        }
        
        /// <summary>
        /// Completes the Begin call and returns the integer array from the first result slot,
        /// possibly null.
        /// </summary>
        public int[] EndGetAllowedBatchTypes(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int[])(results[0]));
        }
        
        public void GetAllowedBatchTypesAsync(int projectId, int sessionId) {
            this.GetAllowedBatchTypesAsync(projectId, sessionId, null);
        }

        public void GetAllowedBatchTypesAsync(int projectId, int sessionId, object userState) {
            if ((this.GetAllowedBatchTypesOperationCompleted == null)) {
                this.GetAllowedBatchTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetAllowedBatchTypesOperationCompleted);
            }
            this.InvokeAsync("GetAllowedBatchTypes", new object[] {
                        projectId,
                        sessionId}, this.GetAllowedBatchTypesOperationCompleted, userState);
        }
        private void OnGetAllowedBatchTypesOperationCompleted(object arg) {
            if ((this.GetAllowedBatchTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetAllowedBatchTypesCompleted(this, new GetAllowedBatchTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The BatchTypeInfo object is serialized as a child element, and the integer answer is
        /// read from a response element named "return".
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewBatchType", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddNewBatchType(int sessionId, int projectId, BatchTypeInfo batchTypeInfo) {
            // Sends sessionId, projectId and the BatchTypeInfo in that order.
            object[] results = this.Invoke("AddNewBatchType", new object[] {
                        sessionId,
                        projectId,
                        batchTypeInfo});
            // Unboxes the integer the server returned in the "return" element.
            return ((int)(results[0]));
        }
        
        public System.IAsyncResult BeginAddNewBatchType(int sessionId, int projectId, BatchTypeInfo batchTypeInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddNewBatchType", new object[] {
                        sessionId,
                        projectId,
                        batchTypeInfo}, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the same integer as the blocking call, taken from the first result slot after
        /// the asynchronous request completes.
        /// </summary>
        public int EndAddNewBatchType(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        public void AddNewBatchTypeAsync(int sessionId, int projectId, BatchTypeInfo batchTypeInfo) {
            this.AddNewBatchTypeAsync(sessionId, projectId, batchTypeInfo, null);
        }

        public void AddNewBatchTypeAsync(int sessionId, int projectId, BatchTypeInfo batchTypeInfo, object userState) {
            if ((this.AddNewBatchTypeOperationCompleted == null)) {
                this.AddNewBatchTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewBatchTypeOperationCompleted);
            }
            this.InvokeAsync("AddNewBatchType", new object[] {
                        sessionId,
                        projectId,
                        batchTypeInfo}, this.AddNewBatchTypeOperationCompleted, userState);
        }
        private void OnAddNewBatchTypeOperationCompleted(object arg) {
            if ((this.AddNewBatchTypeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Wraps the results in AddNewBatchTypeCompletedEventArgs so subscribers can read
                // the returned integer.
                this.AddNewBatchTypeCompleted(this, new AddNewBatchTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Reports its outcome as a boolean read from the "return" element, in addition to any
        /// fault raised as an exception.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteBatchType", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool DeleteBatchType(int sessionId, int batchTypeId, int projectId) {
            // Sends sessionId, batchTypeId and projectId positionally; swapping the two
            // identifiers would silently target another record.
            object[] results = this.Invoke("DeleteBatchType", new object[] {
                        sessionId,
                        batchTypeId,
                        projectId});
            // A false result arrives as a normal reply, so callers must check the returned value
            // as well as handle exceptions.
            return ((bool)(results[0]));
        }
    }
}
