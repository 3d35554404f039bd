namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the name of system color
    /// </summary>
    public enum SystemColorName {
        /// <summary>
        /// The color is active window border
        /// </summary>
        ActiveBorder,
        /// <summary>
        /// The color is active window title bar
        /// </summary>
        ActiveCaption,
        /// <summary>
        /// The color is active window title text
        /// </summary>
        ActiveCaptionText,
        /// <summary>
        /// The color is background color of multiple document interface (MDI) applications
        /// </summary>
        ApplicationWorkspace,
        /// <summary>
        /// The color is the face shading on push buttons
        /// </summary>
        Control,
        /// <summary>
        /// The color is the edge shading on push buttons
        /// </summary>
        ControlDark,
        /// <summary>
        /// The color is the dark shadow for three-dimensional display elements
        /// </summary>
        ControlDarkDark,
        /// <summary>
        /// The color is the light color for three-dimensional display elements
        /// </summary>
        ControlLight,
        /// <summary>
        /// The color is the highlight color for three-dimensional display elements
        /// </summary>
        ControlLightLight,
        /// <summary>
        /// The color is text on push buttons
        /// </summary>
        ControlText,
        /// <summary>
        /// The color is the desktop
        /// </summary>
        Desktop,
        /// <summary>
        /// The color is the grayed (disabled) text
        /// </summary>
        GrayText,
        /// <summary>
        /// The color is the background color of item selected by the user
        /// </summary>
        Highlight,
        /// <summary>
        /// The color is the text color of item selected by the user
        /// </summary>
        HighlightText,
        /// <summary>
        /// The color is the inactive window border
        /// </summary>
        InactiveBorder,
        /// <summary>
        /// The color is the inactive window caption
        /// </summary>
        InactiveCaption,
        /// <summary>
        /// The color is the inactive window caption text
        /// </summary>
        InactiveCaptionText,
        /// <summary>
        /// The color is the background of ToolTip controls
        /// </summary>
        Information,
        /// <summary>
        /// The color is the text of ToolTip controls
        /// </summary>
        InformationText,
        /// <summary>
        /// The color is the background of menus
        /// </summary>
        Menu,
        /// <summary>
        /// The color is the text in menus
        /// </summary>
        MenuText,
        /// <summary>
        /// The color is scroll bar gray area
        /// </summary>
        ScrollBar,
        /// <summary>
        /// The color is the background in the client area of a window
        /// </summary>
        Window,
        /// <summary>
        /// The color is the window frame
        /// </summary>
        WindowFrame,
        /// <summary>
        /// The color is the text in the client area of a window
        /// </summary>
        WindowText,
    }
}
