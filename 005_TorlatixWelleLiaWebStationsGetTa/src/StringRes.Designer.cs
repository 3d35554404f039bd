namespace Torlatix.WelleLia.WebStations.GetTask {
    /// <summary>
    ///    Класс ресурса со строгой типизацией для поиска локализованных строк и пр.
    /// </summary>
    // Этот класс был автоматически создан классом StronglyTypedResourceBuilder
    // с помощью такого средства, как ResGen или Visual Studio.
    // Чтобы добавить или удалить член, измените файл .ResX и снова запустите ResGen
    // с параметром /str или перестройте свой проект VS.
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class StringRes {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal StringRes() {
        }
        
        /// <summary>
        ///    Возврат кэшированного экземпляра ResourceManager, используемого этим классом.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.GetTask.StringRes", typeof(StringRes).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///    Переопределяет свойство CurrentUICulture текущего потока для всех
        ///    обращений к ресурсу с помощью этого класса ресурса со строгой типизацией.
        /// </summary>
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
        ///    Ищет локализованную строку, аналогичную All.
        /// </summary>
        public static string AllBatchText {
            get {
                return ResourceManager.GetString("AllBatchText", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную There was a failure when deleting batch..
        /// </summary>
        public static string BatchDeletingFailed {
            get {
                return ResourceManager.GetString("BatchDeletingFailed", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Are you sure you want to {0}?.
        /// </summary>
        public static string BatchDeletingPrompt {
            get {
                return ResourceManager.GetString("BatchDeletingPrompt", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Delete the batch.
        /// </summary>
        public static string BatchDeletingPromptTitle {
            get {
                return ResourceManager.GetString("BatchDeletingPromptTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Exported today.
        /// </summary>
        public static string BatchesExportedToday {
            get {
                return ResourceManager.GetString("BatchesExportedToday", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Started.
        /// </summary>
        public static string BatchListColumnCreated {
            get {
                return ResourceManager.GetString("BatchListColumnCreated", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Group.
        /// </summary>
        public static string BatchListColumnDoc {
            get {
                return ResourceManager.GetString("BatchListColumnDoc", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch.
        /// </summary>
        public static string BatchListColumnName {
            get {
                return ResourceManager.GetString("BatchListColumnName", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Page.
        /// </summary>
        public static string BatchListColumnPage {
            get {
                return ResourceManager.GetString("BatchListColumnPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Priority.
        /// </summary>
        public static string BatchListColumnPr {
            get {
                return ResourceManager.GetString("BatchListColumnPr", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Status.
        /// </summary>
        public static string BatchListColumnStatus {
            get {
                return ResourceManager.GetString("BatchListColumnStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch assembled.
        /// </summary>
        public static string BatchPropertiesAssembled {
            get {
                return ResourceManager.GetString("BatchPropertiesAssembled", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch started.
        /// </summary>
        public static string BatchPropertiesCreated {
            get {
                return ResourceManager.GetString("BatchPropertiesCreated", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Groups.
        /// </summary>
        public static string BatchPropertiesDocs {
            get {
                return ResourceManager.GetString("BatchPropertiesDocs", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Documents.
        /// </summary>
        public static string BatchPropertiesDocuments {
            get {
                return ResourceManager.GetString("BatchPropertiesDocuments", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch exported.
        /// </summary>
        public static string BatchPropertiesExported {
            get {
                return ResourceManager.GetString("BatchPropertiesExported", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch ID.
        /// </summary>
        public static string BatchPropertiesID {
            get {
                return ResourceManager.GetString("BatchPropertiesID", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Pages.
        /// </summary>
        public static string BatchPropertiesPages {
            get {
                return ResourceManager.GetString("BatchPropertiesPages", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Priority.
        /// </summary>
        public static string BatchPropertiesPriority {
            get {
                return ResourceManager.GetString("BatchPropertiesPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch recognized.
        /// </summary>
        public static string BatchPropertiesRecognized {
            get {
                return ResourceManager.GetString("BatchPropertiesRecognized", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Symbols.
        /// </summary>
        public static string BatchPropertiesSymbols {
            get {
                return ResourceManager.GetString("BatchPropertiesSymbols", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch properties.
        /// </summary>
        public static string BatchPropertiesTitle {
            get {
                return ResourceManager.GetString("BatchPropertiesTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch type.
        /// </summary>
        public static string BatchPropertiesType {
            get {
                return ResourceManager.GetString("BatchPropertiesType", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Uncertain.
        /// </summary>
        public static string BatchPropertiesUncertain {
            get {
                return ResourceManager.GetString("BatchPropertiesUncertain", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verification.
        /// </summary>
        public static string BatchPropertiesVerification {
            get {
                return ResourceManager.GetString("BatchPropertiesVerification", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Batch verified.
        /// </summary>
        public static string BatchPropertiesVerified {
            get {
                return ResourceManager.GetString("BatchPropertiesVerified", resourceCulture);
            }
        }

        /// <summary>
        ///    Ищет локализованную строку, аналогичную Canceled.
        /// </summary>
        public static string BatchStageCanceled {
            get {
                return ResourceManager.GetString("BatchStageCanceled", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Emtpy.
        /// </summary>
        public static string BatchStageEmpty {
            get {
                return ResourceManager.GetString("BatchStageEmpty", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Error.
        /// </summary>
        public static string BatchStageError {
            get {
                return ResourceManager.GetString("BatchStageError", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Export failed.
        /// </summary>
        public static string BatchStageErrorExport {
            get {
                return ResourceManager.GetString("BatchStageErrorExport", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Recognition postponed.
        /// </summary>
        public static string BatchStageErrorPosponded {
            get {
                return ResourceManager.GetString("BatchStageErrorPosponded", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Recognition failed.
        /// </summary>
        public static string BatchStageErrorRecognition {
            get {
                return ResourceManager.GetString("BatchStageErrorRecognition", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Rerecognition failed.
        /// </summary>
        public static string BatchStageErrorRerecognition {
            get {
                return ResourceManager.GetString("BatchStageErrorRerecognition", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Exported.
        /// </summary>
        public static string BatchStageExport {
            get {
                return ResourceManager.GetString("BatchStageExport", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Export pending.
        /// </summary>
        public static string BatchStageExportPending {
            get {
                return ResourceManager.GetString("BatchStageExportPending", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Failed.
        /// </summary>
        public static string BatchStageFailed {
            get {
                return ResourceManager.GetString("BatchStageFailed", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Opened.
        /// </summary>
        public static string BatchStageOpened {
            get {
                return ResourceManager.GetString("BatchStageOpened", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Pending.
        /// </summary>
        public static string BatchStagePending {
            get {
                return ResourceManager.GetString("BatchStagePending", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Preprocessing.
        /// </summary>
        public static string BatchStagePreprocessing {
            get {
                return ResourceManager.GetString("BatchStagePreprocessing", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Recognized.
        /// </summary>
        public static string BatchStageRecognition {
            get {
                return ResourceManager.GetString("BatchStageRecognition", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Recognition pending.
        /// </summary>
        public static string BatchStageRecognitionPending {
            get {
                return ResourceManager.GetString("BatchStageRecognitionPending", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Rerecognized.
        /// </summary>
        public static string BatchStageRerecognition {
            get {
                return ResourceManager.GetString("BatchStageRerecognition", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Rerecognition pending.
        /// </summary>
        public static string BatchStageRerecognitionPending {
            get {
                return ResourceManager.GetString("BatchStageRerecognitionPending", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Scripting.
        /// </summary>
        public static string BatchStageScript {
            get {
                return ResourceManager.GetString("BatchStageScript", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Uploaded.
        /// </summary>
        public static string BatchStageUploaded {
            get {
                return ResourceManager.GetString("BatchStageUploaded", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Uploading....
        /// </summary>
        public static string BatchStageUploading {
            get {
                return ResourceManager.GetString("BatchStageUploading", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную New.
        /// </summary>
        public static string BatchStageVerificationCreated {
            get {
                return ResourceManager.GetString("BatchStageVerificationCreated", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Postponed.
        /// </summary>
        public static string BatchStageVerificationPostponed {
            get {
                return ResourceManager.GetString("BatchStageVerificationPostponed", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Rerecognized.
        /// </summary>
        public static string BatchStageVerificationRerecognized {
            get {
                return ResourceManager.GetString("BatchStageVerificationRerecognized", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Waiting.
        /// </summary>
        public static string BatchStageWaiting {
            get {
                return ResourceManager.GetString("BatchStageWaiting", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Continue creating batches.
        /// </summary>
        public static string ButtonContinueCreateBatch {
            get {
                return ResourceManager.GetString("ButtonContinueCreateBatch", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Continue creating batches at your scanner or select new scanned batches to upload into the processing system..
        /// </summary>
        public static string ButtonContinueCreateBatchSubtitle {
            get {
                return ResourceManager.GetString("ButtonContinueCreateBatchSubtitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Create new batches.
        /// </summary>
        public static string ButtonCreateBatch {
            get {
                return ResourceManager.GetString("ButtonCreateBatch", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Scan files, create new batches and upload them into the WelleLia Web processing system..
        /// </summary>
        public static string ButtonCreateBatchSubtitle {
            get {
                return ResourceManager.GetString("ButtonCreateBatchSubtitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify batches.
        /// </summary>
        public static string ButtonVerifyBatch {
            get {
                return ResourceManager.GetString("ButtonVerifyBatch", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify batches with High, Highest priority.
        /// </summary>
        public static string ButtonVerifyBatchHigh {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchHigh", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Check uncertain characters of batches with the Highest priority.
        /// </summary>
        public static string ButtonVerifyBatchHighest {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchHighest", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify batches with Low, Lowest priority. leave the high priority batches for additional processing..
        /// </summary>
        public static string ButtonVerifyBatchLow {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchLow", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Check uncertain characters of batches with the lowest priority.
        /// </summary>
        public static string ButtonVerifyBatchLowest {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchLowest", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify batches with Normal, Low, Lowest priority.
        /// </summary>
        public static string ButtonVerifyBatchNormal {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchNormal", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify field values and ensure recognition accuracy.
        /// </summary>
        public static string ButtonVerifyBatchSubtitle {
            get {
                return ResourceManager.GetString("ButtonVerifyBatchSubtitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Cancel.
        /// </summary>
        public static string CancelButton {
            get {
                return ResourceManager.GetString("CancelButton", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Care all.
        /// </summary>
        public static string CareBatchText {
            get {
                return ResourceManager.GetString("CareBatchText", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Close.
        /// </summary>
        public static string CloseButton {
            get {
                return ResourceManager.GetString("CloseButton", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Ctrl+Alt+C.
        /// </summary>
        public static string CtrlAltCHotKey {
            get {
                return ResourceManager.GetString("CtrlAltCHotKey", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Ctrl+Alt+V.
        /// </summary>
        public static string CtrlAltVHotKey {
            get {
                return ResourceManager.GetString("CtrlAltVHotKey", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Default.
        /// </summary>
        public static string DefaultBatchType {
            get {
                return ResourceManager.GetString("DefaultBatchType", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Export results.
        /// </summary>
        public static string ExportResultsCaption {
            get {
                return ResourceManager.GetString("ExportResultsCaption", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Below you can download exported batches stored on the server. In this way you will get exported results saved in the temporary storage rather than user&apos;s personal folder..
        /// </summary>
        public static string ExportResultsDownload {
            get {
                return ResourceManager.GetString("ExportResultsDownload", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Server folder.
        /// </summary>
        public static string GlobalMenuServerFile {
            get {
                return ResourceManager.GetString("GlobalMenuServerFile", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную ./WelleLiaWeb/Images/header.png.
        /// </summary>
        public static string HeaderImagePath {
            get {
                return ResourceManager.GetString("HeaderImagePath", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную High.
        /// </summary>
        public static string High {
            get {
                return ResourceManager.GetString("High", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Highest.
        /// </summary>
        public static string Highest {
            get {
                return ResourceManager.GetString("Highest", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Highest.
        /// </summary>
        public static string HighestPriority {
            get {
                return ResourceManager.GetString("HighestPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную High.
        /// </summary>
        public static string HighPriority {
            get {
                return ResourceManager.GetString("HighPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную The application is not hosted at a valid address.
        /// </summary>
        public static string InvalidClientConfiguration {
            get {
                return ResourceManager.GetString("InvalidClientConfiguration", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Your.
        /// </summary>
        public static string LocalBatchText {
            get {
                return ResourceManager.GetString("LocalBatchText", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Log Off.
        /// </summary>
        public static string LogOff {
            get {
                return ResourceManager.GetString("LogOff", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Low.
        /// </summary>
        public static string Low {
            get {
                return ResourceManager.GetString("Low", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Lowest.
        /// </summary>
        public static string Lowest {
            get {
                return ResourceManager.GetString("Lowest", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Lowest.
        /// </summary>
        public static string LowestPriority {
            get {
                return ResourceManager.GetString("LowestPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Low.
        /// </summary>
        public static string LowPriority {
            get {
                return ResourceManager.GetString("LowPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную GetTask.
        /// </summary>
        public static string MessageBoxCaption {
            get {
                return ResourceManager.GetString("MessageBoxCaption", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную No.
        /// </summary>
        public static string NoButton {
            get {
                return ResourceManager.GetString("NoButton", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Normal.
        /// </summary>
        public static string Normal {
            get {
                return ResourceManager.GetString("Normal", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Normal.
        /// </summary>
        public static string NormalPriority {
            get {
                return ResourceManager.GetString("NormalPriority", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную OK.
        /// </summary>
        public static string OKButton {
            get {
                return ResourceManager.GetString("OKButton", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Open Batch.
        /// </summary>
        public static string OpenBatch {
            get {
                return ResourceManager.GetString("OpenBatch", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Comments.
        /// </summary>
        public static string PageCommentTitle {
            get {
                return ResourceManager.GetString("PageCommentTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную General.
        /// </summary>
        public static string PageGeneralTitle {
            get {
                return ResourceManager.GetString("PageGeneralTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Processing.
        /// </summary>
        public static string PageProcessingTitle {
            get {
                return ResourceManager.GetString("PageProcessingTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Scanning parameters.
        /// </summary>
        public static string PageRegParamTitle {
            get {
                return ResourceManager.GetString("PageRegParamTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную please wait, that can take several seconds.
        /// </summary>
        public static string PleaseWait {
            get {
                return ResourceManager.GetString("PleaseWait", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Repeating the action.
        /// </summary>
        public static string RepeatFailedUploadingStatus {
            get {
                return ResourceManager.GetString("RepeatFailedUploadingStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Saving the export results..
        /// </summary>
        public static string SavingExportResults {
            get {
                return ResourceManager.GetString("SavingExportResults", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Scanning page (uploading is not started).
        /// </summary>
        public static string ScanningPage {
            get {
                return ResourceManager.GetString("ScanningPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Select Project.
        /// </summary>
        public static string SelectProject {
            get {
                return ResourceManager.GetString("SelectProject", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную  session.
        /// </summary>
        public static string SessionTag {
            get {
                return ResourceManager.GetString("SessionTag", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Export.
        /// </summary>
        public static string StageTitleExport {
            get {
                return ResourceManager.GetString("StageTitleExport", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Recognition.
        /// </summary>
        public static string StageTitleRecognition {
            get {
                return ResourceManager.GetString("StageTitleRecognition", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verification.
        /// </summary>
        public static string StageTitleVerification {
            get {
                return ResourceManager.GetString("StageTitleVerification", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Disconnected from the server by timeout..
        /// </summary>
        public static string TimeoutOccurred {
            get {
                return ResourceManager.GetString("TimeoutOccurred", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Delete.
        /// </summary>
        public static string TipBatchDelete {
            get {
                return ResourceManager.GetString("TipBatchDelete", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Paroperies.
        /// </summary>
        public static string TipBatchProperties {
            get {
                return ResourceManager.GetString("TipBatchProperties", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Download exported files from the server.
        /// </summary>
        public static string TipDownloadProcessingResults {
            get {
                return ResourceManager.GetString("TipDownloadProcessingResults", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Cancel.
        /// </summary>
        public static string TipStopUploading {
            get {
                return ResourceManager.GetString("TipStopUploading", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную {0} of {1}.
        /// </summary>
        public static string UploadedPageCount {
            get {
                return ResourceManager.GetString("UploadedPageCount", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную of {0}.
        /// </summary>
        public static string UploadedTimeRangeDescription {
            get {
                return ResourceManager.GetString("UploadedTimeRangeDescription", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify field values and ensure recognition accuracy.
        /// </summary>
        public static string VerificationDescription {
            get {
                return ResourceManager.GetString("VerificationDescription", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Verify.
        /// </summary>
        public static string VerificationPage {
            get {
                return ResourceManager.GetString("VerificationPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///    Ищет локализованную строку, аналогичную Yes.
        /// </summary>
        public static string YesButton {
            get {
                return ResourceManager.GetString("YesButton", resourceCulture);
            }
        }
    }
}
