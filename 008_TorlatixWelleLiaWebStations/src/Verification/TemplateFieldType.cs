namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents type of field that has document or template.
    /// </summary>
    public enum TemplateFieldType {
        /// <summary>
        /// The field that has checkmarks and is not part of checkmark group.
        /// </summary>
        Checkmark,
        /// <summary>
        /// The field that has checkmarks and is part of checkmark group.
        /// </summary>
        CheckmarkGroup,
        /// <summary>
        /// The field that has text.
        /// </summary>
        Text,
        /// <summary>
        /// The field that has numeric data.
        /// </summary>
        Numeric,
        /// <summary>
        /// The field that has currency data.
        /// </summary>
        Currency,
        /// <summary>
        /// The field that has date/time data.
        /// </summary>
        DateTime,
        /// <summary>
        /// The field that has images.
        /// </summary>
        Picture, 
        /// <summary>
        /// The field that has text that is repeated.
        /// </summary>
        InstanceGroup, 
        /// <summary>
        /// The field that has no data and is used for grouping only.
        /// </summary>
        Group,
        /// <summary>
        /// The field that has text that is organized in a table.
        /// </summary>
        Table,
        /// <summary>
        /// The section that which contains both text and tables.
        /// </summary>
        Section,
        TableRow,
        CheckBox = Checkmark,
        String = Text,
    }
}
