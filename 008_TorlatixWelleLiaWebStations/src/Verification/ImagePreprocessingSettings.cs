namespace Torlatix.WelleLia.WebStations.Verification {
    using System;

    /// <summary>
    /// Represents the image preparation operations settings.
    /// </summary>
    [Flags]
    public enum ImagePreprocessingSettings {
        /// <summary>
        /// Does not prepare images for recognition.
        /// </summary>
        None = 0,
        /// <summary>
        /// Corrects skew in images using black squares in the corners of the source documents.
        /// </summary>
        CorrectSkewUsingBlackSquares = 1,
        /// <summary>
        /// Corrects raw (non-recognized) images using mirroring or when the image is written from right to left.
        /// </summary>
        Mirroring = 2,
        /// <summary>
        /// Causes all images to be converted to black and white and stored as black and white documents.
        /// </summary>
        StoreBlackAndWhiteImagesOnly = 4,
        /// <summary>
        /// Corrects raw (non-recognized) images using inverted images, i.e. when the image is written using a light font on a black background.
        /// </summary>
        Invert = 8,
        /// <summary>
        /// Removes black specks and lines around the perimeter of the page image.
        /// </summary>
        RemoveGarbage = 16,
        /// <summary>
        /// Corrects skew in images using black rectangles on the left and right page edges.
        /// </summary>
        CorrectSkewUsingBlackSeparators = 32,
        /// <summary>
        /// Corrects skew in images using text.
        /// </summary>
        CorrectSkewUsingText = 64,
        /// <summary>
        /// Corrects skew and brightness in images taken with a camera.
        /// </summary>
        TreatImagesAsPhotos = 128,
    }
}
