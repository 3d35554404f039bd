namespace Torlatix.WelleLia.WebStations.TaskView {
    using System;

    /// <summary>
    /// Represents the visual state of task element
    /// </summary>
    [Flags]
    public enum TaskElementState {
        /// <summary>
        /// The element is normal, i.e. it is neither selected nor focused
        /// </summary>
        Normal = 0,
        /// <summary>
        /// The element is active. In this case it can be selected or unselected
        /// </summary>
        Active = 0x01,
        /// <summary>
        /// The element is selected
        /// </summary>
        Selected = 0x02,
    }
}
