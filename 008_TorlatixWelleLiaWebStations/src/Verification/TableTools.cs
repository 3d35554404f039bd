namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the actions available inside the table field
    /// </summary>
    public enum TableTools {
        /// <summary>
        /// No operation selected
        /// </summary>
        None = -1,
        /// <summary>
        /// Insert row action
        /// </summary>
        AddRow,
        /// <summary>
        /// Remove row action
        /// </summary>
        DeleteRow,
        /// <summary>
        /// Draw Vertical Separator action
        /// </summary>
        AddVerticalSeparator,
        /// <summary>
        /// Draw Horizontal Separator action
        /// </summary>
        AddHorizontalSeparator,
        /// <summary>
        /// Delete Separator action
        /// </summary>
        DeleteSeparator,
        /// <summary>
        /// Match Column action
        /// </summary>
        MatchColumn,
        /// <summary>
        /// Match Row action
        /// </summary>
        MatchRow,
        /// <summary>
        /// Insert table instance action
        /// </summary>
        AddInstance,
        /// <summary>
        /// Remove table instance action
        /// </summary>
        DeleteInstance,
        /// <summary>
        /// Add Table Lines For Selected Range using extrapolation action
        /// </summary>
        ExtrapolateRows,
        /// <summary>
        /// Re-analyze Selected Table Range action
        /// </summary>
        ReanalyzeRows,
        /// <summary>
        /// Copy row action
        /// </summary>
        CopyRow,
        /// <summary>
        /// Copy column action
        /// </summary>
        CopyCellCol,
        /// <summary>
        /// Copy cell action
        /// </summary>
        CopyCell,
    }
}
