using System;
using Torlatix.WelleLia.WebStations.Verification.DbCache;

namespace Torlatix.WelleLia.WebStations.Verification.DbCache {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

        private BeginOperationDelegate onBeginInvoiceLookupDelegate;

        private EndOperationDelegate onEndInvoiceLookupDelegate;

        private System.Threading.SendOrPostCallback onInvoiceLookupCompletedDelegate;

        private BeginOperationDelegate onBeginSimpleSelectDelegate;

        private EndOperationDelegate onEndSimpleSelectDelegate;

        private System.Threading.SendOrPostCallback onSimpleSelectCompletedDelegate;

        private BeginOperationDelegate onBeginAddRecordDelegate;

        private EndOperationDelegate onEndAddRecordDelegate;

        private System.Threading.SendOrPostCallback onAddRecordCompletedDelegate;

        private BeginOperationDelegate onBeginUpdateRecordDelegate;

        private EndOperationDelegate onEndUpdateRecordDelegate;

        private System.Threading.SendOrPostCallback onUpdateRecordCompletedDelegate;

        private BeginOperationDelegate onBeginDeleteRecordDelegate;

        private EndOperationDelegate onEndDeleteRecordDelegate;

        private System.Threading.SendOrPostCallback onDeleteRecordCompletedDelegate;

        private BeginOperationDelegate onBeginOpenDelegate;

        private EndOperationDelegate onEndOpenDelegate;

        private System.Threading.SendOrPostCallback onOpenCompletedDelegate;

        private BeginOperationDelegate onBeginCloseDelegate;

        private EndOperationDelegate onEndCloseDelegate;

        private System.Threading.SendOrPostCallback onCloseCompletedDelegate;
        
        /// <remarks/>
        public WelleLiaWebServiceSoapClient() {
        }
        
