namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the processing status of the task queue.
    /// </summary>
    public enum TaskStatus {
        /// <summary>
        /// The task queue is created
        /// </summary>
        BeingCreated,
        /// <summary>
        /// The task queue is waiting for user
        /// </summary>
        AwaitsProcessing,
        /// <summary>
        /// The task queue is processed by user
        /// </summary>
        BeingProcessed,
        /// <summary>
        /// The task queue is processed by user and can be confirmed by administrator
        /// </summary>
        ProcessingComplete,
        /// <summary>
        /// Task queue can not be processed and it is removed from all users' queues
        /// </summary>
        Postponed,
    }
}
