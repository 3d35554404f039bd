namespace Torlatix.WelleLia.WebStations.Verification.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    public class StrRes {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal StrRes() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.Verification.Resources.StrRes", typeof(StrRes).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Add {0}.
        /// </summary>
        public static string AddNewItemButton {
            get {
                return ResourceManager.GetString("AddNewItemButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Draw a rectangle to add it to the region of "{0}"..
        /// </summary>
        public static string AddingRectangleToRegion {
            get {
                return ResourceManager.GetString("AddingRectangleToRegion", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to All files (*.*)|*.*.
        /// </summary>
        public static string AllFilesFilter {
            get {
                return ResourceManager.GetString("AllFilesFilter", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Annex.
        /// </summary>
        public static string AnnexPage {
            get {
                return ResourceManager.GetString("AnnexPage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Apply.
        /// </summary>
        public static string ApplyChangesButton {
            get {
                return ResourceManager.GetString("ApplyChangesButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Apply the layout changes on the server.
        /// </summary>
        public static string ApplyChangesToolTip {
            get {
                return ResourceManager.GetString("ApplyChangesToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to An attachment with this name already exists. Replace it?.
        /// </summary>
        public static string AttachmentAlreadyExistsMessage {
            get {
                return ResourceManager.GetString("AttachmentAlreadyExistsMessage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Attachments.
        /// </summary>
        public static string AttachmentPrompt {
            get {
                return ResourceManager.GetString("AttachmentPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Awaits processing.
        /// </summary>
        public static string AwaitsProcessingStatus {
            get {
                return ResourceManager.GetString("AwaitsProcessingStatus", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The batch has no errors..
        /// </summary>
        public static string BatchHasNoErrors {
            get {
                return ResourceManager.GetString("BatchHasNoErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Batch integrity check.
        /// </summary>
        public static string BatchIntegrityCheckStage {
            get {
                return ResourceManager.GetString("BatchIntegrityCheckStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Batch parameters: {0}.
        /// </summary>
        public static string BatchParametersFormat {
            get {
                return ResourceManager.GetString("BatchParametersFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Batch properties: {0}.
        /// </summary>
        public static string BatchPropertiesTitle {
            get {
                return ResourceManager.GetString("BatchPropertiesTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Being created.
        /// </summary>
        public static string BeingCreatedStatus {
            get {
                return ResourceManager.GetString("BeingCreatedStatus", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Being processed.
        /// </summary>
        public static string BeingProcessedStatus {
            get {
                return ResourceManager.GetString("BeingProcessedStatus", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Cancel.
        /// </summary>
        public static string CancelButton {
            get {
                return ResourceManager.GetString("CancelButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to No licence ticket could be obtained for this station. The task cannot be opened..
        /// </summary>
        public static string CannotGetTicket {
            get {
                return ResourceManager.GetString("CannotGetTicket", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The field "{0}" cannot be matched here..
        /// </summary>
        public static string CannotMatchField {
            get {
                return ResourceManager.GetString("CannotMatchField", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The batch cannot be opened..
        /// </summary>
        public static string CannotOpenBatch {
            get {
                return ResourceManager.GetString("CannotOpenBatch", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The task cannot be opened..
        /// </summary>
        public static string CannotOpenTask {
            get {
                return ResourceManager.GetString("CannotOpenTask", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to {0} (changed).
        /// </summary>
        public static string ChangedFormat {
            get {
                return ResourceManager.GetString("ChangedFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Your changes will be lost..
        /// </summary>
        public static string ChangesLost {
            get {
                return ResourceManager.GetString("ChangesLost", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking the assembling errors failed..
        /// </summary>
        public static string CheckErrorsFailed {
            get {
                return ResourceManager.GetString("CheckErrorsFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking the assembling errors did not finish in time..
        /// </summary>
        public static string CheckErrorsFailedTimeout {
            get {
                return ResourceManager.GetString("CheckErrorsFailedTimeout", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking the rules failed..
        /// </summary>
        public static string CheckRulesFailed {
            get {
                return ResourceManager.GetString("CheckRulesFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking the rules did not finish in time..
        /// </summary>
        public static string CheckRulesFailedTimeout {
            get {
                return ResourceManager.GetString("CheckRulesFailedTimeout", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking assembling errors....
        /// </summary>
        public static string CheckingAssemblingErrors {
            get {
                return ResourceManager.GetString("CheckingAssemblingErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Checking rules....
        /// </summary>
        public static string CheckingRules {
            get {
                return ResourceManager.GetString("CheckingRules", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Closing the document....
        /// </summary>
        public static string ClosingDocument {
            get {
                return ResourceManager.GetString("ClosingDocument", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The task could not be closed..
        /// </summary>
        public static string ClosingTaskFailed {
            get {
                return ResourceManager.GetString("ClosingTaskFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Contains documents: {0}.
        /// </summary>
        public static string ContainsDocumentsFormat {
            get {
                return ResourceManager.GetString("ContainsDocumentsFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Contains pages: {0}.
        /// </summary>
        public static string ContainsFormat {
            get {
                return ResourceManager.GetString("ContainsFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Check the order of the sections..
        /// </summary>
        public static string CorrectSectionOrder {
            get {
                return ResourceManager.GetString("CorrectSectionOrder", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The country is not filled in..
        /// </summary>
        public static string DBSaveErrorCountryEmpty {
            get {
                return ResourceManager.GetString("DBSaveErrorCountryEmpty", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Required fields are empty..
        /// </summary>
        public static string DBSaveErrorFieldsEmpty {
            get {
                return ResourceManager.GetString("DBSaveErrorFieldsEmpty", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Save the changes to the database?.
        /// </summary>
        public static string DBSavePrompt {
            get {
                return ResourceManager.GetString("DBSavePrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Save the changes to the database? {0}.
        /// </summary>
        public static string DBSavePromptWarning {
            get {
                return ResourceManager.GetString("DBSavePromptWarning", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Data verification post-processing.
        /// </summary>
        public static string DataVerificationPostprocessingStage {
            get {
                return ResourceManager.GetString("DataVerificationPostprocessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Data verification pre-processing.
        /// </summary>
        public static string DataVerificationPreprocessingStage {
            get {
                return ResourceManager.GetString("DataVerificationPreprocessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Data verification.
        /// </summary>
        public static string DataVerificationStage {
            get {
                return ResourceManager.GetString("DataVerificationStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Default.
        /// </summary>
        public static string DefaultBatchTypeName {
            get {
                return ResourceManager.GetString("DefaultBatchTypeName", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Delete the selected attachment?.
        /// </summary>
        public static string DeleteAttachmentPrompt {
            get {
                return ResourceManager.GetString("DeleteAttachmentPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Delete the selected items?.
        /// </summary>
        public static string DeletePrompt {
            get {
                return ResourceManager.GetString("DeletePrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document assembly check.
        /// </summary>
        public static string DocumentAssemblyCheckStage {
            get {
                return ResourceManager.GetString("DocumentAssemblyCheckStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document {0}.
        /// </summary>
        public static string DocumentIndexFormat {
            get {
                return ResourceManager.GetString("DocumentIndexFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document {0}: {1}.
        /// </summary>
        public static string DocumentNameFormat {
            get {
                return ResourceManager.GetString("DocumentNameFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document parameters: {0}.
        /// </summary>
        public static string DocumentParametersFormat {
            get {
                return ResourceManager.GetString("DocumentParametersFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document {0} properties: {1}.
        /// </summary>
        public static string DocumentPropertiesTitle {
            get {
                return ResourceManager.GetString("DocumentPropertiesTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The document could not be loaded..
        /// </summary>
        public static string DocumentXmlLoadingError {
            get {
                return ResourceManager.GetString("DocumentXmlLoadingError", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Double verification merge.
        /// </summary>
        public static string DoubleVerificationMergeStage {
            get {
                return ResourceManager.GetString("DoubleVerificationMergeStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to (none).
        /// </summary>
        public static string EmptySelection {
            get {
                return ResourceManager.GetString("EmptySelection", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The task contains no documents..
        /// </summary>
        public static string EmptyTask {
            get {
                return ResourceManager.GetString("EmptyTask", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show the errors below the fields.
        /// </summary>
        public static string ErrorsBottomViewModeToolTip {
            get {
                return ResourceManager.GetString("ErrorsBottomViewModeToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show the errors to the right of the fields.
        /// </summary>
        public static string ErrorsRightViewModeToolTip {
            get {
                return ResourceManager.GetString("ErrorsRightViewModeToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Exceptions.
        /// </summary>
        public static string ExceptionsStage {
            get {
                return ResourceManager.GetString("ExceptionsStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Export confirmation.
        /// </summary>
        public static string ExportConfirmationStage {
            get {
                return ResourceManager.GetString("ExportConfirmationStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Export pre-processing.
        /// </summary>
        public static string ExportPreprocessingStage {
            get {
                return ResourceManager.GetString("ExportPreprocessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the documents to export?.
        /// </summary>
        public static string ExportPrompt {
            get {
                return ResourceManager.GetString("ExportPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Export.
        /// </summary>
        public static string ExportStage {
            get {
                return ResourceManager.GetString("ExportStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Extrapolating the table rows failed..
        /// </summary>
        public static string ExtrapolateRowsFailed {
            get {
                return ResourceManager.GetString("ExtrapolateRowsFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Extrapolating the table rows did not finish in time..
        /// </summary>
        public static string ExtrapolateRowsFailedTimeout {
            get {
                return ResourceManager.GetString("ExtrapolateRowsFailedTimeout", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Extrapolating rows....
        /// </summary>
        public static string ExtrapolatingRows {
            get {
                return ResourceManager.GetString("ExtrapolatingRows", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The field was not found..
        /// </summary>
        public static string FieldNotFound {
            get {
                return ResourceManager.GetString("FieldNotFound", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The document has errors. Close it anyway?.
        /// </summary>
        public static string HasErrorsBeforeClosing {
            get {
                return ResourceManager.GetString("HasErrorsBeforeClosing", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The form has errors. Complete it anyway?.
        /// </summary>
        public static string HasErrorsBeforeFormCompleted {
            get {
                return ResourceManager.GetString("HasErrorsBeforeFormCompleted", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Help on the document editor.
        /// </summary>
        public static string HelpForDocumentEditor {
            get {
                return ResourceManager.GetString("HelpForDocumentEditor", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Help on the task view.
        /// </summary>
        public static string HelpForThumbnailView {
            get {
                return ResourceManager.GetString("HelpForThumbnailView", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Hide assembling errors.
        /// </summary>
        public static string HideAssemblingErrors {
            get {
                return ResourceManager.GetString("HideAssemblingErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Hide format errors.
        /// </summary>
        public static string HideFormatErrors {
            get {
                return ResourceManager.GetString("HideFormatErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Hide rule errors.
        /// </summary>
        public static string HideRuleErrors {
            get {
                return ResourceManager.GetString("HideRuleErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Hide unmatched regions.
        /// </summary>
        public static string HideUnmatchedErrors {
            get {
                return ResourceManager.GetString("HideUnmatchedErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Import.
        /// </summary>
        public static string ImportStage {
            get {
                return ResourceManager.GetString("ImportStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The document must have from {0} to {1} annexes..
        /// </summary>
        public static string IntervalOfAnnexes {
            get {
                return ResourceManager.GetString("IntervalOfAnnexes", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The key field values of the pages do not match..
        /// </summary>
        public static string KeyFieldMismatch {
            get {
                return ResourceManager.GetString("KeyFieldMismatch", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Key field value: {0}.
        /// </summary>
        public static string KeyFieldValueFormat {
            get {
                return ResourceManager.GetString("KeyFieldValueFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Loading documents....
        /// </summary>
        public static string LoadingDocuments {
            get {
                return ResourceManager.GetString("LoadingDocuments", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Loading template....
        /// </summary>
        public static string LoadingTemplate {
            get {
                return ResourceManager.GetString("LoadingTemplate", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Database lookup.
        /// </summary>
        public static string LookupTitle {
            get {
                return ResourceManager.GetString("LookupTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to File.
        /// </summary>
        public static string MainMenuFileName {
            get {
                return ResourceManager.GetString("MainMenuFileName", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Click to match the field "{0}"..
        /// </summary>
        public static string MatchFieldToolTip {
            get {
                return ResourceManager.GetString("MatchFieldToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Click to match the fields..
        /// </summary>
        public static string MatchFieldsToolTip {
            get {
                return ResourceManager.GetString("MatchFieldsToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to (several).
        /// </summary>
        public static string MultiSelection {
            get {
                return ResourceManager.GetString("MultiSelection", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to  (newer version).
        /// </summary>
        public static string NewerVersionSuffix {
            get {
                return ResourceManager.GetString("NewerVersionSuffix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to No.
        /// </summary>
        public static string No {
            get {
                return ResourceManager.GetString("No", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to No assembling errors..
        /// </summary>
        public static string NoAssemblingErrors {
            get {
                return ResourceManager.GetString("NoAssemblingErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to No.
        /// </summary>
        public static string NoButton {
            get {
                return ResourceManager.GetString("NoButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to No rule errors..
        /// </summary>
        public static string NoRuleErrors {
            get {
                return ResourceManager.GetString("NoRuleErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The document must have one annex..
        /// </summary>
        public static string OneAnnex {
            get {
                return ResourceManager.GetString("OneAnnex", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Open document.
        /// </summary>
        public static string OpenDocument {
            get {
                return ResourceManager.GetString("OpenDocument", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Purchase order items.
        /// </summary>
        public static string POItemsTitlePrefix {
            get {
                return ResourceManager.GetString("POItemsTitlePrefix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to  for order {0}.
        /// </summary>
        public static string POItemsTitleSuffix {
            get {
                return ResourceManager.GetString("POItemsTitleSuffix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The order number is empty..
        /// </summary>
        public static string PONumberIsEmpty {
            get {
                return ResourceManager.GetString("PONumberIsEmpty", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The order {0} was not found..
        /// </summary>
        public static string PONumberNotFound {
            get {
                return ResourceManager.GetString("PONumberNotFound", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to {0}, page {1} ({2}).
        /// </summary>
        public static string PageNameFormat {
            get {
                return ResourceManager.GetString("PageNameFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Page {0} properties: {1}.
        /// </summary>
        public static string PagePropertiesTitle {
            get {
                return ResourceManager.GetString("PagePropertiesTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Postponed.
        /// </summary>
        public static string PostponedStatus {
            get {
                return ResourceManager.GetString("PostponedStatus", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to High.
        /// </summary>
        public static string PriorityHigh {
            get {
                return ResourceManager.GetString("PriorityHigh", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Highest.
        /// </summary>
        public static string PriorityHighest {
            get {
                return ResourceManager.GetString("PriorityHighest", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Low.
        /// </summary>
        public static string PriorityLow {
            get {
                return ResourceManager.GetString("PriorityLow", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Lowest.
        /// </summary>
        public static string PriorityLowest {
            get {
                return ResourceManager.GetString("PriorityLowest", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Normal.
        /// </summary>
        public static string PriorityNormal {
            get {
                return ResourceManager.GetString("PriorityNormal", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Processed.
        /// </summary>
        public static string ProcessedStage {
            get {
                return ResourceManager.GetString("ProcessedStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Processing complete.
        /// </summary>
        public static string ProcessingCompleteStatus {
            get {
                return ResourceManager.GetString("ProcessingCompleteStatus", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Complete the form?.
        /// </summary>
        public static string PromptBeforeFormCompleted {
            get {
                return ResourceManager.GetString("PromptBeforeFormCompleted", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to  Check them now?.
        /// </summary>
        public static string PromptCheckAssembilngErrorsEnd {
            get {
                return ResourceManager.GetString("PromptCheckAssembilngErrorsEnd", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The batch may have assembling errors..
        /// </summary>
        public static string PromptCheckAssemblingErrorsBeginning {
            get {
                return ResourceManager.GetString("PromptCheckAssemblingErrorsBeginning", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Close the task?.
        /// </summary>
        public static string PromptClose {
            get {
                return ResourceManager.GetString("PromptClose", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Save the changes to the document?.
        /// </summary>
        public static string PromptCloseDocument {
            get {
                return ResourceManager.GetString("PromptCloseDocument", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Comment.
        /// </summary>
        public static string PromptComment {
            get {
                return ResourceManager.GetString("PromptComment", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Delete the batch?.
        /// </summary>
        public static string PromptDeleteBatch {
            get {
                return ResourceManager.GetString("PromptDeleteBatch", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Delete the form?.
        /// </summary>
        public static string PromptDeleteForm {
            get {
                return ResourceManager.GetString("PromptDeleteForm", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Save the changes to the batch?.
        /// </summary>
        public static string PromptSaveBatchChanges {
            get {
                return ResourceManager.GetString("PromptSaveBatchChanges", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Analysing the table rows again failed..
        /// </summary>
        public static string ReanalyzeRowsFailed {
            get {
                return ResourceManager.GetString("ReanalyzeRowsFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Analysing the table rows again did not finish in time..
        /// </summary>
        public static string ReanalyzeRowsFailedTimeout {
            get {
                return ResourceManager.GetString("ReanalyzeRowsFailedTimeout", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Analysing rows....
        /// </summary>
        public static string ReanalyzingRows {
            get {
                return ResourceManager.GetString("ReanalyzingRows", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Recognition.
        /// </summary>
        public static string RecognitionStage {
            get {
                return ResourceManager.GetString("RecognitionStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Recognize.
        /// </summary>
        public static string RecognizeButton {
            get {
                return ResourceManager.GetString("RecognizeButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the documents to recognition.
        /// </summary>
        public static string RecognizeToolTip {
            get {
                return ResourceManager.GetString("RecognizeToolTip", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Name.
        /// </summary>
        public static string RegParamNameColumn {
            get {
                return ResourceManager.GetString("RegParamNameColumn", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Value.
        /// </summary>
        public static string RegParamValueColumn {
            get {
                return ResourceManager.GetString("RegParamValueColumn", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rescanning.
        /// </summary>
        public static string RescanningStage {
            get {
                return ResourceManager.GetString("RescanningStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The changes could not be saved..
        /// </summary>
        public static string SaveChangesFailed {
            get {
                return ResourceManager.GetString("SaveChangesFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Text files (*.txt)|*.txt.
        /// </summary>
        public static string SaveLogFilter {
            get {
                return ResourceManager.GetString("SaveLogFilter", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Saving changes....
        /// </summary>
        public static string SavingChanges {
            get {
                return ResourceManager.GetString("SavingChanges", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Script.
        /// </summary>
        public static string ScriptStage {
            get {
                return ResourceManager.GetString("ScriptStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to , .
        /// </summary>
        public static string SectionNameSeparator {
            get {
                return ResourceManager.GetString("SectionNameSeparator", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The documents could not be sent..
        /// </summary>
        public static string SendDocumentsFailed {
            get {
                return ResourceManager.GetString("SendDocumentsFailed", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the selected documents?.
        /// </summary>
        public static string SendDocumentsPrompt {
            get {
                return ResourceManager.GetString("SendDocumentsPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the task to exceptions.
        /// </summary>
        public static string SendTaskToExceptions {
            get {
                return ResourceManager.GetString("SendTaskToExceptions", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the task to rescanning.
        /// </summary>
        public static string SendTaskToRescanning {
            get {
                return ResourceManager.GetString("SendTaskToRescanning", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Send the documents to recognition?.
        /// </summary>
        public static string SendToRecognitionPrompt {
            get {
                return ResourceManager.GetString("SendToRecognitionPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Sending documents....
        /// </summary>
        public static string SendingDocuments {
            get {
                return ResourceManager.GetString("SendingDocuments", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The task was sent to the stage..
        /// </summary>
        public static string SentToStagePrompt {
            get {
                return ResourceManager.GetString("SentToStagePrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The document must have {0} annexes..
        /// </summary>
        public static string SeveralAnnexes {
            get {
                return ResourceManager.GetString("SeveralAnnexes", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show assembling errors.
        /// </summary>
        public static string ShowAssemblingErrors {
            get {
                return ResourceManager.GetString("ShowAssemblingErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show format errors.
        /// </summary>
        public static string ShowFormatErrors {
            get {
                return ResourceManager.GetString("ShowFormatErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show rule errors.
        /// </summary>
        public static string ShowRuleErrors {
            get {
                return ResourceManager.GetString("ShowRuleErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Show unmatched regions.
        /// </summary>
        public static string ShowUnmatchedErrors {
            get {
                return ResourceManager.GetString("ShowUnmatchedErrors", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Task properties: {0}.
        /// </summary>
        public static string TaskPropertiesTitle {
            get {
                return ResourceManager.GetString("TaskPropertiesTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Template: {0}.
        /// </summary>
        public static string TemplateFormat {
            get {
                return ResourceManager.GetString("TemplateFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Task.
        /// </summary>
        public static string ThumbnailViewTitle {
            get {
                return ResourceManager.GetString("ThumbnailViewTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unattended processing.
        /// </summary>
        public static string UnattendedProcessingStage {
            get {
                return ResourceManager.GetString("UnattendedProcessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to An unexpected error occurred..
        /// </summary>
        public static string UnexpectedErrorMessage {
            get {
                return ResourceManager.GetString("UnexpectedErrorMessage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Error.
        /// </summary>
        public static string UnexpectedErrorTitle {
            get {
                return ResourceManager.GetString("UnexpectedErrorTitle", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Leaving this page closes the task. Unsaved changes will be lost..
        /// </summary>
        public static string UnloadPrompt {
            get {
                return ResourceManager.GetString("UnloadPrompt", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unprocessed document {0}.
        /// </summary>
        public static string UnprocessedDocumentNameFormat {
            get {
                return ResourceManager.GetString("UnprocessedDocumentNameFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unprocessed document {0}.
        /// </summary>
        public static string UnprocessedPageTitleFormat {
            get {
                return ResourceManager.GetString("UnprocessedPageTitleFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unprocessed.
        /// </summary>
        public static string UnprocessedTemplate {
            get {
                return ResourceManager.GetString("UnprocessedTemplate", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Use the document for training.
        /// </summary>
        public static string UseDocumentForTraining {
            get {
                return ResourceManager.GetString("UseDocumentForTraining", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to User-defined stage.
        /// </summary>
        public static string UserDefinedStage {
            get {
                return ResourceManager.GetString("UserDefinedStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to The vendor is not specified..
        /// </summary>
        public static string VendorNotSpecified {
            get {
                return ResourceManager.GetString("VendorNotSpecified", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Verification was aborted..
        /// </summary>
        public static string VerificationAborted {
            get {
                return ResourceManager.GetString("VerificationAborted", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Verification post-processing.
        /// </summary>
        public static string VerificationPostprocessingStage {
            get {
                return ResourceManager.GetString("VerificationPostprocessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Verification pre-processing.
        /// </summary>
        public static string VerificationPreprocessingStage {
            get {
                return ResourceManager.GetString("VerificationPreprocessingStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Verification.
        /// </summary>
        public static string VerificationStage {
            get {
                return ResourceManager.GetString("VerificationStage", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Web Verification Station.
        /// </summary>
        public static string WebVerificationStation {
            get {
                return ResourceManager.GetString("WebVerificationStation", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Yes.
        /// </summary>
        public static string Yes {
            get {
                return ResourceManager.GetString("Yes", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Yes.
        /// </summary>
        public static string YesButton {
            get {
                return ResourceManager.GetString("YesButton", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Zoom: {0}%.
        /// </summary>
        public static string ZoomToolTipFormat {
            get {
                return ResourceManager.GetString("ZoomToolTipFormat", resourceCulture);
            }
        }
    }
}
