#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    using System.Web.Services;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadDocumentSourceImage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool LoadDocumentSourceImage(int documentId, int projectId, ref string fileName, [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] out byte[] stream) {
            // The operation name must match the service method, and the array order must match
            // this method's parameter order, because the base class maps each element to the
            // parameter at the same position to build the wrapped request body. fileName is sent
            // because it is a ref parameter; stream is out, so it has no slot in the request.
            object[] results = this.Invoke("LoadDocumentSourceImage", new object[] {
                        documentId,
                        projectId,
                        fileName});
            // The response array holds the return value first, then each ref and out parameter in
            // declaration order: here index 0 is the bool, 1 the file name sent back by the
            // service and 2 the image bytes. The returned name overwrites the caller's variable.
            fileName = ((string)(results[1]));
            // The bytes travel as base64 text in the XML, as the DataType on the parameter
            // declares, and arrive here already decoded into the array.
            stream = ((byte[])(results[2]));
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginLoadDocumentSourceImage(int documentId, int projectId, string fileName, System.AsyncCallback callback, object asyncState) {
            // Unlike the blocking form, fileName is taken by value, since the caller's variable
            // cannot be written after this method returns; the updated name and the bytes come
            // back only through EndLoadDocumentSourceImage.
            return this.BeginInvoke("LoadDocumentSourceImage", new object[] {
                        documentId,
                        projectId,
                        fileName}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndLoadDocumentSourceImage(System.IAsyncResult asyncResult, out string fileName, out byte[] stream) {
            // EndInvoke waits for the call if it is still running and rethrows any transport or
            // SOAP fault, so the casts below run only on a successful response. asyncResult must
            // be the one BeginLoadDocumentSourceImage returned on this same instance.
            object[] results = this.EndInvoke(asyncResult);
            fileName = ((string)(results[1]));
            stream = ((byte[])(results[2]));
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void LoadDocumentSourceImageAsync(int documentId, int projectId, string fileName) {
            // Passing null as userState means the Completed event receives no caller state.
            this.LoadDocumentSourceImageAsync(documentId, projectId, fileName, null);
        }
        
        /// <remarks/>
        public void LoadDocumentSourceImageAsync(int documentId, int projectId, string fileName, object userState) {
            // The delegate is built on the first call and kept in the field, so later calls reuse
            // that instance instead of allocating a new one each time.
            if ((this.LoadDocumentSourceImageOperationCompleted == null)) {
                this.LoadDocumentSourceImageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadDocumentSourceImageOperationCompleted);
            }
            // InvokeAsync returns at once. When the request ends, it runs the cached callback
            // through the synchronization context captured at this point, so on a UI thread or in
            // an ASP.NET page the Completed event is raised on that context. A non-null userState
            // must differ from the states of calls still pending on this proxy, because the base
            // class tracks outstanding calls by it.
            this.InvokeAsync("LoadDocumentSourceImage", new object[] {
                        documentId,
                        projectId,
                        fileName}, this.LoadDocumentSourceImageOperationCompleted, userState);
        }
        
        /// <summary>
        /// Runs when the asynchronous call ends; arg is the InvokeCompletedEventArgs the base class
        /// built. Errors and cancellation are not thrown here. They are copied into the event
        /// arguments along with the raw results, and if no handler is subscribed the outcome is
        /// dropped.
        /// </summary>
        private void OnLoadDocumentSourceImageOperationCompleted(object arg) {
            if ((this.LoadDocumentSourceImageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The results array passed on has the same layout as in the blocking call: index 0
                // the bool, 1 the name, 2 the bytes.
                this.LoadDocumentSourceImageCompleted(this, new LoadDocumentSourceImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocumentSourceImageName", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("fileName")]
        public string GetDocumentSourceImageName(int documentId) {
            // A one-argument wrapped request. The reply has a single element, named fileName by
            // the return attribute, which lands at index 0.
            object[] results = this.Invoke("GetDocumentSourceImageName", new object[] {
                        documentId});
            // A null slot casts to a null string without error, so a null reply reaches the caller
            // as null.
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetDocumentSourceImageName(int documentId, System.AsyncCallback callback, object asyncState) {
            // Sends the same request without blocking. callback, if given, runs once the response
            // is in, and asyncState is available on the returned IAsyncResult.
            return this.BeginInvoke("GetDocumentSourceImageName", new object[] {
                        documentId}, callback, asyncState);
        }
        
        /// <remarks/>
        public string EndGetDocumentSourceImageName(System.IAsyncResult asyncResult) {
            // Each BeginGetDocumentSourceImageName should be paired with one call here, which
            // yields either the name or the exception the call ended with.
            object[] results = this.EndInvoke(asyncResult);
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public void GetDocumentSourceImageNameAsync(int documentId) {
            this.GetDocumentSourceImageNameAsync(documentId, null);
        }
        
        /// <remarks/>
        public void GetDocumentSourceImageNameAsync(int documentId, object userState) {
            // This operation has its own callback field, so completion always raises
            // GetDocumentSourceImageNameCompleted and never another operation's event.
            if ((this.GetDocumentSourceImageNameOperationCompleted == null)) {
                this.GetDocumentSourceImageNameOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDocumentSourceImageNameOperationCompleted);
            }
            // documentId is the only value sent; userState rides along untouched to the event.
            this.InvokeAsync("GetDocumentSourceImageName", new object[] {
                        documentId}, this.GetDocumentSourceImageNameOperationCompleted, userState);
        }
        
        private void OnGetDocumentSourceImageNameOperationCompleted(object arg) {
            if ((this.GetDocumentSourceImageNameCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The name sits at index 0 of the results handed to the event arguments, the same
                // slot the blocking form reads.
                this.GetDocumentSourceImageNameCompleted(this, new GetDocumentSourceImageNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewPage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddNewPage(int documentId, PageInfo pageInfo) {
            // pageInfo is a complex type that the XmlSerializer writes as a nested element. It is
            // neither ref nor out, so it only goes out and any changes the service makes are not
            // copied back. The int reply is at index 0.
            object[] results = this.Invoke("AddNewPage", new object[] {
                        documentId,
                        pageInfo});
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddNewPage(int documentId, PageInfo pageInfo, System.AsyncCallback callback, object asyncState) {
            // Same argument array as AddNewPage; if a parameter is added, the two arrays and the
            // asynchronous overload must change together.
            return this.BeginInvoke("AddNewPage", new object[] {
                        documentId,
                        pageInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndAddNewPage(System.IAsyncResult asyncResult) {
            // Unboxes the int from slot 0 of the finished call's results.
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void AddNewPageAsync(int documentId, PageInfo pageInfo) {
            this.AddNewPageAsync(documentId, pageInfo, null);
        }
        
        /// <remarks/>
        public void AddNewPageAsync(int documentId, PageInfo pageInfo, object userState) {
            // Each operation keeps a separate callback field, so the event that fires always
            // matches the operation that started the call.
            if ((this.AddNewPageOperationCompleted == null)) {
                this.AddNewPageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewPageOperationCompleted);
            }
            this.InvokeAsync("AddNewPage", new object[] {
                        documentId,
                        pageInfo}, this.AddNewPageOperationCompleted, userState);
        }
        
        /// <summary>
        /// A failed or cancelled AddNewPage reaches this handler as data, not as an exception, so
        /// subscribers should check the error and cancelled values carried in the arguments.
        /// </summary>
        private void OnAddNewPageOperationCompleted(object arg) {
            if ((this.AddNewPageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddNewPageCompleted(this, new AddNewPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadPage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public PageInfo LoadPage(int pageId) {
            // The PageInfo is built fresh by the serializer from the response, so each call
            // returns a new object not shared with earlier results.
            object[] results = this.Invoke("LoadPage", new object[] {
                        pageId});
            return ((PageInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginLoadPage(int pageId, System.AsyncCallback callback, object asyncState) {
            // Only pageId goes into the request; the PageInfo is collected later by EndLoadPage.
            return this.BeginInvoke("LoadPage", new object[] {
                        pageId}, callback, asyncState);
        }
        
        /// <remarks/>
        public PageInfo EndLoadPage(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // Same slot and cast as the blocking LoadPage.
            return ((PageInfo)(results[0]));
        }
        
        /// <remarks/>
        public void LoadPageAsync(int pageId) {
            this.LoadPageAsync(pageId, null);
        }
        
        /// <remarks/>
        public void LoadPageAsync(int pageId, object userState) {
            // The field is checked for null, not reset, so it stays set for the life of the proxy
            // once assigned.
            if ((this.LoadPageOperationCompleted == null)) {
                this.LoadPageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadPageOperationCompleted);
            }
            this.InvokeAsync("LoadPage", new object[] {
                        pageId}, this.LoadPageOperationCompleted, userState);
        }
        
        private void OnLoadPageOperationCompleted(object arg) {
            if ((this.LoadPageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Raised only when a handler is attached; otherwise the loaded page is discarded.
                this.LoadPageCompleted(this, new LoadPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTemplates", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("templates", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TemplateInfo[] GetTemplates(int projectId) {
            // Per the return attributes, the templates array may come back as null, and its
            // entries are declared non-nillable. Callers therefore need to handle a null array as
            // well as an empty one.
            object[] results = this.Invoke("GetTemplates", new object[] {
                        projectId});
            // A null array casts to null without error and is returned unchanged.
            return ((TemplateInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
            // Only projectId is sent; the array is collected by EndGetTemplates.
            return this.BeginInvoke("GetTemplates", new object[] {
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public TemplateInfo[] EndGetTemplates(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((TemplateInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetTemplatesAsync(int projectId) {
            this.GetTemplatesAsync(projectId, null);
        }
        
        /// <remarks/>
        public void GetTemplatesAsync(int projectId, object userState) {
            // Same lazy creation as the other operations, using this operation's own field.
            if ((this.GetTemplatesOperationCompleted == null)) {
                this.GetTemplatesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTemplatesOperationCompleted);
            }
            this.InvokeAsync("GetTemplates", new object[] {
                        projectId}, this.GetTemplatesOperationCompleted, userState);
        }
        
        private void OnGetTemplatesOperationCompleted(object arg) {
            if ((this.GetTemplatesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The templates array at index 0 is passed on in the raw results together with the
                // error, cancelled flag and user state.
                this.GetTemplatesCompleted(this, new GetTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUpdatedTemplates", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("templates", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TemplateInfo[] GetUpdatedTemplates(int projectId, ref long timeStamp) {
            // timeStamp is ref, so its current value goes out in the request and the value in the
            // response replaces it. For example, a caller holding 0 sends 0; if the response
            // carries 42, the variable holds 42 afterwards and can be passed to the next call
            // unchanged.
            object[] results = this.Invoke("GetUpdatedTemplates", new object[] {
                        projectId,
                        timeStamp});
            // Index 1 is the timestamp because it is the first ref or out parameter after the
            // return value at index 0.
            timeStamp = ((long)(results[1]));
            return ((TemplateInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetUpdatedTemplates(int projectId, long timeStamp, System.AsyncCallback callback, object asyncState) {
            // Here timeStamp is passed by value; the updated value comes only from
            // EndGetUpdatedTemplates, so a caller using Begin/End must carry it from each End into
            // the next Begin itself.
            return this.BeginInvoke("GetUpdatedTemplates", new object[] {
                        projectId,
                        timeStamp}, callback, asyncState);
        }
        
        /// <remarks/>
        public TemplateInfo[] EndGetUpdatedTemplates(System.IAsyncResult asyncResult, out long timeStamp) {
            object[] results = this.EndInvoke(asyncResult);
            // The out parameter is set from slot 1 before the array in slot 0 is returned; both
            // come from the same response.
            timeStamp = ((long)(results[1]));
            return ((TemplateInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetUpdatedTemplatesAsync(int projectId, long timeStamp) {
            this.GetUpdatedTemplatesAsync(projectId, timeStamp, null);
        }
        
        /// <remarks/>
        public void GetUpdatedTemplatesAsync(int projectId, long timeStamp, object userState) {
            // The callback is stored in its own field, separate from the plain GetTemplates field,
            // so the two template queries raise different events.
            if ((this.GetUpdatedTemplatesOperationCompleted == null)) {
                this.GetUpdatedTemplatesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUpdatedTemplatesOperationCompleted);
            }
            // The event-based form also sends timeStamp by value, so the new value reaches the
            // subscriber only inside the event's results.
            this.InvokeAsync("GetUpdatedTemplates", new object[] {
                        projectId,
                        timeStamp}, this.GetUpdatedTemplatesOperationCompleted, userState);
        }
        
        private void OnGetUpdatedTemplatesOperationCompleted(object arg) {
            if ((this.GetUpdatedTemplatesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetUpdatedTemplatesCompleted(this, new GetUpdatedTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddNewTemplate(int sessionId, TemplateInfo templateInfo) {
            // Template changes send a sessionId before the payload; the int at index 0 is unboxed
            // and returned as it is.
            object[] results = this.Invoke("AddNewTemplate", new object[] {
                        sessionId,
                        templateInfo});
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddNewTemplate(int sessionId, TemplateInfo templateInfo, System.AsyncCallback callback, object asyncState) {
            // Arguments go in the same order as in AddNewTemplate so the base class maps them to
            // the same request elements.
            return this.BeginInvoke("AddNewTemplate", new object[] {
                        sessionId,
                        templateInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndAddNewTemplate(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void AddNewTemplateAsync(int sessionId, TemplateInfo templateInfo) {
            this.AddNewTemplateAsync(sessionId, templateInfo, null);
        }
        
        /// <remarks/>
        public void AddNewTemplateAsync(int sessionId, TemplateInfo templateInfo, object userState) {
            // Created on first use and then shared by every later AddNewTemplateAsync call on this
            // proxy.
            if ((this.AddNewTemplateOperationCompleted == null)) {
                this.AddNewTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewTemplateOperationCompleted);
            }
            this.InvokeAsync("AddNewTemplate", new object[] {
                        sessionId,
                        templateInfo}, this.AddNewTemplateOperationCompleted, userState);
        }
        
        private void OnAddNewTemplateOperationCompleted(object arg) {
            if ((this.AddNewTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddNewTemplateCompleted(this, new AddNewTemplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool DeleteTemplate(int sessionId, int templateId) {
            // The bool at index 0 is the service's reply, unboxed and returned unchanged.
            object[] results = this.Invoke("DeleteTemplate", new object[] {
                        sessionId,
                        templateId});
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginDeleteTemplate(int sessionId, int templateId, System.AsyncCallback callback, object asyncState) {
            // Both ids are sent in the same order as in the blocking DeleteTemplate.
            return this.BeginInvoke("DeleteTemplate", new object[] {
                        sessionId,
                        templateId}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndDeleteTemplate(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void DeleteTemplateAsync(int sessionId, int templateId) {
            this.DeleteTemplateAsync(sessionId, templateId, null);
        }
        
        /// <remarks/>
        public void DeleteTemplateAsync(int sessionId, int templateId, object userState) {
            if ((this.DeleteTemplateOperationCompleted == null)) {
                this.DeleteTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteTemplateOperationCompleted);
            }
            // The two ids travel in the same order as in the blocking form; userState goes only to
            // the event.
            this.InvokeAsync("DeleteTemplate", new object[] {
                        sessionId,
                        templateId}, this.DeleteTemplateOperationCompleted, userState);
        }
        
        private void OnDeleteTemplateOperationCompleted(object arg) {
            if ((this.DeleteTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DeleteTemplateCompleted(this, new DeleteTemplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetCheckoutInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public LockInfo GetCheckoutInfo(int templateId) {
            // A query keyed by templateId alone, with no sessionId in the request.
            object[] results = this.Invoke("GetCheckoutInfo", new object[] {
                        templateId});
            return ((LockInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetCheckoutInfo(int templateId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetCheckoutInfo", new object[] {
                        templateId}, callback, asyncState);
        }
        
        /// <remarks/>
        public LockInfo EndGetCheckoutInfo(System.IAsyncResult asyncResult) {
            // Fails the same way as the blocking call if the service returns a fault, because
            // EndInvoke rethrows it.
            object[] results = this.EndInvoke(asyncResult);
            return ((LockInfo)(results[0]));
        }
        
        /// <remarks/>
        public void GetCheckoutInfoAsync(int templateId) {
            this.GetCheckoutInfoAsync(templateId, null);
        }
        
        /// <remarks/>
        public void GetCheckoutInfoAsync(int templateId, object userState) {
            if ((this.GetCheckoutInfoOperationCompleted == null)) {
                // Only this operation's field is touched, so the first asynchronous
                // GetCheckoutInfo does not affect the callbacks of other operations.
                this.GetCheckoutInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCheckoutInfoOperationCompleted);
            }
            this.InvokeAsync("GetCheckoutInfo", new object[] {
                        templateId}, this.GetCheckoutInfoOperationCompleted, userState);
        }
        
        private void OnGetCheckoutInfoOperationCompleted(object arg) {
            if ((this.GetCheckoutInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetCheckoutInfoCompleted(this, new GetCheckoutInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CheckOutTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public LockInfo CheckOutTemplate(int sessionId, int templateId, out TemplateInfo templateInfo) {
            // templateInfo is out only, so the request carries just the two ids. The response
            // supplies the LockInfo at index 0 and the template at index 1.
            object[] results = this.Invoke("CheckOutTemplate", new object[] {
                        sessionId,
                        templateId});
            // The out parameter is assigned on every successful return, as C# requires, even when
            // the caller only needs the lock.
            templateInfo = ((TemplateInfo)(results[1]));
            return ((LockInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginCheckOutTemplate(int sessionId, int templateId, System.AsyncCallback callback, object asyncState) {
            // No slot for templateInfo here either; it is an output of the call and comes back
            // only through EndCheckOutTemplate.
            return this.BeginInvoke("CheckOutTemplate", new object[] {
                        sessionId,
                        templateId}, callback, asyncState);
        }
        
        /// <remarks/>
        public LockInfo EndCheckOutTemplate(System.IAsyncResult asyncResult, out TemplateInfo templateInfo) {
            object[] results = this.EndInvoke(asyncResult);
            // Slot 1 holds the template, the same layout the blocking form reads.
            templateInfo = ((TemplateInfo)(results[1]));
            return ((LockInfo)(results[0]));
        }
        
        /// <remarks/>
        public void CheckOutTemplateAsync(int sessionId, int templateId) {
            this.CheckOutTemplateAsync(sessionId, templateId, null);
        }
        
        /// <remarks/>
        public void CheckOutTemplateAsync(int sessionId, int templateId, object userState) {
            // Same one-time creation of the callback as the other operations, using the field for
            // this call.
            if ((this.CheckOutTemplateOperationCompleted == null)) {
                this.CheckOutTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCheckOutTemplateOperationCompleted);
            }
            this.InvokeAsync("CheckOutTemplate", new object[] {
                        sessionId,
                        templateId}, this.CheckOutTemplateOperationCompleted, userState);
        }
        
        private void OnCheckOutTemplateOperationCompleted(object arg) {
            if ((this.CheckOutTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Both the lock and the template travel to the subscriber inside the raw results
                // array, at indexes 0 and 1.
                this.CheckOutTemplateCompleted(this, new CheckOutTemplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TemplateInfo LoadTemplate(int templateId, int version) {
            // version is a plain int sent after templateId; both are positional, so their order in
            // this array has to match the signature.
            object[] results = this.Invoke("LoadTemplate", new object[] {
                        templateId,
                        version});
            return ((TemplateInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginLoadTemplate(int templateId, int version, System.AsyncCallback callback, object asyncState) {
            // Same two values in the same order as in the blocking LoadTemplate.
            return this.BeginInvoke("LoadTemplate", new object[] {
                        templateId,
                        version}, callback, asyncState);
        }
        
        /// <remarks/>
        public TemplateInfo EndLoadTemplate(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((TemplateInfo)(results[0]));
        }
        
        /// <remarks/>
        public void LoadTemplateAsync(int templateId, int version) {
            this.LoadTemplateAsync(templateId, version, null);
        }
        
        /// <remarks/>
        public void LoadTemplateAsync(int templateId, int version, object userState) {
            if ((this.LoadTemplateOperationCompleted == null)) {
                // The delegate targets OnLoadTemplateOperationCompleted on this instance, so the
                // event is raised by the proxy that started the call.
                this.LoadTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadTemplateOperationCompleted);
            }
            this.InvokeAsync("LoadTemplate", new object[] {
                        templateId,
                        version}, this.LoadTemplateOperationCompleted, userState);
        }
        
        private void OnLoadTemplateOperationCompleted(object arg) {
            if ((this.LoadTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LoadTemplateCompleted(this, new LoadTemplateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CheckInTemplate", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CheckInTemplate(int sessionId, TemplateInfo templateInfo) {
            // CheckInTemplate has no return or out values, so the response array is ignored. The
            // call still blocks until the reply arrives and throws if the service returns a fault.
            this.Invoke("CheckInTemplate", new object[] {
                        sessionId,
                        templateInfo});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginCheckInTemplate(int sessionId, TemplateInfo templateInfo, System.AsyncCallback callback, object asyncState) {
            // The template is sent in full in the request; nothing comes back apart from
            // completion or a fault.
            return this.BeginInvoke("CheckInTemplate", new object[] {
                        sessionId,
                        templateInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndCheckInTemplate(System.IAsyncResult asyncResult) {
            // EndInvoke is still needed with nothing to unpack, because that is where completion
            // is awaited and where a fault surfaces.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void CheckInTemplateAsync(int sessionId, TemplateInfo templateInfo) {
            this.CheckInTemplateAsync(sessionId, templateInfo, null);
        }
        
        /// <remarks/>
        public void CheckInTemplateAsync(int sessionId, TemplateInfo templateInfo, object userState) {
            // The same null check as elsewhere means the callback is created once per proxy for
            // check-in.
            if ((this.CheckInTemplateOperationCompleted == null)) {
                this.CheckInTemplateOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCheckInTemplateOperationCompleted);
            }
            this.InvokeAsync("CheckInTemplate", new object[] {
                        sessionId,
                        templateInfo}, this.CheckInTemplateOperationCompleted, userState);
        }
        
        private void OnCheckInTemplateOperationCompleted(object arg) {
            if ((this.CheckInTemplateCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // With no results to carry, the general AsyncCompletedEventArgs is used instead of
                // an operation-specific type, and invokeArgs.Results is not passed on.
                this.CheckInTemplateCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}

#pragma warning restore 1591
