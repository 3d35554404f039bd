/*
 * Declares the completion events for the session, task, queue, routing-schema and item-listing
 * operations of the same proxy class. Each is a field-like event whose delegate stays null until a
 * handler is added with +=. The base class named here must match the base class in every other
 * declaration of this partial class, or compilation fails.
 */
using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace WelleLiaWebServices {
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public event GetStorageIdentityCompletedEventHandler GetStorageIdentityCompleted;
        
        /// <summary>
        /// The synchronous OpenSession returns its int directly and does not raise this event.
        /// </summary>
        public event OpenSessionCompletedEventHandler OpenSessionCompleted;
        
        public event CloseSessionCompletedEventHandler CloseSessionCompleted;
        
        public event GetSessionInfoCompletedEventHandler GetSessionInfoCompleted;
        
        public event CreateTaskCompletedEventHandler CreateTaskCompleted;
        
        /// <summary>
        /// Several handlers may subscribe; when the event is raised, they run in the order they
        /// were added.
        /// </summary>
        public event CreateTasksForFreeDocumentsCompletedEventHandler CreateTasksForFreeDocumentsCompleted;
        
        public event OpenTaskCompletedEventHandler OpenTaskCompleted;
        
        public event HasTaskCompletedEventHandler HasTaskCompleted;
        
        public event CloseTaskCompletedEventHandler CloseTaskCompleted;
        
        public event RouteTaskDocumentsCompletedEventHandler RouteTaskDocumentsCompleted;
        
        public event CancelTaskCompletedEventHandler CancelTaskCompleted;
        
        public event DestroyTaskCompletedEventHandler DestroyTaskCompleted;
        
        public event SendTaskCompletedEventHandler SendTaskCompleted;
        
        public event SendBatchToStageCompletedEventHandler SendBatchToStageCompleted;
        
        public event SendDocumentsToStageCompletedEventHandler SendDocumentsToStageCompleted;
        
        public event GetCurrentTaskCompletedEventHandler GetCurrentTaskCompleted;
        
        public event SetCurrentTaskCompletedEventHandler SetCurrentTaskCompleted;
        
        public event GetAvailableQueuesCompletedEventHandler GetAvailableQueuesCompleted;
        
        public event GetQueueTasksCompletedEventHandler GetQueueTasksCompleted;
        
        public event GetPostponedTasksCompletedEventHandler GetPostponedTasksCompleted;
        
        public event LoadRoutingSchemaCompletedEventHandler LoadRoutingSchemaCompleted;
        
        public event SaveRoutingSchemaCompletedEventHandler SaveRoutingSchemaCompleted;
        
        public event GetTaskItemsCompletedEventHandler GetTaskItemsCompleted;
        
        public event GetBatchItemsCompletedEventHandler GetBatchItemsCompleted;
        
        public event GetTaskInfoCompletedEventHandler GetTaskInfoCompleted;
        
        /// <summary>
        /// Removing with -= a handler that was never added does nothing and throws no error.
        /// </summary>
        public event SetTaskAttributesCompletedEventHandler SetTaskAttributesCompleted;
    }
}
