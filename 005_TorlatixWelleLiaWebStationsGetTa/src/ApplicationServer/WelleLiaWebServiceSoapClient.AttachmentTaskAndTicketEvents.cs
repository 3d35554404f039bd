/*
 * Declares completion events on a WCF client built on ClientBase over the WelleLiaWebServiceSoap
 * contract, with one event per service operation for attachments, logging, tasks and tickets. Each
 * is a field-like event, so it stays null until a handler is added, and any code that raises it
 * has to check for that. Some events use plain AsyncCompletedEventArgs, which give handlers only
 * Error, Cancelled and UserState; the rest use an argument type specific to their operation.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// With plain AsyncCompletedEventArgs, a handler learns only whether the removal failed or
        /// was cancelled, plus the UserState it carries.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RemoveAttachmentCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAttachmentNamesCompletedEventArgs> GetAttachmentNamesCompleted;
        
        /// <summary>
        /// A failed log write is visible to handlers only through Error, since these arguments
        /// carry no other outcome.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> WriteToLogCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksCompletedEventArgs> GetAvailableTasksCompleted;
        
        /// <summary>
        /// Keeps its own handler list, separate from GetAvailableTasksCompleted, so subscribing to
        /// one does not subscribe to the other.
        /// </summary>
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdCompletedEventArgs> GetAvailableTasksByStageIdCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoCompletedEventArgs> GetTaskInfoCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtCompletedEventArgs> GetTaskInfoExtCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskCompletedEventArgs> CreateTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.OpenTaskCompletedEventArgs> OpenTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskCompletedEventArgs> GetTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskByStageIdCompletedEventArgs> GetTaskByStageIdCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetCurrentTaskCompletedEventArgs> GetCurrentTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskDocumentsCompletedEventArgs> GetTaskDocumentsCompleted;
        
        /// <summary>
        /// These four events share one argument type and signature, so a single handler method can
        /// be attached to all of them; the arguments do not name the operation, so only UserState
        /// can tell the calls apart.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseTaskCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseTaskExCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CancelTaskCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PostponeTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetPostponedTasksCompletedEventArgs> GetPostponedTasksCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendTaskToExceptionCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendTaskCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetNewTicketCompletedEventArgs> GetNewTicketCompleted;
        
        public event System.EventHandler<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.UpdateTicketCompletedEventArgs> UpdateTicketCompleted;
        
        /// <summary>
        /// Unlike the GetNewTicket and UpdateTicket events, this one uses plain arguments, so
        /// handlers receive no value for a released ticket.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReleaseTicketCompleted;
    }
}
