namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SetSettingValueRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int batchTypeId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string settingName;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public string settingValue;
        
        public SetSettingValueRequestBody() {
        }
        
        public SetSettingValueRequestBody(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.userId = userId;
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.settingName = settingName;
            this.settingValue = settingValue;
        }
    }
}
