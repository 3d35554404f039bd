namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetSettingValueResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetSettingValueResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetSettingValueResponseBody Body;
        
        public GetSettingValueResponse() {
        }
        
        public GetSettingValueResponse(GetSettingValueResponseBody Body) {
            this.Body = Body;
        }
    }
}
