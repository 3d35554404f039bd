namespace Torlatix.WelleLia.WebStations.Verification.DbCache {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddRecordRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int templateId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int templateVersion;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string cacheName;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public columns columns;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=5)]
        public values values;
        
        public AddRecordRequestBody() {
        }
        
        public AddRecordRequestBody(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values) {
            this.projectId = projectId;
            this.templateId = templateId;
            this.templateVersion = templateVersion;
            this.cacheName = cacheName;
            this.columns = columns;
            this.values = values;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddRecordResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddRecordResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.Verification.DbCache.AddRecordResponseBody Body;
        
        public AddRecordResponse() {
        }
        
        public AddRecordResponse(Torlatix.WelleLia.WebStations.Verification.DbCache.AddRecordResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddRecordResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public string @return;
        
        public AddRecordResponseBody() {
        }
        
        public AddRecordResponseBody(string @return) {
            this.@return = @return;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class UpdateRecordRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="UpdateRecord", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordRequestBody Body;
        
        public UpdateRecordRequest() {
        }
        
        public UpdateRecordRequest(Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class UpdateRecordRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int templateId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int templateVersion;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string cacheName;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public string primaryKey;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=5)]
        public columns columns;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=6)]
        public values values;
        
        public UpdateRecordRequestBody() {
        }
        
        public UpdateRecordRequestBody(int projectId, int templateId, int templateVersion, string cacheName, string primaryKey, columns columns, values values) {
            this.projectId = projectId;
            this.templateId = templateId;
            this.templateVersion = templateVersion;
            this.cacheName = cacheName;
            this.primaryKey = primaryKey;
            this.columns = columns;
            this.values = values;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class UpdateRecordResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="UpdateRecordResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordResponseBody Body;
        
        public UpdateRecordResponse() {
        }
        
        public UpdateRecordResponse(Torlatix.WelleLia.WebStations.Verification.DbCache.UpdateRecordResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class DeleteRecordRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="DeleteRecord", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordRequestBody Body;
        
        public DeleteRecordRequest() {
        }
        
        public DeleteRecordRequest(Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class DeleteRecordRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int templateId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int templateVersion;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string cacheName;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public columns columns;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=5)]
        public values values;
        
        public DeleteRecordRequestBody() {
        }
        
        public DeleteRecordRequestBody(int projectId, int templateId, int templateVersion, string cacheName, columns columns, values values) {
            this.projectId = projectId;
            this.templateId = templateId;
            this.templateVersion = templateVersion;
            this.cacheName = cacheName;
            this.columns = columns;
            this.values = values;
        }
    }
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class DeleteRecordResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="DeleteRecordResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordResponseBody Body;
        
        public DeleteRecordResponse() {
        }
        
        public DeleteRecordResponse(Torlatix.WelleLia.WebStations.Verification.DbCache.DeleteRecordResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class SimpleSelectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SimpleSelectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.Verification.DbCache.return1 Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.Verification.DbCache.return1)(this.results[0]));
            }
        }
    }
}
