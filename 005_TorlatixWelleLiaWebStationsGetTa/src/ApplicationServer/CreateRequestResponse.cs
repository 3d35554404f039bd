namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class CreateRequestResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateRequestResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateRequestResponseBody Body;
        
        public CreateRequestResponse() {
        }
        
        public CreateRequestResponse(CreateRequestResponseBody Body) {
            this.Body = Body;
        }
    }
}
