/*
 * Shows the current scanning batch and its batch type settings in a Silverlight child window and
 * lets the operator edit them, talking to a browser-side scan plugin only through
 * HtmlPage.Window.Invoke calls. The constructor reads batch info, document separation options,
 * empty-page detection options, registration parameters, uploading settings and attachment names
 * into controls and fields, then releases plugin handles with ScanPlugin_ReleaseObjects. While the
 * window is open, attachment edits go to the plugin at once, but all other edits stay local in the
 * controls, the two parameter lists, batchNamingSchema and emptyPageDetectionOptions. OK compares
 * each local value with the plugin's value and writes only the differences inside one group
 * operation. Cancel restores the attachment list kept at load time.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class BatchFullPropertiesChildWindow : ChildWindow
    {
        /// <summary>
        /// Set true only by the OK handler and false by the Cancel handler. Both handlers set
        /// DialogResult to true, so callers tell the two outcomes apart only through WasComfirmed.
        /// </summary>
        private bool wasComfirmed = false;

        public bool WasComfirmed
        {
            get { return wasComfirmed; }
        }

        /// <summary>
        /// Passed unchanged to ScanPlugin_KeepBatchType and ScanPlugin_CommitBatchTypeChanges.
        /// Nothing in this class ever changes it.
        /// </summary>
        private int batchTypeIndex = -2;

        /// <summary>
        /// Each of these four flags is set once in the constructor. A flag is true when the plugin
        /// says the batch type does not specify that group, or does not forbid the operator to
        /// change it. The update*Controls methods read these flags to enable or disable whole
        /// groups of controls.
        /// </summary>
        private bool batchPropsEnabled = false;
        private bool documentPropsEnabled = false;
        private bool regParamsPropsEnabled = false;
        private bool uploadingPropsEnabled = false;

        /// <summary>
        /// Naming schema of the current batch.
        /// </summary>
        private string batchNamingSchema = "";

        /// <summary>
        /// A list of all batch registration parameters. Loaded from the batch type or imported from the server.
        /// </summary>
        private List<RegistrationParameter> batchRegParams = new List<RegistrationParameter>();

        /// <summary>
        /// A list of all document registration parameters. Loaded from the batch type.
        /// </summary>
        private List<RegistrationParameter> docRegParams = new List<RegistrationParameter>();

        /// <summary>
        /// These tags are searched for and inserted literally in DocPropsNamingSchema.Text by
        /// updateDocPropsCheckmarks and updateSchemaTags. Registration parameter tags have the
        /// separate form built by itemNamingRegParamSuffix.
        /// </summary>
        private string itemNamingDateSuffix = "<D>";
        private string itemNamingTimeSuffix = "<T>";
        private string itemNamingNumberSuffix = "<N>";
        private string itemNamingBatchNameSuffix = "<B>";
        private string itemNamingBarcodeValueSuffix = "<V>";

        /// <summary>
        /// Filled from the plugin in the constructor and edited in place by
        /// EmptyPageDetectionOptionsChildWindow. OK compares its fields with the plugin's values,
        /// so edits made in the popup reach the batch type only there.
        /// </summary>
        private EmptyPageDetectionOptions emptyPageDetectionOptions = new EmptyPageDetectionOptions();

        /// <summary>
        /// Creates and initializes an instance of BatchFullPropertiesChildWindow.
        /// </summary>
        public BatchFullPropertiesChildWindow()
        {
            // Must run first: it creates the named controls that every later line touches.
            InitializeComponent();

            // Initialize controls.
            BatchParamsEditButton.IsEnabled = false;
            // The edit and delete buttons stay disabled until a grid row is selected. The
            // SelectionChanged handlers enable them.
            BatchParamsDeleteButton.IsEnabled = false;

            DocumentParamsEditButton.IsEnabled = false;
            DocumentParamsDeleteButton.IsEnabled = false;

            // One try covers all plugin reads. If any call throws, loading stops at that point and
            // the error is shown, but the header, binding and enabling code after the catch still
            // runs on whatever was loaded.
            try
            {
                // Every "Keep" call returns a numeric handle that later calls take as their first
                // argument. Numbers come back from JavaScript as double, which is why every
                // numeric result is cast through (double) before any (int) cast.
                double batchTypeObj = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                double BatchTypeObjIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepInfo"));

                // Batch name, priority and comment are read through the info handle. Priority is
                // used directly as the combo index, so the combo items must follow the plugin's
                // priority numbering.
                BatchName.Text = (string)(HtmlPage.Window.Invoke("BatchInfo_getName", BatchTypeObjIndex));
                BatchPriority.SelectedIndex = (int)(double)(HtmlPage.Window.Invoke("BatchInfo_getPriority", BatchTypeObjIndex));
                BatchDescription.MaxLength = 500;
                BatchDescription.Text = (string)(HtmlPage.Window.Invoke("BatchInfo_getComment", BatchTypeObjIndex));

                BatchType.Text = (string)(HtmlPage.Window.Invoke("BatchType_getName", batchTypeObj));
                // Counts are shown only as text through a format template and are never written
                // back.
                int docCount = (int)(double)(HtmlPage.Window.Invoke("BatchInfo_getExplicitDocumentCount", BatchTypeObjIndex));
                int pageCount = (int)(double)(HtmlPage.Window.Invoke("BatchInfo_getPageCount", BatchTypeObjIndex));
                BatchContains.Text = string.Format(StringRes.BatchContainsTemplate, docCount, pageCount);

                DateTime batchStart;
                // The creation time arrives as two unsigned 32-bit halves. Casting each to uint
                // before widening keeps a low half at or above 2^31 from turning negative. For
                // example, high 1 and low 5 give (1 << 32) + 5 = 4294967301.
                long creationTime = (uint)(double)(HtmlPage.Window.Invoke("BatchInfo_getCreationTimeHigh", BatchTypeObjIndex));
                creationTime <<= 32;
                creationTime += (uint)(double)(HtmlPage.Window.Invoke("BatchInfo_getCreationTimeLow", BatchTypeObjIndex));

                // FromFileTime reads the 64-bit value as Windows file time (100-nanosecond ticks
                // since 1601 UTC) and converts it to local time.
                batchStart = DateTime.FromFileTime(creationTime);
                // Builds the display from the abbreviated day name, the short date and the short
                // time, each formatted in the current UI culture and joined with spaces.
                BatchStarted.Text = batchStart.ToString("ddd", System.Globalization.CultureInfo.CurrentUICulture) + 
                    " " + batchStart.ToString("d", System.Globalization.CultureInfo.CurrentUICulture) + 
                    " " + batchStart.ToString("t", System.Globalization.CultureInfo.CurrentUICulture);
                
                double batchOptionsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepBatchOptions", batchTypeObj));
                // The operator may edit name and priority when the batch type leaves batch options
                // unspecified, or when it does not forbid changes.
                batchPropsEnabled = (bool)(HtmlPage.Window.Invoke("BatchOptions_getDontSpecifyForBatchType", batchOptionsObjIndex)) 
                    || !(bool)(HtmlPage.Window.Invoke("BatchOptions_getForbidOperatorToChangeForBatch", batchOptionsObjIndex));
                BatchName.IsEnabled = batchPropsEnabled;
                BatchPriority.IsEnabled = batchPropsEnabled;
                // The description is editable only while the rescan task ID is negative, whatever
                // batchPropsEnabled says.
                BatchDescription.IsEnabled = ((int)(double)(HtmlPage.Window.Invoke("BatchInfo_getRescanTaskID", BatchTypeObjIndex)) < 0);

                // Kept as a local copy because deleting a batch parameter renumbers its <R:n> tags
                // here. OK writes it back only when the batch parameters changed.
                batchNamingSchema = (string)(HtmlPage.Window.Invoke("CurrentBatch_getNamingSchema"));

                double docPropsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepDocumentOptions", batchTypeObj));
                documentPropsEnabled = (bool)(HtmlPage.Window.Invoke("DocumentOptions_getDontSpecifyForBatchType", docPropsObjIndex)) 
                    || !(bool)(HtmlPage.Window.Invoke("DocumentOptions_getForbidOperatorToChangeForBatch", docPropsObjIndex));

                // Setting this text also feeds updateDocPropsCheckmarks, which the constructor
                // calls explicitly near its end.
                DocPropsNamingSchema.Text = (string)(HtmlPage.Window.Invoke("DocumentOptions_getNamingSchema", docPropsObjIndex));
                int documentSeparation = (int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getDocumentSeparationType", docPropsObjIndex));
                // Separation type 0 means no document creation. The combo index is the type minus
                // one, so type 0 gives index -1 (nothing selected) and type 3 gives index 2. The
                // OK handler adds the one back.
                DocPropsCreateDoc.IsChecked = (documentSeparation != 0);
                DocPropsCreateDocTypeCombo.SelectedIndex = documentSeparation - 1;
                DocPropsBarcodeType.SelectedIndex = (int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getSeparationBarcodeType", docPropsObjIndex));
                DocPropsBarcodeValue.Text = (string)(HtmlPage.Window.Invoke("DocumentOptions_getBarcodeValue", docPropsObjIndex));
                // The barcode value check box carries no stored flag of its own. It is ticked
                // whenever a non-empty value is stored, and OK writes an empty value when it is
                // unticked.
                DocPropsBarcodeValueCheck.IsChecked = (DocPropsBarcodeValue.Text.Length > 0);
                DocPropsDeleteSeparator.IsChecked = (bool)(HtmlPage.Window.Invoke("DocumentOptions_getDeleteSeparationPages", docPropsObjIndex));
                // The two delete-separator check boxes always mirror one stored flag; their click
                // handlers keep them in step.
                DocPropsDeleteEmptySeparator.IsChecked = DocPropsDeleteSeparator.IsChecked;
                DocPropsPagesInDocument.Text = ((int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getPagesInDocumentCount", docPropsObjIndex))).ToString();
                // The detection options are copied field by field into the local object, so the
                // popup edits a copy and not the plugin.
                double emptyPageDetectionOptionsIndex = (double)(HtmlPage.Window.Invoke("DocumentOptions_KeepEmptyPageDetectionOptions", docPropsObjIndex));
                emptyPageDetectionOptions.AutodetectKernelRect = (bool)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getAutodetectKernelRect", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.LeftMargin = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getLeftMargin", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.RightMargin = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getRightMargin", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.TopMargin = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getTopMargin", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.BottomMargin = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getBottomMargin", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.MaxBlackSquaresCount = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlackSquaresCount", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.MaxTextObjectsCount = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxTextObjectsCount", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.MaxBarcodesCount = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBarcodesCount", emptyPageDetectionOptionsIndex));
                emptyPageDetectionOptions.MaxBlacknessPercentage = (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlacknessPercentage", emptyPageDetectionOptionsIndex));

                double regParamsOptionsIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepRegParamsOptions", batchTypeObj));
                regParamsPropsEnabled = (bool)(HtmlPage.Window.Invoke("RegParamsOptions_getDontSpecifyForBatchType", regParamsOptionsIndex)) 
                    || !(bool)(HtmlPage.Window.Invoke("RegParamsOptions_getForbidOperatorToChangeForBatch", regParamsOptionsIndex));

                double batchRegParamsObjIndex = (double)(HtmlPage.Window.Invoke("RegParamsOptions_KeepBatchRegParams", regParamsOptionsIndex));
                // loadRegParams clears each list first, so the lists hold exactly the plugin's
                // parameters in plugin order. isRegParamsChanged later compares against this
                // order.
                loadRegParams(batchRegParamsObjIndex, this.batchRegParams);

                double docRegParamsObjIndex = (double)(HtmlPage.Window.Invoke("RegParamsOptions_KeepDocumentRegParams", regParamsOptionsIndex));
                loadRegParams(docRegParamsObjIndex, this.docRegParams);


                double uploadingOptionsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepBackgroundUploadingSettings", batchTypeObj));
                uploadingPropsEnabled = (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getDontSpecifyForBatchType", uploadingOptionsObjIndex))
                    || !(bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getForbidOperatorToChangeForBatch", uploadingOptionsObjIndex));
            
                UploadingDeleteBatches.IsChecked = (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRemoveUploadedLocalBatch", uploadingOptionsObjIndex));
                SpecifyUploadingTimeRange.IsChecked = (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getSpecifyUploadingTimeRange", uploadingOptionsObjIndex));
                int uploadingStartMinutes = (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStart", uploadingOptionsObjIndex));
                // The plugin stores the time as minutes since midnight. For example, 545 shows as
                // hours "9" and minutes "5", and the next step pads the minutes to "05".
                UploadingTimeRangeFromHours.Text = (uploadingStartMinutes / 60).ToString();
                UploadingTimeRangeFromMinutes.Text = (uploadingStartMinutes % 60).ToString();
                if (UploadingTimeRangeFromMinutes.Text.Length == 1)
                    UploadingTimeRangeFromMinutes.Text = "0" + UploadingTimeRangeFromMinutes.Text;
                int uploadingStopMinutes = (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStop", uploadingOptionsObjIndex));
                UploadingTimeRangeTillHours.Text = (uploadingStopMinutes / 60).ToString();
                UploadingTimeRangeTillMinutes.Text = (uploadingStopMinutes % 60).ToString();
                if (UploadingTimeRangeTillMinutes.Text.Length == 1)
                    UploadingTimeRangeTillMinutes.Text = "0" + UploadingTimeRangeTillMinutes.Text;
                RepeatFailedUploading.IsChecked = (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploading", uploadingOptionsObjIndex));
                // The period is stored in minutes but shown in whole hours. Integer division drops
                // any remainder, so 150 minutes shows as 2, and OK writes back 120 only if the
                // field is saved.
                RepeatFailedUploadingPeriod.Text = ((int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingPeriod", uploadingOptionsObjIndex)) / 60).ToString();
                RepeatFailedUploadingAttempts.Text = ((int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingAttempts", uploadingOptionsObjIndex))).ToString();

                double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));
                int attCount = (int)(double)(HtmlPage.Window.Invoke("Attachments_getCount", attachmentsIndex));
                for (int i = 0; i < attCount; i++)
                {
                    // The list holds names only. The data is fetched from the plugin on demand by
                    // SaveAsButton_Click, using the same position as the list index.
                    AttachmentList.Items.Add((string)(HtmlPage.Window.Invoke("Attachments_GetName", attachmentsIndex, i)));
                }
                // Pairs with Attachments_ResetKeptAttachments on OK and
                // Attachments_RestoreKeptAttachments on Cancel, because attachment edits go to the
                // plugin before either button is pressed.
                HtmlPage.Window.Invoke("Attachments_KeepAttachments", attachmentsIndex);

                // Releases the handles taken by the Keep calls above. Each other handler that
                // takes handles releases them at its end.
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }

            // Renew column headers
            BatchRegParamGrid.Columns[0].Header = StringRes.NameColumn;
            // Headers come from the string resources, not from the XAML.
            BatchRegParamGrid.Columns[1].Header = StringRes.RequiredColumn;
            DocumentRegParamGrid.Columns[0].Header = StringRes.NameColumn;
            DocumentRegParamGrid.Columns[1].Header = StringRes.RequiredColumn;

            // Fill collections
            BatchRegParamGrid.ItemsSource = batchRegParams;
            // The grids are bound to the lists themselves. Because List<T> raises no change
            // notifications, every later edit rebinds ItemsSource to refresh the grid.
            DocumentRegParamGrid.ItemsSource = docRegParams;

            // Runs after loading so the naming check boxes match the schema text and each group's
            // controls follow its enable flag and its own check boxes.
            updateDocPropsCheckmarks();
            updateDocumentPropsControls();
            updateRegParamsControls();
            updateUploadingControls();
        }

        /// <summary>
        /// Fills regParams from the plugin collection behind the handle. Clearing first makes
        /// regParams[i] the item just added in iteration i. Each parameter gets its name, required
        /// flag, default value, read-only flag and list values, in plugin order.
        /// </summary>
        private void loadRegParams(double regParamsObjIndex, List<RegistrationParameter> regParams)
        {
            regParams.Clear();
            int count = (int)(double)(HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParamsObjIndex));
            for (int i = 0; i < count; i++)
            {
                double regParamIndex = (double)(HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i));
                regParams.Add(new RegistrationParameter(
                    (string)(HtmlPage.Window.Invoke("RegistrationParameter_getName", regParamIndex)),
                    (bool)(HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", regParamIndex))));
                regParams[i].DefValue = (string)(HtmlPage.Window.Invoke("RegistrationParameter_getValue", regParamIndex));
                regParams[i].ReadOnly = (bool)(HtmlPage.Window.Invoke("RegistrationParameter_getIsReadOnly", regParamIndex));
                int countValues = (int)(double)(HtmlPage.Window.Invoke("RegistrationParameter_getListValueCount", regParamIndex));
                for (int j = 0; j < countValues; j++)
                {
                    regParams[i].ValueList.Add((string)(HtmlPage.Window.Invoke("RegistrationParameter_GetListValueItem", regParamIndex, j)));
                }
            }
        }

        /// <summary>
        /// Returns true at the first difference between the plugin collection and the local list.
        /// Differences include the count, then per position the name, value, required and read-only
        /// flags, then the list-value count and each list value. Order matters, so moving a
        /// parameter counts as a change.
        /// </summary>
        private bool isRegParamsChanged(double regParamsObjIndex, List<RegistrationParameter> regParams)
        {
            int count = (int)(double)(HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParamsObjIndex));
            if (count != regParams.Count)
                return true;

            for (int i = 0; i < count; i++)
            {
                double regParamIndex = (double)(HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i));
                if ((string)(HtmlPage.Window.Invoke("RegistrationParameter_getName", regParamIndex)) != regParams[i].Name
                    || (string)(HtmlPage.Window.Invoke("RegistrationParameter_getValue", regParamIndex)) != regParams[i].DefValue
                    || (bool)(HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", regParamIndex)) != regParams[i].Required
                    || (bool)(HtmlPage.Window.Invoke("RegistrationParameter_getIsReadOnly", regParamIndex)) != regParams[i].ReadOnly)
                    return true;

                int countValues = (int)(double)(HtmlPage.Window.Invoke("RegistrationParameter_getListValueCount", regParamIndex));
                if (countValues != regParams[i].ValueList.Count)
                    return true;
                for (int j = 0; j < countValues; j++)
                {
                    if ((string)(HtmlPage.Window.Invoke("RegistrationParameter_GetListValueItem", regParamIndex, j)) != regParams[i].ValueList[j])
                        return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Replaces the plugin collection wholesale rather than patching it. All items are deleted,
        /// then each local parameter is inserted at its index and its value, flags and list values
        /// are set through a fresh item handle.
        /// </summary>
        private void saveRegParams(double regParamsObjIndex, List<RegistrationParameter> regParams)
        {
            HtmlPage.Window.Invoke("RegistrationParameters_DeleteAll", regParamsObjIndex);
            for (int i = 0; i < regParams.Count; i++)
            {
                HtmlPage.Window.Invoke("RegistrationParameters_InsertAt", regParamsObjIndex, i, regParams[i].Name);
                double regParamIndex = (double)(HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i));
                HtmlPage.Window.Invoke("RegistrationParameter_setValue", regParamIndex, regParams[i].DefValue);
                HtmlPage.Window.Invoke("RegistrationParameter_setIsRequired", regParamIndex, regParams[i].Required);
                HtmlPage.Window.Invoke("RegistrationParameter_setIsReadOnly", regParamIndex, regParams[i].ReadOnly);

                for (int j = 0; j < regParams[i].ValueList.Count; j++)
                    HtmlPage.Window.Invoke("RegistrationParameter_InsertListValueItemAt", regParamIndex, j, regParams[i].ValueList[j]);
            }
        }

        /// <summary>
        /// Commits all changes made and closes the window.
        /// </summary>
        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            // A failed license check is only reported; the handler goes on to apply the edits.
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }

            bool changed = false;
            // Tracks whether CurrentBatch_BeginGroupOperation succeeded, so the catch block ends
            // the group only when one is open.
            bool groupStarted = false;

            try
            {
                // All batch edits below are grouped into one plug-in operation and ended after the
                // commit. If an exception is thrown, the group is ended in the handler below.
                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                groupStarted = true;

                // The handles are fetched again because the constructor released all of its
                // handles.
                double batchTypeObj = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", this.batchTypeIndex);

                double BatchTypeObjIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepInfo", batchTypeObj));
                // Each setting below is written only when the control value differs from the
                // plugin's current value, and each write sets changed. Later, that flag alone
                // decides whether batch type changes are committed.
                if (BatchName.Text != (string)(HtmlPage.Window.Invoke("BatchInfo_getName", BatchTypeObjIndex)))
                {
                    HtmlPage.Window.Invoke("CurrentBatch_Rename", BatchName.Text);
                    changed = true;
                }
                if (BatchPriority.SelectedIndex != (int)(double)(HtmlPage.Window.Invoke("BatchInfo_getPriority", BatchTypeObjIndex)))
                {
                    HtmlPage.Window.Invoke("BatchInfo_setPriority", BatchTypeObjIndex, BatchPriority.SelectedIndex);
                    changed = true;
                }
                if (BatchDescription.Text != (string)(HtmlPage.Window.Invoke("BatchInfo_getComment", BatchTypeObjIndex)))
                {
                    HtmlPage.Window.Invoke("BatchInfo_setComment", BatchTypeObjIndex, BatchDescription.Text);
                    changed = true;
                }

                double docPropsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepDocumentOptions", batchTypeObj));
                if (DocPropsNamingSchema.Text != (string)(HtmlPage.Window.Invoke("DocumentOptions_getNamingSchema", docPropsObjIndex)))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setNamingSchema", docPropsObjIndex, DocPropsNamingSchema.Text);
                    changed = true;
                }
                
                // Reverses the constructor's mapping: no selection (-1) gives type 0, and index 1
                // gives type 2.
                int documentSeparationType = DocPropsCreateDocTypeCombo.SelectedIndex + 1;
                if (documentSeparationType != (int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getDocumentSeparationType", docPropsObjIndex)))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setDocumentSeparationType", docPropsObjIndex, documentSeparationType);
                    changed = true;
                }

                int barcodeType = DocPropsBarcodeType.SelectedIndex;
                if (barcodeType != (int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getSeparationBarcodeType", docPropsObjIndex)))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setSeparationBarcodeType", docPropsObjIndex, barcodeType);
                    changed = true;
                }
                // An unticked or indeterminate barcode check box stores an empty value, whatever
                // text remains in the field.
                string barcodeValue = (DocPropsBarcodeValueCheck.IsChecked.GetValueOrDefault() && DocPropsBarcodeValueCheck.IsChecked.HasValue) ? DocPropsBarcodeValue.Text : "";
                if (barcodeValue != (string)(HtmlPage.Window.Invoke("DocumentOptions_getBarcodeValue", docPropsObjIndex)))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setBarcodeValue", docPropsObjIndex, barcodeValue);
                    changed = true;
                }
                // An indeterminate check box counts as unticked.
                bool deleteSeparatorPages = (DocPropsDeleteSeparator.IsChecked.HasValue) ? DocPropsDeleteSeparator.IsChecked.GetValueOrDefault() : false;
                if (deleteSeparatorPages != (bool)(HtmlPage.Window.Invoke("DocumentOptions_getDeleteSeparationPages", docPropsObjIndex)))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setDeleteSeparationPages", docPropsObjIndex, deleteSeparatorPages);
                    changed = true;
                }
                int pagesInDocCount = 0;
                // Empty, non-numeric or zero input leaves the stored page count untouched. This
                // change sets the changed flag.
                if (int.TryParse(DocPropsPagesInDocument.Text, out pagesInDocCount) && pagesInDocCount != 0)
                {
                    if (pagesInDocCount != (int)(double)(HtmlPage.Window.Invoke("DocumentOptions_getPagesInDocumentCount", docPropsObjIndex)))
                    {
                        HtmlPage.Window.Invoke("DocumentOptions_setPagesInDocumentCount", docPropsObjIndex, pagesInDocCount);
                        changed = true;
                    }
                }


                // Compares the local copy edited by EmptyPageDetectionOptionsChildWindow with the
                // plugin's values, one field at a time.
                double emptyPageDetectionOptionsIndex = (double)(HtmlPage.Window.Invoke("DocumentOptions_KeepEmptyPageDetectionOptions", docPropsObjIndex));
                if (emptyPageDetectionOptions.AutodetectKernelRect != (bool)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getAutodetectKernelRect", emptyPageDetectionOptionsIndex)))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setAutodetectKernelRect", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.AutodetectKernelRect);
                    changed = true;
                }
                if (emptyPageDetectionOptions.LeftMargin != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getLeftMargin", emptyPageDetectionOptionsIndex)))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setLeftMargin", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.LeftMargin);
                    changed = true;
                }
                if (emptyPageDetectionOptions.RightMargin != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getRightMargin", emptyPageDetectionOptionsIndex)))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setRightMargin", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.RightMargin);
                    changed = true;
                }
                if (emptyPageDetectionOptions.TopMargin != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getTopMargin", emptyPageDetectionOptionsIndex)))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setTopMargin", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.TopMargin);
                    changed = true;
                }
                if (emptyPageDetectionOptions.BottomMargin != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getBottomMargin", emptyPageDetectionOptionsIndex)))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setBottomMargin", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.BottomMargin);
                    changed = true;
                }
                if ((emptyPageDetectionOptions.MaxBlackSquaresCount != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlackSquaresCount", emptyPageDetectionOptionsIndex))))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBlackSquaresCount", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.MaxBlackSquaresCount);
                    changed = true;
                }
                if ((emptyPageDetectionOptions.MaxTextObjectsCount != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxTextObjectsCount", emptyPageDetectionOptionsIndex))))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxTextObjectsCount", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.MaxTextObjectsCount);
                    changed = true;
                }
                if ((emptyPageDetectionOptions.MaxBarcodesCount != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBarcodesCount", emptyPageDetectionOptionsIndex))))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBarcodesCount", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.MaxBarcodesCount);
                    changed = true;
                }
                if ((emptyPageDetectionOptions.MaxBlacknessPercentage != (int)(double)(HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlacknessPercentage", emptyPageDetectionOptionsIndex))))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBlacknessPercentage", emptyPageDetectionOptionsIndex, emptyPageDetectionOptions.MaxBlacknessPercentage);
                    changed = true;
                }

                double regParamsOptionsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepRegParamsOptions", batchTypeObj));
                double batchRegParamsObjIndex = (double)(HtmlPage.Window.Invoke("RegParamsOptions_KeepBatchRegParams", regParamsOptionsObjIndex));
                // Batch parameters are written only when isRegParamsChanged finds a difference.
                // The plugin is first asked to keep the batch properties for undo.
                if (isRegParamsChanged(batchRegParamsObjIndex, batchRegParams))
                {
                    HtmlPage.Window.Invoke("CurrentBatch_KeepPropertiesForUndo", -1, true);
                    saveRegParams(batchRegParamsObjIndex, batchRegParams);
                    changed = true;

                    // Update current batch name according to the schema.
                    string current = (string)(HtmlPage.Window.Invoke("CurrentBatch_getNamingSchema"));
                    // When the batch has a naming schema, it is replaced by the local copy if they
                    // differ, since deletes may have renumbered its <R:n> tags. The name is then
                    // rebuilt from the new parameters. An empty schema skips both steps.
                    if (current.Length > 0)
                    {
                        if (current != this.batchNamingSchema)
                        {
                            HtmlPage.Window.Invoke("CurrentBatch_setNamingSchema", this.batchNamingSchema);
                        }
                        HtmlPage.Window.Invoke("CurrentBatch_UpdateNameByParams");
                    }
                }

                double docRegParamsObjIndex = (double)(HtmlPage.Window.Invoke("RegParamsOptions_KeepDocumentRegParams", regParamsOptionsObjIndex));
                if (isRegParamsChanged(docRegParamsObjIndex, docRegParams))
                {
                    saveRegParams(docRegParamsObjIndex, docRegParams);
                    changed = true;
                }

                double uploadingOptionsObjIndex = (double)(HtmlPage.Window.Invoke("BatchType_KeepBackgroundUploadingSettings", batchTypeObj));
                // An indeterminate check box also forces a write, and in that case the nullable
                // IsChecked value itself is passed to the plugin.
                if (UploadingDeleteBatches.IsChecked.GetValueOrDefault() != (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRemoveUploadedLocalBatch", uploadingOptionsObjIndex)) || !UploadingDeleteBatches.IsChecked.HasValue)
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRemoveUploadedLocalBatch", uploadingOptionsObjIndex, UploadingDeleteBatches.IsChecked);
                    changed = true;
                }
                if (SpecifyUploadingTimeRange.IsChecked.GetValueOrDefault() != (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getSpecifyUploadingTimeRange", uploadingOptionsObjIndex)) || !SpecifyUploadingTimeRange.IsChecked.HasValue)
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setSpecifyUploadingTimeRange", uploadingOptionsObjIndex, SpecifyUploadingTimeRange.IsChecked);
                    changed = true;
                }
                // The time range is saved only while its check box is ticked; otherwise the stored
                // start and stop stay as they were.
                if (SpecifyUploadingTimeRange.IsChecked.GetValueOrDefault() && SpecifyUploadingTimeRange.IsChecked.HasValue)
                {
                    int uploadingStartHours = 0;
                    // Non-numeric or out-of-range parts fall back to 0, and each part is checked
                    // on its own. For example, "25" and "30" give 0*60+30 = 30, while "9" and "05"
                    // give 545.
                    int.TryParse(UploadingTimeRangeFromHours.Text, out uploadingStartHours);
                    if (uploadingStartHours < 0 || uploadingStartHours > 23)
                        uploadingStartHours = 0;
                    int uploadingStartMinutes = 0;
                    int.TryParse(UploadingTimeRangeFromMinutes.Text, out uploadingStartMinutes);
                    if (uploadingStartMinutes < 0 || uploadingStartMinutes > 59)
                        uploadingStartMinutes = 0;
                    int uploadingStart = uploadingStartHours * 60 + uploadingStartMinutes;
                    if (uploadingStart != (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStart", uploadingOptionsObjIndex)))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setUploadingTimeRangeStart", uploadingOptionsObjIndex, uploadingStart);
                        changed = true;
                    }

                    int uploadingStopHours = 0;
                    int.TryParse(UploadingTimeRangeTillHours.Text, out uploadingStopHours);
                    if (uploadingStopHours < 0 || uploadingStopHours > 23)
                        uploadingStopHours = 0;
                    int uploadingStopMinutes = 0;
                    int.TryParse(UploadingTimeRangeTillMinutes.Text, out uploadingStopMinutes);
                    if (uploadingStopMinutes < 0 || uploadingStopMinutes > 59)
                        uploadingStopMinutes = 0;
                    int uploadingStop = uploadingStopHours * 60 + uploadingStopMinutes;
                    if (uploadingStop != (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStop", uploadingOptionsObjIndex)))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setUploadingTimeRangeStop", uploadingOptionsObjIndex, uploadingStop);
                        changed = true;
                    }
                }
                if (RepeatFailedUploading.IsChecked.GetValueOrDefault() != (bool)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploading", uploadingOptionsObjIndex)) || !RepeatFailedUploading.IsChecked.HasValue)
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploading", uploadingOptionsObjIndex, RepeatFailedUploading.IsChecked);
                    changed = true;
                }
                // Period and attempts are saved only while repeating is ticked. Each value is
                // limited to 0 to 999 and becomes 0 when invalid.
                if (RepeatFailedUploading.IsChecked.GetValueOrDefault() && RepeatFailedUploading.IsChecked.HasValue)
                {
                    int repFailUploadPeriod = 0;
                    int.TryParse(RepeatFailedUploadingPeriod.Text, out repFailUploadPeriod);
                    if (repFailUploadPeriod < 0 || repFailUploadPeriod > 999)
                        repFailUploadPeriod = 0;
                    // Input is capped at 999 hours, which is 59940 minutes. Period and attempts
                    // changes set the changed flag.
                    repFailUploadPeriod *= 60; // hours to minutes
                    if (repFailUploadPeriod != (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingPeriod", uploadingOptionsObjIndex)))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploadingPeriod", uploadingOptionsObjIndex, repFailUploadPeriod);
                        changed = true;
                    }
                    int repFailAttempts = 0;
                    int.TryParse(RepeatFailedUploadingAttempts.Text, out repFailAttempts);
                    if (repFailAttempts < 0 || repFailAttempts > 999)
                        repFailAttempts = 0;
                    if (repFailAttempts != (int)(double)(HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingAttempts", uploadingOptionsObjIndex)))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploadingAttempts", uploadingOptionsObjIndex, repFailAttempts);
                        changed = true;
                    }
                }


                double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));
                // Confirms the attachment edits already made in the plugin, in place of the
                // restore that Cancel performs.
                HtmlPage.Window.Invoke("Attachments_ResetKeptAttachments", attachmentsIndex);


                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                // CommitBatchTypeChanges runs only when at least one comparison above found a
                // difference.
                if (changed)
                    HtmlPage.Window.Invoke("ScanPlugin_CommitBatchTypeChanges", batchTypeIndex);

                // Cleared before the call, so a failure inside EndGroupOperation itself does not
                // make the catch block end the group a second time.
                groupStarted = false;
                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception ex)
            {
                // After reporting, handles are released and an open group is ended. A failure
                // there is reported separately instead of escaping the handler.
                App.ShowLastScanPluginError(ex, true);
                try
                {
                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                    if (groupStarted)
                        HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
                }
                catch (Exception ex2)
                {
                    App.ShowLastScanPluginError(ex2, true);
                }
            }

            // Reached whether or not the try block completed, so the window closes as confirmed in
            // both cases.
            wasComfirmed = true;
            this.DialogResult = true;
        }
        
        /// <summary>
        /// Closes the window.
        /// </summary>
        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            // Restore original attachment list.
            try
            {
                // Undoes the attachment additions and deletions this window already sent to the
                // plugin, going back to the list kept when the window opened.
                double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));
                HtmlPage.Window.Invoke("Attachments_RestoreKeptAttachments", attachmentsIndex);

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }

            wasComfirmed = false;
            // DialogResult is true here as well, so callers must read WasComfirmed to learn
            // whether OK was pressed.
            this.DialogResult = true;
        }

        private void SpecifyUploadingTimeRange_Click(object sender, RoutedEventArgs e)
        {
            updateSpecifyUploadingTimeRangeControls();
        }

        private void updateSpecifyUploadingTimeRangeControls()
        {
            // The time fields are enabled only when uploading settings are editable and the range
            // box is ticked. An indeterminate box counts as unticked.
            bool enabled = uploadingPropsEnabled ? (SpecifyUploadingTimeRange.IsChecked.HasValue ? SpecifyUploadingTimeRange.IsChecked.GetValueOrDefault() : false) : false;
            UploadingTimeRangeFromHours.IsEnabled = enabled;
            UploadingTimeRangeFromMinutes.IsEnabled = enabled;
            UploadingTimeRangeTillHours.IsEnabled = enabled;
            UploadingTimeRangeTillMinutes.IsEnabled = enabled;
        }

        private void RepeatFailedUploading_Click(object sender, RoutedEventArgs e)
        {
            updateRepeatFailedUploadingControls();
        }

        private void updateRepeatFailedUploadingControls()
        {
            // Same rule as the time range: enabled only when uploading settings are editable and
            // the box is ticked.
            bool enabled = uploadingPropsEnabled ? (RepeatFailedUploading.IsChecked.HasValue ? RepeatFailedUploading.IsChecked.GetValueOrDefault() : false) : false;
            RepeatFailedUploadingPeriod.IsEnabled = enabled;
            RepeatFailedUploadingAttempts.IsEnabled = enabled;
        }

        private void UploadingTimeRangeFromHours_TextChanged(object sender, TextChangedEventArgs e)
        {
            // Empty text is allowed so the operator can clear the field and type again. The OK
            // handler reads empty text as 0.
            if (string.IsNullOrEmpty(UploadingTimeRangeFromHours.Text))
                return;
            
            int val = 0;
            // Any text that is not a number from 0 to 23 is replaced at once. The replacement
            // raises TextChanged again, but "0" passes the check, so the handler does not loop.
            if (!int.TryParse(UploadingTimeRangeFromHours.Text, out val) || val < 0 || val > 23)
            {
                UploadingTimeRangeFromHours.Text = "0";
            }
        }

        private void UploadingTimeRangeFromMinutes_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (string.IsNullOrEmpty(UploadingTimeRangeFromMinutes.Text))
                return;

            int val = 0;
            // Minutes outside 0 to 59 reset to "00", matching the two-digit padding used when
            // loading.
            if (!int.TryParse(UploadingTimeRangeFromMinutes.Text, out val) || val < 0 || val > 59)
            {
                UploadingTimeRangeFromMinutes.Text = "00";
            }
        }

        private void UploadingTimeRangeTillHours_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (string.IsNullOrEmpty(UploadingTimeRangeTillHours.Text))
                return;

            int val = 0;
            // Same hour rule as the start time: anything outside 0 to 23 becomes "0".
            if (!int.TryParse(UploadingTimeRangeTillHours.Text, out val) || val < 0 || val > 23)
            {
                UploadingTimeRangeTillHours.Text = "0";
            }
        }

        private void UploadingTimeRangeTillMinutes_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (string.IsNullOrEmpty(UploadingTimeRangeTillMinutes.Text))
                return;

            int val = 0;
            // Same minute rule as the start time: anything outside 0 to 59 becomes "00".
            if (!int.TryParse(UploadingTimeRangeTillMinutes.Text, out val) || val < 0 || val > 59)
            {
                UploadingTimeRangeTillMinutes.Text = "00";
            }
        }

        private void RepeatFailedUploadingPeriod_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (string.IsNullOrEmpty(RepeatFailedUploadingPeriod.Text))
                return;

            int val = 0;
            // The period is entered in hours and limited to 0 to 999, the same range the OK
            // handler enforces before converting to minutes.
            if (!int.TryParse(RepeatFailedUploadingPeriod.Text, out val) || val < 0 || val > 999)
            {
                RepeatFailedUploadingPeriod.Text = "0";
            }
        }

        private void RepeatFailedUploadingAttempts_TextChanged(object sender, TextChangedEventArgs e)
        {
            if (string.IsNullOrEmpty(RepeatFailedUploadingAttempts.Text))
                return;

            int val = 0;
            // Attempts are limited to 0 to 999, the same range the OK handler enforces.
            if (!int.TryParse(RepeatFailedUploadingAttempts.Text, out val) || val < 0 || val > 999)
            {
                RepeatFailedUploadingAttempts.Text = "0";
            }
        }

        private void BatchParamsImportButton_Click(object sender, RoutedEventArgs e)
        {
            // A confirmation is shown only when parameters already exist, because importing
            // replaces the whole batch list. With an empty list, the import runs straight away.
            if (batchRegParams.Count > 0)
            {
                MessageBoxChildWindow msgBox = new MessageBoxChildWindow(StringRes.ReplaceRegParams, true, false);
                msgBox.Title = StringRes.ReplaceRegParamsTitle;
                msgBox.Closed += new EventHandler(replaceRegParams_Closed);
                msgBox.Show();
            }
            else
            {
                importRegParams();
            }
        }

        private void replaceRegParams_Closed(object sender, EventArgs e)
        {
            // Imports only when the operator confirmed in the message box; closing any other way
            // keeps the current list.
            if (((MessageBoxChildWindow)sender).OkClicked)
            {
                importRegParams();
            }
        }

        private void importRegParams()
        {
            // Unbinding before the list changes and rebinding afterwards refreshes the grid.
            // Rebinding happens even if the plugin call fails, so the grid then shows whatever was
            // imported before the failure.
            BatchRegParamGrid.ItemsSource = null;
            batchRegParams.Clear();
            try
            {
                double BatchTypeObjIndex = (double)(HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", this.batchTypeIndex));
                int count = (int)(double)(HtmlPage.Window.Invoke("BatchType_GetServerRegParamCount", BatchTypeObjIndex, 0));
                for (int i = 0; i < count; i++)
                {
                    // Imported parameters get only a name and a required flag from the server
                    // data. Their other properties keep whatever the RegistrationParameter
                    // constructor gives them.
                    batchRegParams.Add(new RegistrationParameter(
                    (string)(HtmlPage.Window.Invoke("BatchType_GetServerRegParamName", BatchTypeObjIndex, 0, i)),
                    (bool)(HtmlPage.Window.Invoke("BatchType_GetServerRegParamIsRequired", BatchTypeObjIndex, 0, i))));
                }
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, false);
            }
            BatchRegParamGrid.ItemsSource = batchRegParams;
        }

        private void DocumentParamsImportButton_Click(object sender, RoutedEventArgs e)
        {

        }
        
        /// <summary>
        /// When ticked, inserts the tag at the caret and moves the caret just past it. For example,
        /// "Doc_" with the caret at 4 and tag "&lt;D&gt;" becomes "Doc_&lt;D&gt;" with the caret at
        /// 7. When unticked, removes every occurrence of the tag and moves the caret to the end.
        /// </summary>
        private void updateSchemaTags(TextBox textBox, bool isChecked, string tag)
        {
            string str = textBox.Text;
            if (isChecked)
            {
                int pos = textBox.SelectionStart;
                str = str.Insert(pos, tag);
                textBox.Text = str;
                textBox.SelectionStart = pos + tag.Length;
                
            }
            else
            {
                str = str.Replace(tag, "");
                textBox.Text = str;
                textBox.SelectionStart = textBox.Text.Length;
            }
        }

        /// <summary>
        /// Each check box is derived from the schema text alone, so typing or deleting a tag by
        /// hand also ticks or clears its box.
        /// </summary>
        private void updateDocPropsCheckmarks()
        {
            string str = DocPropsNamingSchema.Text;
            DocPropsSchemaBarcode.IsChecked = (str.IndexOf(itemNamingBarcodeValueSuffix) >= 0);
            DocPropsSchemaTime.IsChecked = (str.IndexOf(itemNamingTimeSuffix) >= 0);
            DocPropsSchemaDate.IsChecked = (str.IndexOf(itemNamingDateSuffix) >= 0);
            DocPropsSchemaNumber.IsChecked = (str.IndexOf(itemNamingNumberSuffix) >= 0);
            DocPropsSchemaBatch.IsChecked = (str.IndexOf(itemNamingBatchNameSuffix) >= 0);
        }

        private void DocPropsSchemaBarcode_Click(object sender, RoutedEventArgs e)
        {
            // An indeterminate check box is treated as unticked, so the tag is removed.
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaBarcode.IsChecked.GetValueOrDefault() && DocPropsSchemaBarcode.IsChecked.HasValue, itemNamingBarcodeValueSuffix);
        }

        private void DocPropsSchemaTime_Click(object sender, RoutedEventArgs e)
        {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaTime.IsChecked.GetValueOrDefault() && DocPropsSchemaTime.IsChecked.HasValue, itemNamingTimeSuffix);
        }

        private void DocPropsSchemaDate_Click(object sender, RoutedEventArgs e)
        {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaDate.IsChecked.GetValueOrDefault() && DocPropsSchemaDate.IsChecked.HasValue, itemNamingDateSuffix);
        }

        private void DocPropsSchemaNumber_Click(object sender, RoutedEventArgs e)
        {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaNumber.IsChecked.GetValueOrDefault() && DocPropsSchemaNumber.IsChecked.HasValue, itemNamingNumberSuffix);
        }

        private void DocPropsSchemaBatch_Click(object sender, RoutedEventArgs e)
        {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaBatch.IsChecked.GetValueOrDefault() && DocPropsSchemaBatch.IsChecked.HasValue, itemNamingBatchNameSuffix);
        }
        
        /// <summary>
        /// Matches by reference against batchRegParams only and returns -1 when the object is not
        /// in the list.
        /// </summary>
        private int findRegParamIndex(Object param)
        {
            for (int i = 0; i < batchRegParams.Count; i++)
            {
                if (batchRegParams[i] == param)
                    return i;
            }
            return -1;
        }

        private string itemNamingRegParamSuffix(int index)
        {
            // Builds the tag for a one-based parameter number; for example, 3 gives "<R:3>".
            return "<R:" + index.ToString() + ">";
        }

        private void DocPropsNamingSchema_TextChanged(object sender, TextChangedEventArgs e)
        {
            updateDocPropsCheckmarks();
        }

        private void DocPropsCreateDocTypeCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Visibility of the grid with settings for a selected document creation method.
            int item = DocPropsCreateDocTypeCombo.SelectedIndex;
            // The combo index plus one is the separation type. Type 2 shows the every-N-pages
            // panel, type 3 the barcode panel and type 4 the empty-page detection panel. Any other
            // value, including no selection, hides all three.
            DocPropsCreateDocTypeBarcode.Visibility = (item + 1 == 3) ? Visibility.Visible : Visibility.Collapsed;
            DocPropsCreateDocTypeEveryN.Visibility = (item + 1 == 2) ? Visibility.Visible : Visibility.Collapsed;
            DocPropsEmptyDetection.Visibility = (item + 1 == 4) ? Visibility.Visible : Visibility.Collapsed;
        }


        private void DocPropsCreateDoc_Click(object sender, RoutedEventArgs e)
        {
            // Unticking clears the selection, so OK stores separation type 0. Ticking with no
            // selection picks the first entry, which is type 1.
            if (!DocPropsCreateDoc.IsChecked.GetValueOrDefault() && DocPropsCreateDoc.IsChecked.HasValue)
            {
                DocPropsCreateDocTypeCombo.SelectedIndex = -1;
            }
            else if (DocPropsCreateDocTypeCombo.SelectedIndex == -1)
            {
                DocPropsCreateDocTypeCombo.SelectedIndex = 0;
            }

            updateDocPropsCreateDocTypeCombo();
        }

        private void updateDocPropsCreateDocTypeCombo()
        {
            // The combo is enabled only when document options are editable and document creation
            // is ticked.
            DocPropsCreateDocTypeCombo.IsEnabled = (documentPropsEnabled) ?
                (DocPropsCreateDoc.IsChecked.HasValue ? DocPropsCreateDoc.IsChecked.GetValueOrDefault() : false)
                : false;
        }

        private void DocPropsPagesInDocument_TextChanged(object sender, TextChangedEventArgs e)
        {
            string str = DocPropsPagesInDocument.Text;
            int pos = DocPropsPagesInDocument.SelectionStart;
            // Removes every non-digit, scanning from the end so a removal never shifts characters
            // not yet checked. The caret moves back for each removal before it. For example, "1a2"
            // with the caret at 3 becomes "12" with the caret at 2.
            for (int i = str.Length - 1; i >= 0; i--)
            {
                if (str[i] < '0' || str[i] > '9')
                {
                    str = str.Remove(i, 1);
                    if (pos > i)
                        pos--;
                }
            }
            // Writing the text back raises TextChanged again, but that second pass finds nothing
            // to remove.
            DocPropsPagesInDocument.Text = str;
            DocPropsPagesInDocument.SelectionStart = pos;
        }

        private void DocPropsBarcodeValueCheck_Click(object sender, RoutedEventArgs e)
        {
            updateBarcodeValueEdit();
        }

        private void updateBarcodeValueEdit()
        {

            // The barcode value is editable only when document options are editable and its check
            // box is ticked.
            DocPropsBarcodeValue.IsEnabled = (documentPropsEnabled) ?
                (DocPropsBarcodeValueCheck.IsChecked.HasValue ? DocPropsBarcodeValueCheck.IsChecked.GetValueOrDefault() : false)
                : false;
        }

        private void DocPropsDeleteSeparator_Click(object sender, RoutedEventArgs e)
        {
            // Keeps the two check boxes identical, since both stand for the single
            // delete-separation-pages setting.
            DocPropsDeleteEmptySeparator.IsChecked = DocPropsDeleteSeparator.IsChecked;
        }

        private void DocPropsDeleteEmptySeparator_Click(object sender, RoutedEventArgs e)
        {
            DocPropsDeleteSeparator.IsChecked = DocPropsDeleteEmptySeparator.IsChecked;
        }

        private void EmptyPageDetectionOptionsButton_Click(object sender, RoutedEventArgs e)
        {
            // The popup receives the window's own options object. Nothing is read back here
            // because OK compares that object with the plugin.
            EmptyPageDetectionOptionsChildWindow popup = new EmptyPageDetectionOptionsChildWindow(emptyPageDetectionOptions);
            popup.Show();
        }

        private void updateDocumentPropsControls()
        {

            // Sets every document control from the flag first. The two calls at the end then
            // narrow the combo and the barcode value field by their check boxes, so they must run
            // last.
            DocPropsCreateDoc.IsEnabled = documentPropsEnabled;
            DocPropsBarcodeType.IsEnabled = documentPropsEnabled;
            DocPropsBarcodeValueCheck.IsEnabled = documentPropsEnabled;
            DocPropsBarcodeValue.IsEnabled = documentPropsEnabled;
            DocPropsDeleteSeparator.IsEnabled = documentPropsEnabled;
            DocPropsPagesInDocument.IsEnabled = documentPropsEnabled;
            DocPropsDeleteEmptySeparator.IsEnabled = documentPropsEnabled;
            EmptyPageDetectionOptionsButton.IsEnabled = documentPropsEnabled;
            DocPropsNamingSchema.IsEnabled = documentPropsEnabled;
            DocPropsSchemaBarcode.IsEnabled = documentPropsEnabled;
            DocPropsSchemaNumber.IsEnabled = documentPropsEnabled;
            DocPropsSchemaDate.IsEnabled = documentPropsEnabled;
            DocPropsSchemaTime.IsEnabled = documentPropsEnabled;
            DocPropsSchemaBatch.IsEnabled = documentPropsEnabled;

            updateDocPropsCreateDocTypeCombo();
            updateBarcodeValueEdit();
        }

        private void updateRegParamsControls()
        {
            // The whole tab control, both grids and their buttons included, follows the single
            // regParamsPropsEnabled flag.
            RegParamsTabControl.IsEnabled = regParamsPropsEnabled;
        }

        private void updateUploadingControls()
        {
            UploadingDeleteBatches.IsEnabled = uploadingPropsEnabled;
            SpecifyUploadingTimeRange.IsEnabled = uploadingPropsEnabled;
            RepeatFailedUploading.IsEnabled = uploadingPropsEnabled;
            // Runs after the check boxes are set so the dependent fields follow both the flag and
            // the current check state.
            updateSpecifyUploadingTimeRangeControls();
            updateRepeatFailedUploadingControls();
        }

        private void SaveAsButton_Click(object sender, RoutedEventArgs e)
        {
            // Does nothing without a selected attachment. The list index is also the attachment
            // index in the plugin.
            if (AttachmentList.SelectedIndex >= 0)
            {
                SaveFileDialog saveDlg = new SaveFileDialog();
                saveDlg.Filter = StringRes.AttFileFilter;
                bool? dialogResult = saveDlg.ShowDialog();
                if (dialogResult.GetValueOrDefault() && dialogResult.HasValue)
                {
                    using (System.IO.Stream stream = saveDlg.OpenFile())
                    {
                        try
                        {
                            double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));
                            int index = AttachmentList.SelectedIndex;
                            // Offsets and lengths are in the units returned by
                            // Attachments_GetDataSize. Each chunk comes back as a Base64 string
                            // that is decoded on its own before writing.
                            int chunkSize = 1024 * 1024; // 1M chars ~ 0.75M bytes of data.
                            int size = (int)(double)(HtmlPage.Window.Invoke("Attachments_GetDataSize", attachmentsIndex, index));
                            if (size > 0)
                            {
                                // Get the data chunk by chunk.
                                int chunks = size / chunkSize;
                                // chunks ends up as the index of the last chunk. Examples: size
                                // 2,500,000 gives chunks 2, so two full chunks and a last one of
                                // 402,848. Size 2,097,152 is an exact multiple, so chunks drops to
                                // 1 and two full chunks are read with no empty third read.
                                if (size % chunkSize == 0)
                                    chunks--;
                                for (int i = 0; i <= chunks; i++)
                                {
                                    // Every chunk before the last asks for the full chunkSize; the
                                    // last asks only for what remains.
                                    string data = (string)(HtmlPage.Window.Invoke("Attachments_GetDataChunk", attachmentsIndex, index, i * chunkSize, ((i < chunks) ? chunkSize : (size - i * chunkSize))));
                                    byte[] bytes = Convert.FromBase64String(data);
                                    stream.Write(bytes, 0, bytes.Length);
                                }
                            }

                            HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                        }
                        catch (Exception ex)
                        {
                            App.ShowLastScanPluginError(ex, true);
                        }
                    }
                }
            }
        }

        private void AddAttachmentButton_Click(object sender, RoutedEventArgs e)
        {
            OpenFileDialog openDlg = new OpenFileDialog();
            openDlg.Filter = StringRes.AttFileFilter;

            bool? dialogResult = openDlg.ShowDialog();
            if (dialogResult.GetValueOrDefault() && dialogResult.HasValue)
            {
                SelectNameChildWindow popup =
                    new SelectNameChildWindow(openDlg.File.Name, AttachmentList.Items);
                // The chosen file travels in Tag to selectNameChildWindow_Closed, which reads the
                // data after the name is confirmed.
                popup.Tag = openDlg.File;
                popup.Closed += new EventHandler(selectNameChildWindow_Closed);
                popup.Show();
            }
        }
        
        private void selectNameChildWindow_Closed(object sender, EventArgs e)
        {
            SelectNameChildWindow popup = (SelectNameChildWindow)sender;
            // An empty name means the operator gave up, so nothing is added to the plugin.
            if (popup.NewValue.Length == 0)
                return;

            try
            {
                System.IO.FileInfo addedFile = (System.IO.FileInfo)popup.Tag;
                // The new attachment goes at the end, so its plugin index equals the current list
                // count.
                int index = AttachmentList.Items.Count;
                double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));

                HtmlPage.Window.Invoke("Attachments_Insert", attachmentsIndex, index, popup.NewValue);
                // The list shows the name as the plugin returns it after insertion, not
                // popup.NewValue.
                AttachmentList.Items.Add((string)(HtmlPage.Window.Invoke("Attachments_GetName", attachmentsIndex, index)));

                using (System.IO.Stream stream = addedFile.OpenRead())
                {
                    if (stream.Length > 0)
                    {
                        // Add the data chunk by chunk (1 chunk = 1M bytes).
                        int chunkSize = 1024 * 1024;
                        long size = stream.Length;
                        long chunks = size / chunkSize;
                        // Same last-chunk-index rule as in SaveAsButton_Click, counted here in
                        // file bytes. The buffer is never larger than the file or one chunk.
                        if (size % chunkSize == 0)
                            chunks--;
                        byte[] bits = new byte[Math.Min(chunkSize, size)];
                        for (int i = 0; i <= chunks; i++)
                        {
                            int length = (int)((i < chunks) ? chunkSize : (size - i * chunkSize));
                            // The encoded length is what Read actually returned, which can be less
                            // than requested.
                            length = stream.Read(bits, 0, length);
                            string data = Convert.ToBase64String(bits, 0, length);
                            HtmlPage.Window.Invoke("Attachments_AddData", attachmentsIndex, index, data);
                        }
                    }
                }

                // Selecting the new entry also enables the save and delete buttons through
                // AttachmentList_SelectionChanged.
                AttachmentList.SelectedIndex = index;

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
        }

        private void DeleteAttachmentButton_Click(object sender, RoutedEventArgs e)
        {
            if (AttachmentList.SelectedIndex >= 0)
            {
                try
                {
                    double attachmentsIndex = (double)(HtmlPage.Window.Invoke("CurrentBatch_KeepAttachments"));
                    // The plugin is updated first, so if that call throws, the list keeps the
                    // entry and stays in step with the plugin.
                    HtmlPage.Window.Invoke("Attachments_DeleteAt", attachmentsIndex, AttachmentList.SelectedIndex);
                    AttachmentList.Items.RemoveAt(AttachmentList.SelectedIndex);
                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                }
                catch (Exception ex)
                {
                    App.ShowLastScanPluginError(ex, true);
                }
            }
        }

        private void AttachmentList_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Save and delete act on the selected attachment, so both are enabled only while one
            // is selected.
            bool val = AttachmentList.SelectedIndex >= 0;
            SaveAsButton.IsEnabled = val;
            DeleteAttachmentButton.IsEnabled = val;
        }

        private void BatchRegParamGrid_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            bool selected = BatchRegParamGrid.SelectedIndex >= 0;
            BatchParamsEditButton.IsEnabled = selected;
            BatchParamsDeleteButton.IsEnabled = selected;
        }

        private void BatchParamsAddButton_Click(object sender, RoutedEventArgs e)
        {
            // Index -1 asks for a new parameter. The child window gets the list itself, and
            // updateRegParamList only rebinds the grid, so any change must already be in the list
            // when the child closes.
            RegParamChildWindow win = new RegParamChildWindow(
                this.batchRegParams, -1);
            win.Closed += new EventHandler(updateRegParamList);
            win.Show();
        }

        private void BatchParamsEditButton_Click(object sender, RoutedEventArgs e)
        {
            int index = this.BatchRegParamGrid.SelectedIndex;
            if (index >= 0)
            {
                RegParamChildWindow win = new RegParamChildWindow(
                    batchRegParams, index);
                win.Closed += new EventHandler(updateRegParamList);
                win.Show();
            }
        }

        private void BatchParamsDeleteButton_Click(object sender, RoutedEventArgs e)
        {
            int index = this.BatchRegParamGrid.SelectedIndex;
            if (index >= 0)
            {
                // The parameter at index i is referenced by the tag "<R:i+1>", so its tag is
                // removed from the batch schema. Tags of later parameters are renumbered down by one.
                batchNamingSchema = batchNamingSchema.Replace(itemNamingRegParamSuffix(index + 1), "");
                // Replacing in ascending order means each target tag has already been freed. For
                // example, deleting index 0 of three removes "<R:1>", then turns "<R:2>" into
                // "<R:1>" and "<R:3>" into "<R:2>".
                for (int j = index + 1; j < batchRegParams.Count; j++)
                    batchNamingSchema = batchNamingSchema.Replace(itemNamingRegParamSuffix(j + 1), itemNamingRegParamSuffix(j));
                // The grid is unbound while the list changes and bound again afterwards, because
                // List<T> gives it no change notification.
                BatchRegParamGrid.ItemsSource = null;
                batchRegParams.RemoveAt(index);
                BatchRegParamGrid.ItemsSource = batchRegParams;
            }
        }
        private void DocumentRegParamGrid_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            bool selected = DocumentRegParamGrid.SelectedIndex >= 0;
            DocumentParamsEditButton.IsEnabled = selected;
            DocumentParamsDeleteButton.IsEnabled = selected;
        }

        private void DocumentParamsAddButton_Click(object sender, RoutedEventArgs e)
        {
            RegParamChildWindow win = new RegParamChildWindow(
                this.docRegParams, -1);
            win.Closed += new EventHandler(updateRegParamList);
            win.Show();
        }

        private void DocumentParamsEditButton_Click(object sender, RoutedEventArgs e)
        {
            int index = this.DocumentRegParamGrid.SelectedIndex;
            if (index >= 0)
            {
                RegParamChildWindow win = new RegParamChildWindow(
                    docRegParams, index);
                win.Closed += new EventHandler(updateRegParamList);
                win.Show();
            }
        }

        private void DocumentParamsDeleteButton_Click(object sender, RoutedEventArgs e)
        {
            int index = this.DocumentRegParamGrid.SelectedIndex;
            if (index >= 0)
            {
                // Unlike the batch list, deleting a document parameter changes no naming schema.
                DocumentRegParamGrid.ItemsSource = null;
                docRegParams.RemoveAt(index);
                DocumentRegParamGrid.ItemsSource = docRegParams;
            }
        }

        private void updateRegParamList(object sender, EventArgs e)
        {
            // Shared by all four add and edit windows. Nothing is refreshed unless the child
            // window was confirmed.
            RegParamChildWindow childWin = (RegParamChildWindow)sender;
            if (childWin.WasComfirmed)
            {
                // A reference comparison decides which grid to refresh. A negative Index means a
                // parameter was added, so the last row is selected; otherwise the edited row is
                // selected again.
                if (childWin.RegParams == this.batchRegParams)
                {
                    BatchRegParamGrid.ItemsSource = null;
                    BatchRegParamGrid.ItemsSource = batchRegParams;
                    BatchRegParamGrid.SelectedIndex = (childWin.Index >= 0) ? childWin.Index : batchRegParams.Count - 1;
                }
                else
                {
                    DocumentRegParamGrid.ItemsSource = null;
                    DocumentRegParamGrid.ItemsSource = docRegParams;
                    DocumentRegParamGrid.SelectedIndex = 
                        (childWin.Index >= 0) ? childWin.Index : docRegParams.Count - 1;
                }
            }
        }
    }
}
