namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int processingStage;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool onlyPrivateBatches;
        
        public GetAvailableTasksExtRequestBody() {
        }
        
        public GetAvailableTasksExtRequestBody(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.processingStage = processingStage;
            this.onlyPrivateBatches = onlyPrivateBatches;
        }
    }
}
