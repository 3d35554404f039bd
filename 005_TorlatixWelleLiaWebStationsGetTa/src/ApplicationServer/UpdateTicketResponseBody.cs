namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UpdateTicketResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public bool @return;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=1)]
        public TicketInfo ticketInfo;
        
        public UpdateTicketResponseBody() {
        }
        
        public UpdateTicketResponseBody(bool @return, TicketInfo ticketInfo) {
            this.@return = @return;
            this.ticketInfo = ticketInfo;
        }
    }
}
