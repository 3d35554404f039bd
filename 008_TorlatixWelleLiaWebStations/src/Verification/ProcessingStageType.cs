namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the stage processing stage of the document.
    /// </summary>
    public enum ProcessingStageType {
        /// <summary>
        /// Illegal value.
        /// </summary>
        Invalid = -1,
        /// <summary>
        /// Document that falls under any stages.
        /// </summary>
        Any = 0,
        /// <summary>
        /// Document that is imported.
        /// </summary>
        Import = 100,
        /// <summary>
        /// Document that is imported and pages were misread.
        /// </summary>
        Rescanning = 150,
        /// <summary>
        /// Document that has passed the Recognition stage.
        /// </summary>
        Recognition = 200,
        /// <summary>
        /// Document that has passed the Unattended recognition stage.
        /// </summary>
        Unattended = 250,
        /// <summary>
        /// Document that has passed a user-defined script
        /// </summary>
        Script = 260,
        /// <summary>
        /// Document that has passed the Document Assembly stage.
        /// </summary>
        DocumentAssembly = 300,
        /// <summary>
        /// Document that has passed the Data Verification (Pre-Processing) scripting stage.
        /// </summary>
        DataVerificationPreProcessing = 390,
        /// <summary>
        /// Document that has passed the Data Verification stage.
        /// </summary>
        DataVerification = 400,
        /// <summary>
        /// Document that has passed the Data Verification (Post-Processing) scripting stage.
        /// </summary>
        DataVerificationPostProcessing = 410,
        /// <summary>
        /// Document that has passed the Verification (Pre-Processing) scripting stage.
        /// </summary>
        VerificationPreProcessing = 490,
        /// <summary>
        /// Document that has passed the Verification stage.
        /// </summary>
        Verification = 500,
        /// <summary>
        /// Document that has passed the Verification (Post-Processing) scripting stage.
        /// </summary>
        VerificationPostProcessing = 510,
        /// <summary>
        /// Document that has passed the Double Verification Merge stage.
        /// </summary>
        DoubleVerificationMerge = 520,
        /// <summary>
        /// Document that has passed the Batch Integrity stage.
        /// </summary>
        BatchIntegrity = 600,
        /// <summary>
        /// Document that has passed the Export Confirmation stage.
        /// </summary>
        ExportConfirmation = 700,
        /// <summary>
        /// Document that has passed the Export (Pre-Processing) scripting stage.
        /// </summary>
        ExportPreProcessing = 780,
        /// <summary>
        /// Document that has passed the Export stage.
        /// </summary>
        Export = 800,
        /// <summary>
        /// Document that has completed all processing stages.
        /// </summary>
        Processed = 900,
        /// <summary>
        /// Document that is being processed by a user-defined script.
        /// </summary>
        Exceptions = 1000,
        Failure = Exceptions,
        /// <summary>
        /// Document that has passed one of the user processing stages.
        /// </summary>
        UserDefined = 2000,
    }
}