        /// <remarks/>
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <remarks/>
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <remarks/>
        public WelleLiaWebServiceSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public System.Net.CookieContainer CookieContainer {
            get {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    return httpCookieContainerManager.CookieContainer;
                }
                else {
                    return null;
                }
            }
            set {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    httpCookieContainerManager.CookieContainer = value;
                }
                else {
                    throw new System.InvalidOperationException("Unable to set the CookieContainer. Please make sure the binding contains an HttpCookieC" +
                            "ontainerBindingElement.");
                }
            }
        }
        
        /// <remarks/>
        public event System.EventHandler<InvoiceLookupCompletedEventArgs> InvoiceLookupCompleted;
        
        /// <remarks/>
        public event System.EventHandler<SimpleSelectCompletedEventArgs> SimpleSelectCompleted;
        
        /// <remarks/>
        public event System.EventHandler<AddRecordCompletedEventArgs> AddRecordCompleted;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateRecordCompleted;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DeleteRecordCompleted;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> OpenCompleted;
        
        /// <remarks/>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseCompleted;
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginInvoiceLookup(InvoiceLookupRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginInvoiceLookup(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginInvoiceLookup(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, string editableFieldName, int editableFieldCursorPos, System.AsyncCallback callback, object asyncState) {
            InvoiceLookupRequest inValue = new InvoiceLookupRequest();
            inValue.Body = new InvoiceLookupRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.templateId = templateId;
            inValue.Body.templateVersion = templateVersion;
            inValue.Body.cacheName = cacheName;
            inValue.Body.searchPairs = searchPairs;
            inValue.Body.editableFieldName = editableFieldName;
            inValue.Body.editableFieldCursorPos = editableFieldCursorPos;
            return ((WelleLiaWebServiceSoap)(this)).BeginInvoiceLookup(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        InvoiceLookupResponse WelleLiaWebServiceSoap.EndInvoiceLookup(System.IAsyncResult result) {
            return base.Channel.EndInvoiceLookup(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private @return EndInvoiceLookup(System.IAsyncResult result) {
            InvoiceLookupResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndInvoiceLookup(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginInvoiceLookup(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int templateId = ((int)(inValues[1]));
            int templateVersion = ((int)(inValues[2]));
            string cacheName = ((string)(inValues[3]));
            searchPairs searchPairs = ((searchPairs)(inValues[4]));
            string editableFieldName = ((string)(inValues[5]));
            int editableFieldCursorPos = ((int)(inValues[6]));
            return this.BeginInvoiceLookup(projectId, templateId, templateVersion, cacheName, searchPairs, editableFieldName, editableFieldCursorPos, callback, asyncState);
        }
        
        private object[] OnEndInvoiceLookup(System.IAsyncResult result) {
            @return retVal = this.EndInvoiceLookup(result);
            return new object[] {
                    retVal};
        }
        
        private void OnInvoiceLookupCompleted(object state) {
            if ((this.InvoiceLookupCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.InvoiceLookupCompleted(this, new InvoiceLookupCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void InvoiceLookupAsync(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, string editableFieldName, int editableFieldCursorPos) {
            this.InvoiceLookupAsync(projectId, templateId, templateVersion, cacheName, searchPairs, editableFieldName, editableFieldCursorPos, null);
        }
        
        /// <remarks/>
        public void InvoiceLookupAsync(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, string editableFieldName, int editableFieldCursorPos, object userState) {
            if ((this.onBeginInvoiceLookupDelegate == null)) {
                this.onBeginInvoiceLookupDelegate = new BeginOperationDelegate(this.OnBeginInvoiceLookup);
            }
            if ((this.onEndInvoiceLookupDelegate == null)) {
                this.onEndInvoiceLookupDelegate = new EndOperationDelegate(this.OnEndInvoiceLookup);
            }
            if ((this.onInvoiceLookupCompletedDelegate == null)) {
                this.onInvoiceLookupCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnInvoiceLookupCompleted);
            }
            base.InvokeAsync(this.onBeginInvoiceLookupDelegate, new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        searchPairs,
                        editableFieldName,
                        editableFieldCursorPos}, this.onEndInvoiceLookupDelegate, this.onInvoiceLookupCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSimpleSelect(SimpleSelectRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSimpleSelect(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSimpleSelect(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, int maxRowsCount, System.AsyncCallback callback, object asyncState) {
            SimpleSelectRequest inValue = new SimpleSelectRequest();
            inValue.Body = new SimpleSelectRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.templateId = templateId;
            inValue.Body.templateVersion = templateVersion;
            inValue.Body.cacheName = cacheName;
            inValue.Body.searchPairs = searchPairs;
            inValue.Body.maxRowsCount = maxRowsCount;
            return ((WelleLiaWebServiceSoap)(this)).BeginSimpleSelect(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SimpleSelectResponse WelleLiaWebServiceSoap.EndSimpleSelect(System.IAsyncResult result) {
            return base.Channel.EndSimpleSelect(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private return1 EndSimpleSelect(System.IAsyncResult result) {
            SimpleSelectResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndSimpleSelect(result);
            return retVal.Body.return1;
        }
        
        private System.IAsyncResult OnBeginSimpleSelect(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int templateId = ((int)(inValues[1]));
            int templateVersion = ((int)(inValues[2]));
            string cacheName = ((string)(inValues[3]));
            searchPairs searchPairs = ((searchPairs)(inValues[4]));
            int maxRowsCount = ((int)(inValues[5]));
            return this.BeginSimpleSelect(projectId, templateId, templateVersion, cacheName, searchPairs, maxRowsCount, callback, asyncState);
        }
        
        private object[] OnEndSimpleSelect(System.IAsyncResult result) {
            return1 retVal = this.EndSimpleSelect(result);
            return new object[] {
                    retVal};
        }
        
        private void OnSimpleSelectCompleted(object state) {
            if ((this.SimpleSelectCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SimpleSelectCompleted(this, new SimpleSelectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void SimpleSelectAsync(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, int maxRowsCount) {
            this.SimpleSelectAsync(projectId, templateId, templateVersion, cacheName, searchPairs, maxRowsCount, null);
        }
        
        /// <remarks/>
        public void SimpleSelectAsync(int projectId, int templateId, int templateVersion, string cacheName, searchPairs searchPairs, int maxRowsCount, object userState) {
            if ((this.onBeginSimpleSelectDelegate == null)) {
                this.onBeginSimpleSelectDelegate = new BeginOperationDelegate(this.OnBeginSimpleSelect);
            }
            if ((this.onEndSimpleSelectDelegate == null)) {
                this.onEndSimpleSelectDelegate = new EndOperationDelegate(this.OnEndSimpleSelect);
            }
            if ((this.onSimpleSelectCompletedDelegate == null)) {
                this.onSimpleSelectCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSimpleSelectCompleted);
            }
            base.InvokeAsync(this.onBeginSimpleSelectDelegate, new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        searchPairs,
                        maxRowsCount}, this.onEndSimpleSelectDelegate, this.onSimpleSelectCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddRecord(AddRecordRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddRecord(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddRecord(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values, System.AsyncCallback callback, object asyncState) {
            AddRecordRequest inValue = new AddRecordRequest();
            inValue.Body = new AddRecordRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.templateId = templateId;
            inValue.Body.templateVersion = templateVersion;
            inValue.Body.cacheName = cacheName;
            inValue.Body.columns = columns;
            inValue.Body.values = values;
            return ((WelleLiaWebServiceSoap)(this)).BeginAddRecord(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddRecordResponse WelleLiaWebServiceSoap.EndAddRecord(System.IAsyncResult result) {
            return base.Channel.EndAddRecord(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private string EndAddRecord(System.IAsyncResult result) {
            AddRecordResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndAddRecord(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginAddRecord(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int templateId = ((int)(inValues[1]));
            int templateVersion = ((int)(inValues[2]));
            string cacheName = ((string)(inValues[3]));
            columns columns = ((columns)(inValues[4]));
            values values = ((values)(inValues[5]));
            return this.BeginAddRecord(projectId, templateId, templateVersion, cacheName, columns, values, callback, asyncState);
        }
        
        private object[] OnEndAddRecord(System.IAsyncResult result) {
            string retVal = this.EndAddRecord(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddRecordCompleted(object state) {
            if ((this.AddRecordCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.AddRecordCompleted(this, new AddRecordCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void AddRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values) {
            this.AddRecordAsync(projectId, templateId, templateVersion, cacheName, columns, values, null);
        }
        
        /// <remarks/>
        public void AddRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values, object userState) {
            if ((this.onBeginAddRecordDelegate == null)) {
                this.onBeginAddRecordDelegate = new BeginOperationDelegate(this.OnBeginAddRecord);
            }
            if ((this.onEndAddRecordDelegate == null)) {
                this.onEndAddRecordDelegate = new EndOperationDelegate(this.OnEndAddRecord);
            }
            if ((this.onAddRecordCompletedDelegate == null)) {
                this.onAddRecordCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddRecordCompleted);
            }
            base.InvokeAsync(this.onBeginAddRecordDelegate, new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        columns,
                        values}, this.onEndAddRecordDelegate, this.onAddRecordCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateRecord(UpdateRecordRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateRecord(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateRecord(int projectId, int templateId, int templateVersion, string cacheName, string primaryKey, columns columns, values values, System.AsyncCallback callback, object asyncState) {
            UpdateRecordRequest inValue = new UpdateRecordRequest();
            inValue.Body = new UpdateRecordRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.templateId = templateId;
            inValue.Body.templateVersion = templateVersion;
            inValue.Body.cacheName = cacheName;
            inValue.Body.primaryKey = primaryKey;
            inValue.Body.columns = columns;
            inValue.Body.values = values;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateRecord(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateRecordResponse WelleLiaWebServiceSoap.EndUpdateRecord(System.IAsyncResult result) {
            return base.Channel.EndUpdateRecord(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndUpdateRecord(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndUpdateRecord(result);
        }
        
        private System.IAsyncResult OnBeginUpdateRecord(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int templateId = ((int)(inValues[1]));
            int templateVersion = ((int)(inValues[2]));
            string cacheName = ((string)(inValues[3]));
            string primaryKey = ((string)(inValues[4]));
            columns columns = ((columns)(inValues[5]));
            values values = ((values)(inValues[6]));
            return this.BeginUpdateRecord(projectId, templateId, templateVersion, cacheName, primaryKey, columns, values, callback, asyncState);
        }
        
        private object[] OnEndUpdateRecord(System.IAsyncResult result) {
            this.EndUpdateRecord(result);
            return null;
        }
        
        private void OnUpdateRecordCompleted(object state) {
            if ((this.UpdateRecordCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateRecordCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void UpdateRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, string primaryKey, columns columns, values values) {
            this.UpdateRecordAsync(projectId, templateId, templateVersion, cacheName, primaryKey, columns, values, null);
        }
        
        /// <remarks/>
        public void UpdateRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, string primaryKey, columns columns, values values, object userState) {
            if ((this.onBeginUpdateRecordDelegate == null)) {
                this.onBeginUpdateRecordDelegate = new BeginOperationDelegate(this.OnBeginUpdateRecord);
            }
            if ((this.onEndUpdateRecordDelegate == null)) {
                this.onEndUpdateRecordDelegate = new EndOperationDelegate(this.OnEndUpdateRecord);
            }
            if ((this.onUpdateRecordCompletedDelegate == null)) {
                this.onUpdateRecordCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateRecordCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateRecordDelegate, new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        primaryKey,
                        columns,
                        values}, this.onEndUpdateRecordDelegate, this.onUpdateRecordCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteRecord(DeleteRecordRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteRecord(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginDeleteRecord(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values, System.AsyncCallback callback, object asyncState) {
            DeleteRecordRequest inValue = new DeleteRecordRequest();
            inValue.Body = new DeleteRecordRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.templateId = templateId;
            inValue.Body.templateVersion = templateVersion;
            inValue.Body.cacheName = cacheName;
            inValue.Body.columns = columns;
            inValue.Body.values = values;
            return ((WelleLiaWebServiceSoap)(this)).BeginDeleteRecord(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        DeleteRecordResponse WelleLiaWebServiceSoap.EndDeleteRecord(System.IAsyncResult result) {
            return base.Channel.EndDeleteRecord(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndDeleteRecord(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndDeleteRecord(result);
        }
        
        private System.IAsyncResult OnBeginDeleteRecord(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int templateId = ((int)(inValues[1]));
            int templateVersion = ((int)(inValues[2]));
            string cacheName = ((string)(inValues[3]));
            columns columns = ((columns)(inValues[4]));
            values values = ((values)(inValues[5]));
            return this.BeginDeleteRecord(projectId, templateId, templateVersion, cacheName, columns, values, callback, asyncState);
        }
        
        private object[] OnEndDeleteRecord(System.IAsyncResult result) {
            this.EndDeleteRecord(result);
            return null;
        }
        
        private void OnDeleteRecordCompleted(object state) {
            if ((this.DeleteRecordCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.DeleteRecordCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void DeleteRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values) {
            this.DeleteRecordAsync(projectId, templateId, templateVersion, cacheName, columns, values, null);
        }
        
        /// <remarks/>
        public void DeleteRecordAsync(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values, object userState) {
            if ((this.onBeginDeleteRecordDelegate == null)) {
                this.onBeginDeleteRecordDelegate = new BeginOperationDelegate(this.OnBeginDeleteRecord);
            }
            if ((this.onEndDeleteRecordDelegate == null)) {
                this.onEndDeleteRecordDelegate = new EndOperationDelegate(this.OnEndDeleteRecord);
            }
            if ((this.onDeleteRecordCompletedDelegate == null)) {
                this.onDeleteRecordCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteRecordCompleted);
            }
            base.InvokeAsync(this.onBeginDeleteRecordDelegate, new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        columns,
                        values}, this.onEndDeleteRecordDelegate, this.onDeleteRecordCompletedDelegate, userState);
        }
        
        private System.IAsyncResult OnBeginOpen(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginOpen(callback, asyncState);
        }
        
        private object[] OnEndOpen(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndOpen(result);
            return null;
        }
        
        private void OnOpenCompleted(object state) {
            if ((this.OpenCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void OpenAsync() {
            this.OpenAsync(null);
        }
        
        /// <remarks/>
        public void OpenAsync(object userState) {
            if ((this.onBeginOpenDelegate == null)) {
                this.onBeginOpenDelegate = new BeginOperationDelegate(this.OnBeginOpen);
            }
            if ((this.onEndOpenDelegate == null)) {
                this.onEndOpenDelegate = new EndOperationDelegate(this.OnEndOpen);
            }
            if ((this.onOpenCompletedDelegate == null)) {
                this.onOpenCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenCompleted);
            }
            base.InvokeAsync(this.onBeginOpenDelegate, null, this.onEndOpenDelegate, this.onOpenCompletedDelegate, userState);
        }
        
        private System.IAsyncResult OnBeginClose(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginClose(callback, asyncState);
        }
        
        private object[] OnEndClose(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndClose(result);
            return null;
        }
        
        private void OnCloseCompleted(object state) {
            if ((this.CloseCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <remarks/>
        public void CloseAsync() {
            this.CloseAsync(null);
        }
        
        /// <remarks/>
        public void CloseAsync(object userState) {
            if ((this.onBeginCloseDelegate == null)) {
                this.onBeginCloseDelegate = new BeginOperationDelegate(this.OnBeginClose);
            }
            if ((this.onEndCloseDelegate == null)) {
                this.onEndCloseDelegate = new EndOperationDelegate(this.OnEndClose);
            }
            if ((this.onCloseCompletedDelegate == null)) {
                this.onCloseCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseCompleted);
            }
            base.InvokeAsync(this.onBeginCloseDelegate, null, this.onEndCloseDelegate, this.onCloseCompletedDelegate, userState);
        }
        
        protected override WelleLiaWebServiceSoap CreateChannel() {
            return new WelleLiaWebServiceSoapClientChannel(this);
        }

        #region Nested type: WelleLiaWebServiceSoapClientChannel
        
        /// <remarks/>
        private class WelleLiaWebServiceSoapClientChannel : ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
            
            /// <remarks/>
            public WelleLiaWebServiceSoapClientChannel(System.ServiceModel.ClientBase<WelleLiaWebServiceSoap> client) : 
                    base(client) {
            }
            
            /// <remarks/>
            public System.IAsyncResult BeginInvoiceLookup(InvoiceLookupRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("InvoiceLookup", _args, callback, asyncState);
                return _result;
            }
            
            /// <remarks/>
            public InvoiceLookupResponse EndInvoiceLookup(System.IAsyncResult result) {
                object[] _args = new object[0];
                InvoiceLookupResponse _result = ((InvoiceLookupResponse)(base.EndInvoke("InvoiceLookup", _args, result)));
                return _result;
            }
            
            /// <remarks/>
            public System.IAsyncResult BeginSimpleSelect(SimpleSelectRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SimpleSelect", _args, callback, asyncState);
                return _result;
            }
            
            /// <remarks/>
            public SimpleSelectResponse EndSimpleSelect(System.IAsyncResult result) {
                object[] _args = new object[0];
                SimpleSelectResponse _result = ((SimpleSelectResponse)(base.EndInvoke("SimpleSelect", _args, result)));
                return _result;
            }
            
            /// <remarks/>
            public System.IAsyncResult BeginAddRecord(AddRecordRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddRecord", _args, callback, asyncState);
                return _result;
            }
            
            /// <remarks/>
            public AddRecordResponse EndAddRecord(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddRecordResponse _result = ((AddRecordResponse)(base.EndInvoke("AddRecord", _args, result)));
                return _result;
            }
            
            /// <remarks/>
            public System.IAsyncResult BeginUpdateRecord(UpdateRecordRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("UpdateRecord", _args, callback, asyncState);
                return _result;
            }
            
            /// <remarks/>
            public UpdateRecordResponse EndUpdateRecord(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateRecordResponse _result = ((UpdateRecordResponse)(base.EndInvoke("UpdateRecord", _args, result)));
                return _result;
            }
            
            /// <remarks/>
            public System.IAsyncResult BeginDeleteRecord(DeleteRecordRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("DeleteRecord", _args, callback, asyncState);
                return _result;
            }
            
            /// <remarks/>
            public DeleteRecordResponse EndDeleteRecord(System.IAsyncResult result) {
                object[] _args = new object[0];
                DeleteRecordResponse _result = ((DeleteRecordResponse)(base.EndInvoke("DeleteRecord", _args, result)));
                return _result;
            }
        }
        
        #endregion
    }
}
