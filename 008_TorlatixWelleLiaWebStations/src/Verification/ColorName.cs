namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the name of some known color in the RGB and ARGB color models.
    /// </summary>
    public enum ColorName {
        /// <summary>
        /// System-defined color.
        /// </summary>
        AliceBlue,
        /// <summary>
        /// System-defined color.
        /// </summary>
        AntiqueWhite,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Aqua,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Aquamarine,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Azure,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Beige,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Bisque,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Black,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Blue,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Brown,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Cyan,
        /// <summary>
        /// System-defined color.
        /// </summary>
        DarkGray,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Gray,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Green,
        /// <summary>
        /// System-defined color.
        /// </summary>
        LightGray,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Magenta,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Orange,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Purple,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Red,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Transparent,
        /// <summary>
        /// System-defined color.
        /// </summary>
        White,
        /// <summary>
        /// System-defined color.
        /// </summary>
        Yellow,
        GrayDark,
        GreyHeader,
        ErrorPresentedSomewhere,
        TransparentBrush,
    }
}
