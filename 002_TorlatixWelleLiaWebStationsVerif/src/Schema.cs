/*
 * Defines three enums: a flag set of image preprocessing options, the states of a rule-check
 * request, and the kinds of server action.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    using System;
    using System.Web.UI.WebControls;
    using Resources;
  
    /// <summary>
    /// Predefined image preprocessing settings.
    /// </summary>
    [Flags]
    public enum ImagePreprocessingSettings
    {
        /// <summary>
        /// Each member other than None is a separate power of two, so options combine with bitwise
        /// OR; for example, Mirroring | Invert is 10.
        /// </summary>
        None = 0,
        CorrectSkewUsingBlackSquares = 1,
        Mirroring = 2,
        StoreBlackAndWhiteImagesOnly = 4,
        Invert = 8,
        RemoveGarbage = 16,
        CorrectSkewUsingBlackSeparators = 32,
        CorrectSkewUsingText = 64,
        TreatImagesAsPhotos = 128
    }

    public enum CheckRulesRequestStatus
    {
        /// <summary>
        /// Because Unknown is -1, the members that follow count up from 0: Pending is 0, InProcess
        /// 1, Completed 2 and Failed 3.
        /// </summary>
        Unknown = -1,
        Pending,
        InProcess,
        Completed,
        Failed,
    }

    public enum ServerActionType
    {
        CheckRulesForDocument,
        FinishRuleCheck,
        CheckErrorsForBatch,
        FinishBatchErrorCheck
    }
}
