namespace Torlatix.WelleLia.WebStations.TaskView {
    using System;

    /// <summary>
    /// Represents the available operations with some system objects
    /// </summary>
    [Flags]
    public enum RolePermissions {
        /// <summary>
        /// No permissions
        /// </summary>
        None = 0,
        /// <summary>
        /// The corresponding actions are ignored
        /// </summary>
        IsHidden = 0x01,
        /// <summary>
        /// The corresponding actions are visible but disabled
        /// </summary>
        IsDisabled = 0x02,

        /// <summary>
        /// None of available operations is allowed if target object doesn't belongs to user tasks
        /// </summary>
        AccessToOwnBatchesOnly = 0x10,

        /// <summary>
        /// User can get and show list of all documents
        /// </summary>
        BatchListBrowsing = 0x100,
        /// <summary>
        /// User can create new folders and batches
        /// </summary>
        BatchCreation = 0x200,
        /// <summary>
        /// User can change available properties of batch, e.g. it's image sources
        /// </summary>
        BatchModification = 0x400,
        /// <summary>
        /// User can change available properties of document's page, e.g. it's rotation angle
        /// </summary>
        DocumentLayoutModification = 0x800,
        /// <summary>
        /// User can change document's data, e.g. region or field values
        /// </summary>
        DocumentDataModification = 0x1000,

        /// <summary>
        /// User can create a new task queue
        /// </summary>
        TaskCreation = 0x10000,
        /// <summary>
        /// User can postpone tasks
        /// </summary>
        TaskPostponement = 0x20000,
        /// <summary>
        /// User can browse the task queue
        /// </summary>
        TaskQueueBrowsing = 0x40000,
        /// <summary>
        /// User can change task ownership, e.g. assign it to another user or cancel
        /// </summary>
        TaskOwnershipChange = 0x80000,
        /// <summary>
        /// User is allowed to ignore task routing when task is assigned to him.
        /// </summary>
        RoutingIgnoring = 0x100000,
        /// <summary>
        /// User can change priority of the task in queue.
        /// </summary>
        PriorityChange = 0x200000,
    }
}
