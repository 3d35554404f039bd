namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    
    
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class LoadDocumentResultResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadDocumentResultResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.LoadDocumentResultResponseBody Body;
        
        public LoadDocumentResultResponse() {
        }
        
        public LoadDocumentResultResponse(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.LoadDocumentResultResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class LoadDocumentResultResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File @return;
        
        public LoadDocumentResultResponseBody() {
        }
        
        public LoadDocumentResultResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File @return) {
            this.@return = @return;
        }
    }
    
        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatchType", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchTypeRequestBody Body;
        
        public GetBatchTypeRequest() {
        }
        
        public GetBatchTypeRequest(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchTypeRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchTypeId;
        
        public GetBatchTypeRequestBody() {
        }
        
        public GetBatchTypeRequestBody(int batchTypeId) {
            this.batchTypeId = batchTypeId;
        }
    }
    
        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatchTypeResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchTypeResponseBody Body;
        
        public GetBatchTypeResponse() {
        }
        
        public GetBatchTypeResponse(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchTypeResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.BatchType @return;
        
        public GetBatchTypeResponseBody() {
        }
        
        public GetBatchTypeResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.BatchType @return) {
            this.@return = @return;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchRequestBody Body;
        
        public GetBatchRequest() {
        }
        
        public GetBatchRequest(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetBatchRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        public GetBatchRequestBody() {
        }
        
        public GetBatchRequestBody(int batchId) {
            this.batchId = batchId;
        }
    }
    
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.Batch @return;
        
        public GetBatchResponseBody() {
        }
        
        public GetBatchResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.Batch @return) {
            this.@return = @return;
        }
    }

            
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatchResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDetailedBatchResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatchResponseBody Body;
        
        public GetDetailedBatchResponse() {
        }
        
        public GetDetailedBatchResponse(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatchResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatch2Request {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDetailedBatch2", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatch2RequestBody Body;
        
        public GetDetailedBatch2Request() {
        }
        
        public GetDetailedBatch2Request(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatch2RequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatch2RequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        public GetDetailedBatch2RequestBody() {
        }
        
        public GetDetailedBatch2RequestBody(int batchId) {
            this.batchId = batchId;
        }
    }
    
        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatch2Response {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDetailedBatch2Response", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatch2ResponseBody Body;
        
        public GetDetailedBatch2Response() {
        }
        
        public GetDetailedBatch2Response(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDetailedBatch2ResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatch2ResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DetailedBatch2 @return;
        
        public GetDetailedBatch2ResponseBody() {
        }
        
        public GetDetailedBatch2ResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DetailedBatch2 @return) {
            this.@return = @return;
        }
    }

            
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class UpdateBatchRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="UpdateBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.UpdateBatchRequestBody Body;
        
        public UpdateBatchRequest() {
        }
        
        public UpdateBatchRequest(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.UpdateBatchRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocument", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocumentRequestBody Body;
        
        public GetDocumentRequest() {
        }
        
        public GetDocumentRequest(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocumentRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int documentId;
        
        public GetDocumentRequestBody() {
        }
        
        public GetDocumentRequestBody(int batchId, int documentId) {
            this.batchId = batchId;
            this.documentId = documentId;
        }
    }
    
        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocumentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocumentResponseBody Body;
        
        public GetDocumentResponse() {
        }
        
        public GetDocumentResponse(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocumentResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DocumentEx @return;
        
        public GetDocumentResponseBody() {
        }
        
        public GetDocumentResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DocumentEx @return) {
            this.@return = @return;
        }
    }

        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocument2Request {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocument2", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocument2RequestBody Body;
        
        public GetDocument2Request() {
        }
        
        public GetDocument2Request(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocument2RequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocument2RequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int documentId;
        
        public GetDocument2RequestBody() {
        }
        
        public GetDocument2RequestBody(int batchId, int documentId) {
            this.batchId = batchId;
            this.documentId = documentId;
        }
    }
    
        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocument2Response {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocument2Response", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocument2ResponseBody Body;
        
        public GetDocument2Response() {
        }
        
        public GetDocument2Response(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetDocument2ResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocument2ResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.Document2 @return;
        
        public GetDocument2ResponseBody() {
        }
        
        public GetDocument2ResponseBody(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.Document2 @return) {
            this.@return = @return;
        }
    }

            
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewDocumentExRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DocumentEx document;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File file;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public bool excludeFromAutomaticAssembling;
        
        public AddNewDocumentExRequestBody() {
        }
        
        public AddNewDocumentExRequestBody(int sessionId, int batchId, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.DocumentEx document, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File file, bool excludeFromAutomaticAssembling) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.document = document;
            this.file = file;
            this.excludeFromAutomaticAssembling = excludeFromAutomaticAssembling;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewDocumentExResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public AddNewDocumentExResponseBody() {
        }
        
        public AddNewDocumentExResponseBody(int @return) {
            this.@return = @return;
        }
    }
    
        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewPageExRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int documentId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.PageEx page;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File file;
        
        public AddNewPageExRequestBody() {
        }
        
        public AddNewPageExRequestBody(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.PageEx page, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.File file) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.documentId = documentId;
            this.page = page;
            this.file = file;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewPageExResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public AddNewPageExResponseBody() {
        }
        
        public AddNewPageExResponseBody(int @return) {
            this.@return = @return;
        }
    }
}
