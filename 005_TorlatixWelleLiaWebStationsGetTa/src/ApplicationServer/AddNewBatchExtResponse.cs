namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class AddNewBatchExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewBatchExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewBatchExtResponseBody Body;
        
        public AddNewBatchExtResponse() {
        }
        
        public AddNewBatchExtResponse(AddNewBatchExtResponseBody Body) {
            this.Body = Body;
        }
    }
}
