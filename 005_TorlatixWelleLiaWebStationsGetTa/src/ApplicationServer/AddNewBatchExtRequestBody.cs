namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewBatchExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public Batch batch;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int ownerId;
        
        public AddNewBatchExtRequestBody() {
        }
        
        public AddNewBatchExtRequestBody(int sessionId, int projectId, Batch batch, int ownerId) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.batch = batch;
            this.ownerId = ownerId;
        }
    }
}
