namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Specifies the placement behavior of a popup.
    /// </summary>
    public enum PopupPlacement {
        /// <summary>
        /// This property is meant to configured automatically.
        /// </summary>
        Auto,
        /// <summary>
        /// Bottom edge of popup should be aligned with top edge of input element, and left edge of popup
        /// should be aligned with right edge of input element.
        /// </summary>
        LeftTop,
        /// <summary>
        /// Bottom edge of popup should be aligned with top edge of input element, and right edge of popup
        /// should be aligned with left edge of input element.
        /// </summary>
        RightTop,
        /// <summary>
        /// Top edge of popup should be aligned with bottom edge of input element, and right edge of popup
        /// should be aligned with left edge of input element.
        /// </summary>
        RightBottom,
        /// <summary>
        /// Top edge of popup should be aligned with bottom edge of input element, and left edge of popup
        /// should be aligned with right edge of input element.
        /// </summary>
        LeftBottom
    }
}
