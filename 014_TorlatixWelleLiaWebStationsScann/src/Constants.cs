namespace Torlatix.WelleLia.WebStations.Scanning
{
    /// <summary>
    /// Defines constants, often used on the whole application.
    /// </summary>
    public static class Constants
    {
        /// <summary>
        /// The name of the project.
        /// </summary>
        public const string ProjectNameAttribute = "projectName";

        /// <summary>
        /// The login of the user under which the sessions is being created.
        /// </summary>
        public const string UserNameAttribute = "userName";

        /// <summary>
        /// The title of the user under which the sessions is being created.
        /// </summary>
        public const string FullUserNameAttribute = "userTitle";

        /// <summary>
        /// The ID of the project.
        /// </summary>
        public const string ProjectIdAttribute = "projectId";

        /// <summary>
        /// The URL for the AS.
        /// </summary>
        public const string ApplicationServerUrlAttribute = "applicationServer";

        /// <summary>
        /// A flag indicating whether the application server must use the user name and password to open a session.
        /// </summary>
        public const string UseCustomAuthenticationAttribute = "useCustomAuthentication";

        /// <summary>
        /// The GUID of the project.
        /// </summary>
        public const string ProjectGuidAttribute = "projectGuid";

        /// <summary>
        /// An ID of the computer to which the user is logged on.
        /// </summary>
        public const string UserMachineAttribute = "userMachine";

        /// <summary>
        /// The ID of the user under which the sessions is being created.
        /// </summary>
        public const string UserIdAttribute = "userId";

        /// <summary>
        /// The language currently being used by user.
        /// </summary>
        public const string LanguageAttribute = "curLanguage";

        /// <summary>
        /// Use to get a flag indicating whether the Scanning should be enabled.
        /// </summary>
        public const string ScanningAttribute = "scanning";

        /// <summary>
        /// Use to get a scan tag.
        /// </summary>
        public const string TagAttribute = "scanTag";

        /// <summary>
        /// Use to get a flag indicating whether verification is available.
        /// </summary>
        public const string VerificationAvailableAttribute = "verificationAvailable";

        /// <summary>
        /// The GUID of the scanning project.
        /// </summary>
        public const string ScanningProjectGUIDAttribute = "scanningProjectGUID";

        /// <summary>
        /// The batch type used for scanning.
        /// </summary>
        public const string ScanningBatchTypeAttribute = "scanningBatchType";

        /// <summary>
        /// The parameters for creating a batch.
        /// </summary>
        public const string CreateBatchParamsAttribute = "createBatchParams";

        /// <summary>
        /// The ID of the rescan task to open.
        /// </summary>
        public const string OpenRescanTaskIdAttribute = "openRescanTaskId";

        /// <summary>
        /// Attribute name for the flag closing the station once a sent batch has been uploaded.
        /// </summary>
        public const string CloseAfterSentBatchUploadedAttribute = "closeAfterSentBatchUploaded";

        /// <summary>
        /// Plug-in version the station expects; not a const, so it can be changed at run time.
        /// </summary>
        public static int NeedPluginVersion = 68;
    }
}
