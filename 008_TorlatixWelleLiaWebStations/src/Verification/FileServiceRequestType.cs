namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the type of request to File Service.
    /// </summary>
    public enum FileServiceRequestType {
        /// <summary>
        /// The document loading.
        /// </summary>
        LoadDocument,
        /// <summary>
        /// The document saving.
        /// </summary>
        SaveDocument,
        /// <summary>
        /// The rule verification request.
        /// </summary>
        SendToRuleCheck,
        /// <summary>
        /// The request of completion of rule verification.
        /// </summary>
        ReceiveFromRuleCheck,
        /// <summary>
        /// The assembling error verification request.
        /// </summary>
        SendToAssemblingErrorCheck,
        /// <summary>
        /// The request of completion of assembling error verification.
        /// </summary>
        ReceiveFromAssemblingErrorCheck,
        /// <summary>
        /// The page image loading.
        /// </summary>
        LoadPageImage,
        /// <summary>
        /// The page thumbnail loading.
        /// </summary>
        LoadPageThumbnail,
        /// <summary>
        /// The page text loading.
        /// </summary>
        LoadPageText,
        /// <summary>
        /// The template loading.
        /// </summary>
        LoadTemplate,
        /// <summary>
        /// The routing editing request.
        /// </summary>
        SaveRoutingInformation,
        /// <summary>
        /// The batch type loading.
        /// </summary>
        LoadBatchType,
        /// <summary>
        /// The invoice settings loading.
        /// </summary>
        LoadInvoiceSettings,
        /// <summary>
        /// The page image loading according to template.
        /// </summary>
        LoadTemplatePage,
    }
}
