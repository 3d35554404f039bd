namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Diagnostics;
    using System.ServiceModel;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SetSettingValueResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetSettingValueResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SetSettingValueResponseBody Body;
        
        public SetSettingValueResponse() {
        }
        
        public SetSettingValueResponse(SetSettingValueResponseBody Body) {
            this.Body = Body;
        }
    }
}
