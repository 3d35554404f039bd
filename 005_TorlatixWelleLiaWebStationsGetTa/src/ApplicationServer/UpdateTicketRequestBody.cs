namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.Runtime.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UpdateTicketRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ticketId;
        
        public UpdateTicketRequestBody() {
        }
        
        public UpdateTicketRequestBody(int sessionId, int ticketId) {
            this.sessionId = sessionId;
            this.ticketId = ticketId;
        }
    }
}
