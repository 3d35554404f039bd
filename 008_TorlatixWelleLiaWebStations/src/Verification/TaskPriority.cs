namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the priority status of the task queue
    /// </summary>
    public enum TaskPriority {
        /// <summary>
        /// The value is automatically set in dependence of the queue deadline
        /// </summary>
        Auto = -1,
        /// <summary>
        /// The queue becomes completely inactive, tasks cannot be received by any user
        /// </summary>
        Lowest = 0,
        /// <summary>
        /// The queue requires processing but should be processed only when no other tasks require processing
        /// </summary>
        Low = 1,
        /// <summary>
        /// Tasks from this queue are usually passed to a user
        /// </summary>
        Normal = 2,
        /// <summary>
        /// Tasks from this queue tend to be passed to a user before any other tasks
        /// </summary>
        High = 3,
        /// <summary>
        /// The task is sent directly to the users' safes overriding the order of task processing in their safes
        /// </summary>
        Highest = 4,
    }
}
