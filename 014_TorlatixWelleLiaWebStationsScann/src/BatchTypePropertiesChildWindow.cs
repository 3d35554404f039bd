/*
 * Implements a Silverlight child dialog that shows and edits one batch type's settings held by a
 * scan plugin in the hosting page, reaching it only through HtmlPage.Window.Invoke calls to page
 * script functions. On Loaded it asks the plugin for numeric handles (the Keep* calls) to the
 * batch type and its option groups, copies the values into controls and into two in-memory
 * registration parameter lists, then releases the handles with ScanPlugin_ReleaseObjects. The OK
 * handler fetches the handles again, compares each control with the plugin's current value, writes
 * only the differences, and commits the batch type when anything changed or scanner options were
 * confirmed. Cancel asks the plugin to restore the scan profile kept at load, and non-admin users
 * get disabled controls with the OK button hidden. The remaining handlers keep enablement,
 * naming-schema tags and the registration parameter grids consistent while the dialog is open.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class BatchTypePropertiesChildWindow : ChildWindow
    {
        //the dialog result. will be 'true' if user comfirmed the changes by clicking the OK button
        private bool wasComfirmed = false;
        /// <summary>
        /// Both okButtonClicked and cancelButtonClicked set DialogResult to true, so this flag, not
        /// DialogResult, is what tells OK from Cancel: the OK handler sets it and the Cancel
        /// handler clears it.
        /// </summary>
        public bool WasComfirmed { get { return wasComfirmed; } }

        //user is an admin - the options can be edited
        private bool isAdmin = false;

        /// <summary>
        /// Local copy of the empty-page detection values, filled from the plugin at load and handed
        /// to EmptyPageDetectionOptionsChildWindow; okButtonClicked compares its fields one by one
        /// with the plugin and writes each one that differs.
        /// </summary>
        private EmptyPageDetectionOptions emptyPageDetectionOptions = new EmptyPageDetectionOptions();

        /// <summary>
        /// Batch-level registration parameters bound to BatchRegParamGrid and
        /// BatchPropsSchemaParamsList. The parameter at position i is referenced in the batch
        /// naming schema by the tag &lt;R:i+1&gt;, so inserts, deletes and imports change which tag
        /// means which parameter. RegParamChildWindow receives this same list instance, and
        /// updateRegParamList tells the two lists apart by reference.
        /// </summary>
        private List<RegistrationParameter> batchRegParams = new List<RegistrationParameter>();
        /// <summary>
        /// Document-level registration parameters bound to DocumentRegParamGrid; unlike the batch
        /// list they have no naming-schema tags. Both lists are read by loadRegParams and written
        /// back by saveRegParams only when isRegParamsChanged finds a difference.
        /// </summary>
        private List<RegistrationParameter> docRegParams = new List<RegistrationParameter>();

        //current batch type index
        private int batchTypeIndex = -1;

        //batch/document naming schema suffixes
        private String itemNamingDateSuffix = "<D>";
        /// <summary>
        /// These tags are inserted at the caret by updateSchemaTags and found by plain substring
        /// search in the checkmark methods; none of them occurs inside another, so for example
        /// searching for "&lt;B&gt;" does not match inside "&lt;BT&gt;".
        /// </summary>
        private String itemNamingTimeSuffix = "<T>";
        private String itemNamingNumberSuffix = "<N>";
        private String itemNamingBatchNameSuffix = "<B>";
        /// <summary>
        /// The batch-type tag is offered only for the batch schema, while the batch-name and
        /// barcode-value tags are offered only for the document schema.
        /// </summary>
        private String itemNamingBatchTypeSuffix = "<BT>";
        private String itemNamingBarcodeValueSuffix = "<V>";

        //current and initial scanner index
        private int scannerIndex = -1;
        /// <summary>
        /// scannerIndex is the combo index last accepted by ScannerCombo_SelectionChanged, or -1
        /// when nothing is selected; initScannerIndex is the profile's source index read at load.
        /// okButtonClicked treats any difference between them as a change that needs committing,
        /// because the new source index was already written to the profile when the selection
        /// changed.
        /// </summary>
        private int initScannerIndex = -1;

        //flags showing avaialble capture interfaces for the scanner
        private bool isNativeInterfaceAllowed = false;
        /// <summary>
        /// Capabilities of the selected scanner, read in ScannerCombo_SelectionChanged and cleared
        /// when no scanner is selected; updateScanSettingsControls enables the interface radio
        /// buttons and the options controls from them.
        /// </summary>
        private bool isTORLATIXInterfaceAllowed = false;
        private bool isNativeSilentInterfaceAllowed = false;

        //will be 'true' if the user confirmed the scanner options
        private bool wasOptionsConfirmed = false;

        /// <summary>
        /// Only stores the index and subscribes to Loaded; no plugin call is made here, all of them
        /// start in BatchTypePropertiesChildWindow_Loaded.
        /// </summary>
        public BatchTypePropertiesChildWindow(int _batchTypeIndex) {
            batchTypeIndex = _batchTypeIndex;
            InitializeComponent();
            Loaded += new RoutedEventHandler(BatchTypePropertiesChildWindow_Loaded);
        }

        //dialog initialisation
        private void BatchTypePropertiesChildWindow_Loaded(object sender, RoutedEventArgs e) {
            // Edit and delete stay disabled until a grid row is selected; the grid
            // SelectionChanged handlers turn them on.
            BatchParamsEditButton.IsEnabled = false;
            BatchParamsDeleteButton.IsEnabled = false;
            DocumentParamsEditButton.IsEnabled = false;
            DocumentParamsDeleteButton.IsEnabled = false;

            // Every call in this block goes through page script; the first failure jumps to the
            // catch, leaving later controls at their XAML defaults, while the code after the catch
            // still binds the grids and sets enablement.
            try
            {
                //cheching if the user is an admin
                isAdmin = (bool)HtmlPage.Window.Invoke("ScanPlugin_CheckAdminRights");

                //reading batch type configuration data
                Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                // batchTypeObjIndex is a handle returned by ScanPlugin_KeepBatchType; script
                // numbers arrive as Double, so handles stay Double and integer settings are read
                // with a (int)(Double) double cast.
                TypeName.Text = (String)HtmlPage.Window.Invoke("BatchType_getName", batchTypeObjIndex);
                TypeDescription.Text = (String)HtmlPage.Window.Invoke("BatchType_getDescription", batchTypeObjIndex);


                //reading scanning options
                Double scanOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObjIndex);
                // The check box shows the inverse of the plugin's DontSpecifyForBatchType flag:
                // checked means the batch type specifies its own scanning options, and
                // okButtonClicked writes the negation back. The batch, document, registration and
                // uploading groups use the same inversion.
                ScanningDontSpecify.IsChecked = !(bool)HtmlPage.Window.Invoke("ScanningOptions_getDontSpecifyForBatchType", scanOptIndex);
                ScanningForbidChanges.IsChecked = (bool)HtmlPage.Window.Invoke("ScanningOptions_getForbidOperatorToChangeForBatch", scanOptIndex);

                //filling in the scanners list
                Double scanCount = (Double)HtmlPage.Window.Invoke("ScanPlugin_getScannerCount", batchTypeObjIndex);
                // The combo is filled in plugin order, so a combo index equals the scanning source
                // index passed to ScanPlugin_KeepScanningSource and stored in the profile by
                // ScanProfile_setScanSourceIndex.
                for (int i = 0; i < scanCount; i++) {
                    Double scanSrcIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", i);
                    ScannerCombo.Items.Add((String)HtmlPage.Window.Invoke("ScanningSource_getName", scanSrcIndex));
                }

                //initializing scan settings
                Double scanProfileIndex = (Double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanOptIndex);
                // The profile is kept once here; cancelButtonClicked passes it to
                // ScanProfile_RestoreKeptScanProfile and okButtonClicked to
                // ScanProfile_ResetKeptScanProfile. This matters because
                // ScannerCombo_SelectionChanged and the native scan dialog write to the profile
                // directly, outside the comparisons in okButtonClicked.
                HtmlPage.Window.Invoke("ScanProfile_KeepScanProfile", scanProfileIndex);
                bool useNativeUI = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", scanProfileIndex);
                // Both radio buttons are set from the single native-interface flag, one checked
                // and one not; okButtonClicked saves only NativeButton's state.
                NativeButton.IsChecked = useNativeUI;
                ApplicationButton.IsChecked = !useNativeUI;
                ShowBefore.IsChecked = (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", scanProfileIndex);

                // Read as the baseline that okButtonClicked compares scannerIndex against.
                initScannerIndex = (int)(Double)HtmlPage.Window.Invoke("ScanProfile_getScanSourceIndex", scanProfileIndex);
                // Setting a valid index raises ScannerCombo_SelectionChanged, which initialises
                // the source, writes the index back to the profile, adjusts the interface buttons
                // for that scanner and sets scannerIndex; -1 leaves the combo empty.
                ScannerCombo.SelectedIndex = initScannerIndex;

                //reading batch options
                Double batchOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepBatchOptions", batchTypeObjIndex);
                BatchPropsDontSpecify.IsChecked = !(bool)HtmlPage.Window.Invoke("BatchOptions_getDontSpecifyForBatchType", batchOptIndex);
                BatchPropsForbidChanges.IsChecked = (bool)HtmlPage.Window.Invoke("BatchOptions_getForbidOperatorToChangeForBatch", batchOptIndex);
                // The stored priority is used directly as the combo index and saved back as
                // SelectedIndex, so the combo items have to stay in the plugin's priority order.
                BatchPropsPriority.SelectedIndex = (int)(Double)HtmlPage.Window.Invoke("BatchOptions_getPriority", batchOptIndex);
                // Assigning the schema text runs the TextChanged handler, but batchRegParams is
                // still empty at this point, so Loaded calls updateBatchPropsCheckmarks again once
                // the parameters are loaded.
                BatchPropsNamingSchema.Text = (String)HtmlPage.Window.Invoke("BatchOptions_getNamingSchema", batchOptIndex);

                //reading document options
                Double docOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepDocumentOptions", batchTypeObjIndex);
                DocumentPropsDontSpecify.IsChecked = !(bool)HtmlPage.Window.Invoke("DocumentOptions_getDontSpecifyForBatchType", docOptIndex);
                DocumentPropsForbidChanges.IsChecked = (bool)HtmlPage.Window.Invoke("DocumentOptions_getForbidOperatorToChangeForBatch", docOptIndex);
                DocPropsNamingSchema.Text = (String)HtmlPage.Window.Invoke("DocumentOptions_getNamingSchema", docOptIndex);

                // Separation type 0 means no document creation: the check box is cleared and
                // SelectedIndex becomes -1. Otherwise the combo index is the type minus 1, e.g.
                // stored type 3 selects item 2, which DocPropsCreateDocTypeCombo_SelectionChanged
                // maps to the barcode panel; okButtonClicked saves SelectedIndex + 1, so -1 goes
                // back as 0.
                int separatorType = (int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getDocumentSeparationType", docOptIndex);
                DocPropsCreateDoc.IsChecked = separatorType != 0;
                DocPropsCreateDocTypeCombo.SelectedIndex = separatorType - 1;
                DocPropsBarcodeType.SelectedIndex = (int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getSeparationBarcodeType", docOptIndex);
                DocPropsBarcodeValue.Text = (String)HtmlPage.Window.Invoke("DocumentOptions_getBarcodeValue", docOptIndex);
                // The barcode value check box is derived, not stored: it is checked when the
                // stored value is non-empty, and okButtonClicked saves an empty string whenever it
                // is unchecked.
                DocPropsBarcodeValueCheck.IsChecked = DocPropsBarcodeValue.Text.Length > 0;
                DocPropsDeleteSeparator.IsChecked = (bool)HtmlPage.Window.Invoke("DocumentOptions_getDeleteSeparationPages", docOptIndex);
                // Both delete check boxes mirror the single DeleteSeparationPages setting, and
                // their Click handlers keep them equal afterwards.
                DocPropsDeleteEmptySeparator.IsChecked = DocPropsDeleteSeparator.IsChecked;
                // Assigning this text also runs DocPropsPagesInDocument_TextChanged, which keeps
                // only digits.
                DocPropsPagesInDocument.Text = ((int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getPagesInDocumentCount", docOptIndex)).ToString();

                // These values go only into the local emptyPageDetectionOptions object, not into
                // any control; the user edits them through EmptyPageDetectionOptionsChildWindow.
                Double emptyPageDetectOptIndex = (Double)HtmlPage.Window.Invoke("DocumentOptions_KeepEmptyPageDetectionOptions", docOptIndex);
                emptyPageDetectionOptions.AutodetectKernelRect = (bool)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getAutodetectKernelRect", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.LeftMargin = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getLeftMargin", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.RightMargin = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getRightMargin", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.TopMargin = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getTopMargin", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.BottomMargin = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getBottomMargin", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.MaxBlackSquaresCount = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlackSquaresCount", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.MaxTextObjectsCount = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxTextObjectsCount", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.MaxBarcodesCount = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBarcodesCount", emptyPageDetectOptIndex);
                emptyPageDetectionOptions.MaxBlacknessPercentage = (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlacknessPercentage", emptyPageDetectOptIndex);

                //reading registration parameters
                Double regParamsOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepRegParamsOptions", batchTypeObjIndex);
                RegParamsDontSpecify.IsChecked = !(bool)HtmlPage.Window.Invoke("RegParamsOptions_getDontSpecifyForBatchType", regParamsOptIndex);
                RegParamsForbidChanges.IsChecked = (bool)HtmlPage.Window.Invoke("RegParamsOptions_getForbidOperatorToChangeForBatch", regParamsOptIndex);

                // Each Keep call returns a new handle; the variable holds the batch list handle
                // and then the document list handle, and loadRegParams reads each into its
                // matching in-memory list.
                Double regParamsObjIndex = (Double)HtmlPage.Window.Invoke("RegParamsOptions_KeepBatchRegParams", regParamsOptIndex);
                loadRegParams(regParamsObjIndex, batchRegParams);

                regParamsObjIndex = (Double)HtmlPage.Window.Invoke("RegParamsOptions_KeepDocumentRegParams", regParamsOptIndex);
                loadRegParams(regParamsObjIndex, docRegParams);

                //reading background uploading settings
                Double bkgUploadingOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepBackgroundUploadingSettings", batchTypeObjIndex);
                UploadingDontSpecify.IsChecked = !(bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getDontSpecifyForBatchType", bkgUploadingOptIndex);
                UploadingForbidChanges.IsChecked = (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getForbidOperatorToChangeForBatch", bkgUploadingOptIndex);
                UploadingDeleteBatches.IsChecked = (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRemoveUploadedLocalBatch", bkgUploadingOptIndex);
                SpecifyUploadingTimeRange.IsChecked = (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getSpecifyUploadingTimeRange", bkgUploadingOptIndex);

                // Start and stop are stored as one minute count and shown as hours plus two-digit
                // minutes: 545 gives 545 / 60 = 9 hours and 545 % 60 = 5 minutes, padded to "05".
                int loadingTimeRangeStart = (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStart", bkgUploadingOptIndex);
                UploadingTimeRangeFromHours.Text = (loadingTimeRangeStart / 60).ToString();
                UploadingTimeRangeFromMinutes.Text = (loadingTimeRangeStart % 60).ToString();
                if (UploadingTimeRangeFromMinutes.Text.Length == 1)
                    UploadingTimeRangeFromMinutes.Text = "0" + UploadingTimeRangeFromMinutes.Text;

                int loadingTimeRangeStop = (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStop", bkgUploadingOptIndex);
                UploadingTimeRangeTillHours.Text = (loadingTimeRangeStop / 60).ToString();
                UploadingTimeRangeTillMinutes.Text = (loadingTimeRangeStop % 60).ToString();
                if (UploadingTimeRangeTillMinutes.Text.Length == 1)
                    UploadingTimeRangeTillMinutes.Text = "0" + UploadingTimeRangeTillMinutes.Text;                

                RepeatFailedUploading.IsChecked = (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploading", bkgUploadingOptIndex);
                // The period text shows the stored value divided by 60 with integer truncation,
                // e.g. 1800 shows as "30" and 90 as "1"; okButtonClicked multiplies by 60 when
                // saving.
                RepeatFailedUploadingPeriod.Text = ((int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingPeriod", bkgUploadingOptIndex) / 60).ToString();                
                RepeatFailedUploadingAttempts.Text = ((int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingAttempts", bkgUploadingOptIndex)).ToString();
                
                //releasing JavaScript object pointers
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch(Exception exc)
            {
                // The error is reported and execution continues below, so the dialog still opens
                // with whatever values were read before the failure.
                App.ShowLastScanPluginError(exc, true);
            }

            //localization
            BatchRegParamGrid.Columns[0].Header = StringRes.NameColumn;
            BatchRegParamGrid.Columns[1].Header = StringRes.RequiredColumn;
            DocumentRegParamGrid.Columns[0].Header = StringRes.NameColumn;
            DocumentRegParamGrid.Columns[1].Header = StringRes.RequiredColumn;

            //filling in registration parameters lists
            BatchRegParamGrid.ItemsSource = batchRegParams;
            // The grids bind to the same list instances that the child windows receive, which is
            // why later handlers set ItemsSource to null and back to force a refresh.
            DocumentRegParamGrid.ItemsSource = docRegParams;

            //initializing check marks
            updateBatchPropsCheckmarks();
            // Checkmarks are derived from the naming schema text, so they are recomputed only
            // after both the text and the batch parameter list are in place.
            updateDocPropsCheckmarks();

            //updating controls
            updateScanningControls();
            // Enablement depends on isAdmin and on each group's specify box;
            // updateScanningControls also runs updateScanSettingsControls, which uses the scanner
            // flags set when the combo selection was applied above.
            updateBatchPropsControls();
            updateDocumentPropsControls();
            updateRegParamsControls();
            updateUploadingControls();

            if(!isAdmin)
            {
                // Every update*Controls call above already disabled the inputs because isAdmin is
                // false; with OK hidden, the only way out is cancelButtonClicked, which writes no
                // settings and restores the kept scan profile.
                OkButton.IsEnabled = false;
                OkButton.Visibility = Visibility.Collapsed;
                CancelButton.Content = StringRes.CloseButton;
            }
        }

        //loading registration parameters from the scan plugin
        private void loadRegParams(Double regParamsObjIndex, List<RegistrationParameter> regParams) {
            // Clearing first makes a second load replace rather than append; list index i matches
            // plugin index i, which isRegParamsChanged and saveRegParams rely on when they compare
            // and rewrite by position.
            regParams.Clear();

            Double regParamsCount = (Double)HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParamsObjIndex);

            for (int i = 0; i < regParamsCount; i++)
            {
                Double regParamObjIndex = (Double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i);
                // The constructor takes the name and required flag; default value, read-only flag
                // and allowed values are set afterwards through regParams[i], which is the item
                // just added because the list was cleared first.
                regParams.Add(new RegistrationParameter((String)HtmlPage.Window.Invoke("RegistrationParameter_getName", regParamObjIndex), (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", regParamObjIndex)));
                regParams[i].DefValue = (String)HtmlPage.Window.Invoke("RegistrationParameter_getValue", regParamObjIndex);
                regParams[i].ReadOnly = (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsReadOnly", regParamObjIndex);

                Double valueListCount = (Double)HtmlPage.Window.Invoke("RegistrationParameter_getListValueCount", regParamObjIndex);
                for (int j = 0; j < valueListCount; j++)
                {
                    regParams[i].ValueList.Add((String)HtmlPage.Window.Invoke("RegistrationParameter_GetListValueItem", regParamObjIndex, j));
                }
            }
        }

        //returns 'true' if registration parameters infromation has been changed
        private bool isRegParamsChanged(Double regParamsObjIndex, List<RegistrationParameter> regParams) {
            // Compares by position and stops at the first difference: count first, then for each
            // item its name, default value, required and read-only flags, then the value list
            // count and each value in order. A reordered parameter list or reordered values
            // therefore count as changed.
            Double regParamsCount = (Double)HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParamsObjIndex);
            if ((int)regParamsCount != regParams.Count)
                return true;

            for (int i = 0; i < regParamsCount; i++)
            {
                Double regParamObjIndex = (Double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i);
                if ((String)HtmlPage.Window.Invoke("RegistrationParameter_getName", regParamObjIndex) != regParams[i].Name ||
                    (String)HtmlPage.Window.Invoke("RegistrationParameter_getValue", regParamObjIndex) != regParams[i].DefValue ||
                    (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", regParamObjIndex) != regParams[i].Required ||
                    (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsReadOnly", regParamObjIndex) != regParams[i].ReadOnly)
                {
                    return true;
                }

                Double valueListCount = (Double)HtmlPage.Window.Invoke("RegistrationParameter_getListValueCount", regParamObjIndex);
                if ((int)valueListCount != regParams[i].ValueList.Count)
                    return true;

                for (int j = 0; j < valueListCount; j++)
                {
                    if ((String)HtmlPage.Window.Invoke("RegistrationParameter_GetListValueItem", regParamObjIndex, j) != regParams[i].ValueList[j])
                        return true;
                }

            }

            return false;
        }

        //saving registration parameters information to the scan plugin
        private void saveRegParams(Double regParamsObjIndex, List<RegistrationParameter> regParams) {
            // Rewrites the whole collection instead of patching it: everything is deleted, then
            // each parameter is inserted by name at its position and its other fields and value
            // list are set. It is called only after isRegParamsChanged returned true.
            HtmlPage.Window.Invoke("RegistrationParameters_DeleteAll", regParamsObjIndex);
            for (int i = 0; i < regParams.Count; i++)
            {
                HtmlPage.Window.Invoke("RegistrationParameters_InsertAt", regParamsObjIndex, i, regParams[i].Name);
                // The item handle is fetched after InsertAt so the setters below act on the item
                // just created at index i.
                Double regParamObjIndex = (Double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParamsObjIndex, i);
                HtmlPage.Window.Invoke("RegistrationParameter_setValue", regParamObjIndex, regParams[i].DefValue);
                HtmlPage.Window.Invoke("RegistrationParameter_setIsRequired", regParamObjIndex, regParams[i].Required);
                HtmlPage.Window.Invoke("RegistrationParameter_setIsReadOnly", regParamObjIndex, regParams[i].ReadOnly);
                for (int j = 0; j < regParams[i].ValueList.Count; j++)
                {
                    // Values are inserted at j in ascending order, so the plugin list ends up in
                    // the same order as ValueList.
                    HtmlPage.Window.Invoke("RegistrationParameter_InsertListValueItemAt", regParamObjIndex, j, regParams[i].ValueList[j]);
                }
            }
        }

        //"ok" button and "esc" key processing. checks the data and saves the changes and closes the dialog
        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            //veryfing the license to release all licensed objects
            try
            {
                // A failure here is reported, but the method still goes on to validate and save.
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception exc)
            {
                App.ShowLastScanPluginError(exc, true);
            }


            //if there is no selected scanner the dialog can't be closed
            if(ScanningDontSpecify.IsChecked == true && ScannerCombo.SelectedIndex == -1)
            {
                // When the batch type specifies scanning but no scanner is chosen, MainTab
                // switches to index 1 with a prompt and the method returns, so nothing is written
                // and the dialog stays open.
                MainTab.SelectedIndex = 1;
                MessageBoxChildWindow msgBox = new MessageBoxChildWindow(StringRes.SelectScannerPromt, false, false);
                msgBox.Show();
                return;
            }

            // Each setting below follows one pattern: read the plugin value, write the control's
            // value only if it differs, and set batchTypeChanged. That flag decides whether
            // ScanPlugin_CommitBatchTypeChanges runs at the end.
            bool batchTypeChanged = false;
            try{
                //reading the batch type data
                Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);

                //savings scanning options
                Double scanOptIndex;
                bool optVal;
                // Handles are fetched again rather than reused from Loaded, because Loaded
                // released its handles with ScanPlugin_ReleaseObjects.
                scanOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObjIndex);
                // IsChecked is compared with the negated plugin flag and its own negation is
                // written, matching the inverted display set up in Loaded.
                if (ScanningDontSpecify.IsChecked != !(bool)HtmlPage.Window.Invoke("ScanningOptions_getDontSpecifyForBatchType", scanOptIndex))
                {
                    HtmlPage.Window.Invoke("ScanningOptions_setDontSpecifyForBatchType", scanOptIndex, !ScanningDontSpecify.IsChecked);
                    batchTypeChanged = true;
                }
                if (ScanningForbidChanges.IsChecked != (bool)HtmlPage.Window.Invoke("ScanningOptions_getForbidOperatorToChangeForBatch", scanOptIndex))
                {
                    HtmlPage.Window.Invoke("ScanningOptions_setForbidOperatorToChangeForBatch", scanOptIndex, ScanningForbidChanges.IsChecked);
                    batchTypeChanged = true;
                }

                //selected scanner changed
                if (initScannerIndex != scannerIndex)
                {
                   // No plugin write is needed here: ScannerCombo_SelectionChanged already stored
                   // the new source index in the profile, so only the commit flag is raised.
                   batchTypeChanged = true;
                }

                //saving scan settings
                Double scanProfileObjIndex = (Double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanOptIndex);
                // Only the native flag is stored; ApplicationButton is its complement.
                optVal = NativeButton.IsChecked == true;
                if (optVal != (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", scanProfileObjIndex))
                {
                    HtmlPage.Window.Invoke("ScanProfile_setUseNativeScannerInterface", scanProfileObjIndex, optVal);
                    batchTypeChanged = true;
                }

                optVal = ShowBefore.IsChecked == true;
                if (optVal != (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", scanProfileObjIndex))
                {
                    HtmlPage.Window.Invoke("ScanProfile_setShowOptionsBeforeScanning", scanProfileObjIndex, optVal);
                    batchTypeChanged = true;
                }

                // Ends the profile keep started in Loaded once the profile values are saved;
                // cancelButtonClicked restores it instead.
                HtmlPage.Window.Invoke("ScanProfile_ResetKeptScanProfile", scanProfileObjIndex);

                //savings batch props
                Double batchOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepBatchOptions", batchTypeObjIndex);
                if (BatchPropsDontSpecify.IsChecked != !(bool)HtmlPage.Window.Invoke("BatchOptions_getDontSpecifyForBatchType", batchOptIndex))
                {
                    HtmlPage.Window.Invoke("BatchOptions_setDontSpecifyForBatchType", batchOptIndex, !BatchPropsDontSpecify.IsChecked);
                    batchTypeChanged = true;
                }
                if (BatchPropsForbidChanges.IsChecked != (bool)HtmlPage.Window.Invoke("BatchOptions_getForbidOperatorToChangeForBatch", batchOptIndex))
                {
                    HtmlPage.Window.Invoke("BatchOptions_setForbidOperatorToChangeForBatch", batchOptIndex, BatchPropsForbidChanges.IsChecked);
                    batchTypeChanged = true;
                }

                int intVal = BatchPropsPriority.SelectedIndex;
                if (intVal != (int)(Double)HtmlPage.Window.Invoke("BatchOptions_getPriority", batchOptIndex))
                {
                    HtmlPage.Window.Invoke("BatchOptions_setPriority", batchOptIndex, BatchPropsPriority.SelectedIndex);
                    batchTypeChanged = true;
                }

                // An empty schema is compared and saved like any other text.
                String newSchema = BatchPropsNamingSchema.Text;
                if (newSchema != (String)HtmlPage.Window.Invoke("BatchOptions_getNamingSchema", batchOptIndex))
                {
                    HtmlPage.Window.Invoke("BatchOptions_setNamingSchema", batchOptIndex, BatchPropsNamingSchema.Text);
                    batchTypeChanged = true;
                }

                //savings document props
                Double docOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepDocumentOptions", batchTypeObjIndex);
                if (DocumentPropsDontSpecify.IsChecked != !(bool)HtmlPage.Window.Invoke("DocumentOptions_getDontSpecifyForBatchType", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setDontSpecifyForBatchType", docOptIndex, !DocumentPropsDontSpecify.IsChecked);
                    batchTypeChanged = true;
                }
                if (DocumentPropsForbidChanges.IsChecked != (bool)HtmlPage.Window.Invoke("DocumentOptions_getForbidOperatorToChangeForBatch", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setForbidOperatorToChangeForBatch", docOptIndex, DocumentPropsForbidChanges.IsChecked);
                    batchTypeChanged = true;
                }

                newSchema = DocPropsNamingSchema.Text;
                if (newSchema != (String)HtmlPage.Window.Invoke("DocumentOptions_getNamingSchema", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setNamingSchema", docOptIndex, DocPropsNamingSchema.Text);
                    batchTypeChanged = true;
                }

                // Combo index -1, meaning no document creation, becomes type 0, the same mapping
                // Loaded reversed.
                int separatorType = DocPropsCreateDocTypeCombo.SelectedIndex + 1;
                if (separatorType != (int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getDocumentSeparationType", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setDocumentSeparationType", docOptIndex, separatorType);
                    batchTypeChanged = true;
                }

                int barcodeType = DocPropsBarcodeType.SelectedIndex;
                if (barcodeType != (int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getSeparationBarcodeType", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setSeparationBarcodeType", docOptIndex, barcodeType);
                    batchTypeChanged = true;
                }

                // An unchecked barcode value box saves an empty string even if the text box still
                // holds text, so at the next load the box comes back unchecked.
                String strVal = (DocPropsBarcodeValueCheck.IsChecked == true ? DocPropsBarcodeValue.Text : "");
                if (strVal != (String)HtmlPage.Window.Invoke("DocumentOptions_getBarcodeValue", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setBarcodeValue", docOptIndex, strVal);
                    batchTypeChanged = true;
                }

                bool boolVal = (DocPropsDeleteSeparator.IsChecked == true);
                if (boolVal != (bool)HtmlPage.Window.Invoke("DocumentOptions_getDeleteSeparationPages", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setDeleteSeparationPages", docOptIndex, boolVal);
                    batchTypeChanged = true;
                }

                int pagesInDocumentVal = 0;
                // An empty or non-numeric field parses to 0, and 0 is never written, so the stored
                // count stays as it was; clearing the field and pressing OK keeps the old value.
                Int32.TryParse(DocPropsPagesInDocument.Text, out pagesInDocumentVal);
                if (pagesInDocumentVal != 0 && pagesInDocumentVal != (int)(Double)HtmlPage.Window.Invoke("DocumentOptions_getPagesInDocumentCount", docOptIndex))
                {
                    HtmlPage.Window.Invoke("DocumentOptions_setPagesInDocumentCount", docOptIndex, pagesInDocumentVal);
                    batchTypeChanged = true;
                }

                //empty page detection options
                Double emptyPageDetectOptIndex = (Double)HtmlPage.Window.Invoke("DocumentOptions_KeepEmptyPageDetectionOptions", docOptIndex);
                // The local emptyPageDetectionOptions, which EmptyPageDetectionOptionsChildWindow
                // was given, is compared field by field with the plugin, and each differing field
                // is written on its own.
                if (emptyPageDetectionOptions.AutodetectKernelRect != (bool)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getAutodetectKernelRect", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setAutodetectKernelRect", emptyPageDetectOptIndex, emptyPageDetectionOptions.AutodetectKernelRect);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.LeftMargin != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getLeftMargin", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setLeftMargin", emptyPageDetectOptIndex, emptyPageDetectionOptions.LeftMargin);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.RightMargin != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getRightMargin", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setRightMargin", emptyPageDetectOptIndex, emptyPageDetectionOptions.RightMargin);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.TopMargin != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getTopMargin", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setTopMargin", emptyPageDetectOptIndex, emptyPageDetectionOptions.TopMargin);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.BottomMargin != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getBottomMargin", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setBottomMargin", emptyPageDetectOptIndex, emptyPageDetectionOptions.BottomMargin);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.MaxBlackSquaresCount != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlackSquaresCount", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBlackSquaresCount", emptyPageDetectOptIndex, emptyPageDetectionOptions.MaxBlackSquaresCount);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.MaxTextObjectsCount != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxTextObjectsCount", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxTextObjectsCount", emptyPageDetectOptIndex, emptyPageDetectionOptions.MaxTextObjectsCount);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.MaxBarcodesCount != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBarcodesCount", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBarcodesCount", emptyPageDetectOptIndex, emptyPageDetectionOptions.MaxBarcodesCount);
                    batchTypeChanged = true;
                }
                if (emptyPageDetectionOptions.MaxBlacknessPercentage != (int)(Double)HtmlPage.Window.Invoke("EmptyPageDetectionOptions_getMaxBlacknessPercentage", emptyPageDetectOptIndex))
                {
                    HtmlPage.Window.Invoke("EmptyPageDetectionOptions_setMaxBlacknessPercentage", emptyPageDetectOptIndex, emptyPageDetectionOptions.MaxBlacknessPercentage);
                    batchTypeChanged = true;
                }

                //saving registration parameters
                Double regParamsOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepRegParamsOptions", batchTypeObjIndex);
                if (RegParamsDontSpecify.IsChecked != !(bool)HtmlPage.Window.Invoke("RegParamsOptions_getDontSpecifyForBatchType", regParamsOptIndex))
                {
                    HtmlPage.Window.Invoke("RegParamsOptions_setDontSpecifyForBatchType", regParamsOptIndex, !RegParamsDontSpecify.IsChecked);
                    batchTypeChanged = true;
                }
                if (RegParamsForbidChanges.IsChecked != (bool)HtmlPage.Window.Invoke("RegParamsOptions_getForbidOperatorToChangeForBatch", regParamsOptIndex))
                {
                    HtmlPage.Window.Invoke("RegParamsOptions_setForbidOperatorToChangeForBatch", regParamsOptIndex, RegParamsForbidChanges.IsChecked);
                    batchTypeChanged = true;
                }

                // The batch and document lists are checked separately, so editing one list
                // rewrites only that collection in the plugin.
                Double regParamsObjIndex = (Double)HtmlPage.Window.Invoke("RegParamsOptions_KeepBatchRegParams", regParamsOptIndex);
                if (isRegParamsChanged(regParamsObjIndex, batchRegParams))
                {
                    saveRegParams(regParamsObjIndex, batchRegParams);
                    batchTypeChanged = true;
                }

                regParamsObjIndex = (Double)HtmlPage.Window.Invoke("RegParamsOptions_KeepDocumentRegParams", regParamsOptIndex);
                if (isRegParamsChanged(regParamsObjIndex, docRegParams))
                {
                    saveRegParams(regParamsObjIndex, docRegParams);
                    batchTypeChanged = true;
                }

                //saving background uploading options
                Double bkgUploadingOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepBackgroundUploadingSettings", batchTypeObjIndex);
                if (UploadingDontSpecify.IsChecked != !(bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getDontSpecifyForBatchType", bkgUploadingOptIndex))
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setDontSpecifyForBatchType", bkgUploadingOptIndex, !UploadingDontSpecify.IsChecked);
                    batchTypeChanged = true;
                }
                if (UploadingForbidChanges.IsChecked != (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getForbidOperatorToChangeForBatch", bkgUploadingOptIndex))
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setForbidOperatorToChangeForBatch", bkgUploadingOptIndex, UploadingForbidChanges.IsChecked);
                    batchTypeChanged = true;
                }
                if (UploadingDeleteBatches.IsChecked != (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRemoveUploadedLocalBatch", bkgUploadingOptIndex))
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRemoveUploadedLocalBatch", bkgUploadingOptIndex, UploadingDeleteBatches.IsChecked);
                    batchTypeChanged = true;
                }
                if (SpecifyUploadingTimeRange.IsChecked != (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getSpecifyUploadingTimeRange", bkgUploadingOptIndex))
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setSpecifyUploadingTimeRange", bkgUploadingOptIndex, SpecifyUploadingTimeRange.IsChecked);
                    batchTypeChanged = true;
                }
                // Start and stop are written only while the time range is enabled; with it off,
                // the stored minutes stay untouched even if the text boxes changed.
                if (SpecifyUploadingTimeRange.IsChecked == true)
                {
                    int timeRangeVal;

                    timeRangeVal = 0;
                    // TryParse leaves 0 on failure and out-of-range values also fall back to 0;
                    // hours "9" and minutes "05" give 9 * 60 + 5 = 545, the same count Loaded
                    // split apart.
                    Int32.TryParse(UploadingTimeRangeFromHours.Text, out timeRangeVal);
                    if (timeRangeVal < 0 || timeRangeVal > 23)
                        timeRangeVal = 0;
                    int timeStart = timeRangeVal * 60;
                    timeRangeVal = 0;
                    Int32.TryParse(UploadingTimeRangeFromMinutes.Text, out timeRangeVal);
                    if (timeRangeVal < 0 || timeRangeVal > 59)
                        timeRangeVal = 0;
                    timeStart += timeRangeVal;

                    if (timeStart != (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStart", bkgUploadingOptIndex))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setUploadingTimeRangeStart", bkgUploadingOptIndex, timeStart);
                        batchTypeChanged = true;
                    }

                    timeRangeVal = 0;
                    // Same conversion for the stop time, e.g. hours "17" and minutes "30" give 17
                    // * 60 + 30 = 1050.
                    Int32.TryParse(UploadingTimeRangeTillHours.Text, out timeRangeVal);
                    if (timeRangeVal < 0 || timeRangeVal > 23)
                        timeRangeVal = 0;
                    int timeStop = timeRangeVal * 60;
                    timeRangeVal = 0;
                    Int32.TryParse(UploadingTimeRangeTillMinutes.Text, out timeRangeVal);
                    if (timeRangeVal < 0 || timeRangeVal > 59)
                        timeRangeVal = 0;
                    timeStop += timeRangeVal;

                    if (timeStop != (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getUploadingTimeRangeStop", bkgUploadingOptIndex))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setUploadingTimeRangeStop", bkgUploadingOptIndex, timeStop);
                        batchTypeChanged = true;
                    }
                }

                if (RepeatFailedUploading.IsChecked != (bool)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploading", bkgUploadingOptIndex))
                {
                    HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploading", bkgUploadingOptIndex, RepeatFailedUploading.IsChecked);
                    batchTypeChanged = true;
                }
                // The period and attempts are written only while repeating is enabled; otherwise
                // the stored values stay as they were.
                if (RepeatFailedUploading.IsChecked == true)
                {
                    int repUploadingVal;

                    repUploadingVal = 0;
                    // The period accepts 0 to 999 and is multiplied by 60 before comparing, e.g.
                    // "30" becomes 1800, the inverse of the division in Loaded; attempts use the
                    // same range without scaling.
                    Int32.TryParse(RepeatFailedUploadingPeriod.Text, out repUploadingVal);
                    if (repUploadingVal < 0 || repUploadingVal > 999)
                        repUploadingVal = 0;
                    repUploadingVal *= 60;
                    if (repUploadingVal != (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingPeriod", bkgUploadingOptIndex))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploadingPeriod", bkgUploadingOptIndex, repUploadingVal);
                        batchTypeChanged = true;
                    }

                    repUploadingVal = 0;
                    Int32.TryParse(RepeatFailedUploadingAttempts.Text, out repUploadingVal);
                    if (repUploadingVal < 0 || repUploadingVal > 999)
                        repUploadingVal = 0;
                    if (repUploadingVal != (int)(Double)HtmlPage.Window.Invoke("BackgroundUploadingSettings_getRepeatFailedTaskUploadingAttempts", bkgUploadingOptIndex))
                    {
                        HtmlPage.Window.Invoke("BackgroundUploadingSettings_setRepeatFailedTaskUploadingAttempts", bkgUploadingOptIndex, repUploadingVal);
                        batchTypeChanged = true;
                    }
                }

                //resetting all JavaScript object pointers
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");


                // A confirmed scanner options dialog forces a commit even when no compared field
                // changed, because those options are set outside the comparisons above.
                if (batchTypeChanged || wasOptionsConfirmed)
                    HtmlPage.Window.Invoke("ScanPlugin_CommitBatchTypeChanges", batchTypeIndex);
            }
            catch(Exception exc)
            {
                App.ShowLastScanPluginError(exc, true);
            }

            // These run after the catch, so the dialog closes as confirmed even when a plugin call
            // inside the try failed.
            wasComfirmed = true;
            this.DialogResult = true;
        }

        //"cancel" button and "esc" key processing
        private void cancelButtonClicked(object sender, RoutedEventArgs e) {
            // Only the scan profile needs restoring, because the other groups are written to the
            // plugin only in okButtonClicked; the profile is the part changed directly by the
            // scanner combo and the native options dialog.
            try
            {
                //restoring the scan profile initial settings
                Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                Double scanOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObjIndex);
                Double scanProfileIndex = (Double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanOptIndex);
                HtmlPage.Window.Invoke("ScanProfile_RestoreKeptScanProfile", scanProfileIndex);

                //resetting JavaScript object pointers
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            } 
            catch (Exception exc)
            {
                App.ShowLastScanPluginError(exc, true);
            }
            wasComfirmed = false;
            this.DialogResult = true;
        }

        //background uploading: specify time range button click processing
        private void SpecifyUploadingTimeRange_Click(object sender, RoutedEventArgs e) {
            updateSpecifyUploadingTimeRangeControls();
        }

        //enabling/disabling controls affected by the 'specify time range' flag
        private void updateSpecifyUploadingTimeRangeControls() {
            // The time fields are editable only when the range box is checked, the uploading group
            // is specified and the user is an admin; updateUploadingControls calls this too, so
            // the fields follow the group flag.
            bool enabled = (SpecifyUploadingTimeRange.IsChecked == true && UploadingDontSpecify.IsChecked == true && isAdmin);
            UploadingTimeRangeFromHours.IsEnabled = enabled;
            UploadingTimeRangeFromMinutes.IsEnabled = enabled;
            UploadingTimeRangeTillHours.IsEnabled = enabled;
            UploadingTimeRangeTillMinutes.IsEnabled = enabled;
        }

        //background uploading: repeat failed uploading button click processing
        private void RepeatFailedUploading_Click(object sender, RoutedEventArgs e) {
            updateRepeatFailedUploadingControls();
        }

        //enabling/disabling controls affected by the 'repeat failed uploading' flag
        private void updateRepeatFailedUploadingControls() {
            // Same rule as the time range fields, keyed on the repeat check box.
            bool enabled = (RepeatFailedUploading.IsChecked == true && UploadingDontSpecify.IsChecked == true && isAdmin);
            RepeatFailedUploadingPeriod.IsEnabled = enabled;
            RepeatFailedUploadingAttempts.IsEnabled = enabled;
        }

        //background uploading time range: checking textbox input
        private void UploadingTimeRangeFromHours_TextChanged(object sender, TextChangedEventArgs e) {
            // Empty text is allowed while typing and is saved as 0 by okButtonClicked; any
            // non-number or value outside 0 to 23 is replaced with "0", which raises TextChanged
            // again but then passes the check.
            if (String.IsNullOrEmpty(UploadingTimeRangeFromHours.Text))
                return;

            int val = 0;
            if (!Int32.TryParse(UploadingTimeRangeFromHours.Text, out val) || val < 0 || val > 23) {
                UploadingTimeRangeFromHours.Text = "0";
                return;
            }
        }

        //background uploading time range: checking textbox input
        private void UploadingTimeRangeFromMinutes_TextChanged(object sender, TextChangedEventArgs e) {
            // Minutes accept 0 to 59 and reset to "00", matching the two-digit form Loaded writes.
            if (String.IsNullOrEmpty(UploadingTimeRangeFromMinutes.Text))
                return;

            int val = 0;
            if (!Int32.TryParse(UploadingTimeRangeFromMinutes.Text, out val) || val < 0 || val > 59) {
                UploadingTimeRangeFromMinutes.Text = "00";
                return;
            }
        }

        //background uploading time range: checking textbox input
        private void UploadingTimeRangeTillHours_TextChanged(object sender, TextChangedEventArgs e) {
            // Same hour rule as the start time.
            if (String.IsNullOrEmpty(UploadingTimeRangeTillHours.Text))
                return;

            int val;
            if (!Int32.TryParse(UploadingTimeRangeTillHours.Text, out val) || val < 0 || val > 23) {
                UploadingTimeRangeTillHours.Text = "0";
                return;
            }
        }

        //background uploading time range: checking textbox input
        private void UploadingTimeRangeTillMinutes_TextChanged(object sender, TextChangedEventArgs e) {
            // Same minute rule as the start time.
            if (String.IsNullOrEmpty(UploadingTimeRangeTillMinutes.Text))
                return;

            int val;
            if (!Int32.TryParse(UploadingTimeRangeTillMinutes.Text, out val) || val < 0 || val > 59) {
                UploadingTimeRangeTillMinutes.Text = "00";
                return;
            }
        }

        //background uploading repeat: checking textbox input
        private void RepeatFailedUploadingPeriod_TextChanged(object sender, TextChangedEventArgs e) {
            // The period is limited to 0 to 999 here and again in okButtonClicked before it is
            // multiplied by 60.
            if (String.IsNullOrEmpty(RepeatFailedUploadingPeriod.Text))
                return;

            int val;
            if (!Int32.TryParse(RepeatFailedUploadingPeriod.Text, out val) || val < 0 || val > 999) {
                RepeatFailedUploadingPeriod.Text = "0";
                return;
            }
        }

        //background uploading repeat: checking textbox input
        private void RepeatFailedUploadingAttempts_TextChanged(object sender, TextChangedEventArgs e) {
            // Attempts use the same 0 to 999 range as the period.
            if (String.IsNullOrEmpty(RepeatFailedUploadingAttempts.Text))
                return;

            int val;
            if (!Int32.TryParse(RepeatFailedUploadingAttempts.Text, out val) || val < 0 || val > 999) {
                RepeatFailedUploadingAttempts.Text = "0";
                return;
            }
        }

        /// <summary>
        /// Replacing a non-empty list asks for confirmation first, and the import then runs from
        /// replaceRegParams_Closed only when OK was clicked; an empty list is imported directly.
        /// </summary>
        private void BatchParamsImportButton_Click(object sender, RoutedEventArgs e) {
            if (batchRegParams.Count > 0) {
                MessageBoxChildWindow msgBox = new MessageBoxChildWindow(StringRes.ReplaceRegParams, true, false);
                msgBox.Title = StringRes.ReplaceRegParamsTitle;
                msgBox.Closed += new EventHandler(replaceRegParams_Closed);
                msgBox.Show();
            }
            else
                importRegParams();
        }

        private void replaceRegParams_Closed(object sender, EventArgs e) {
            if (((MessageBoxChildWindow)sender).OkClicked)
                importRegParams();
        }

        /// <summary>
        /// Replaces the batch list with the server parameter list reported by the plugin, keeping
        /// only each name and required flag. The schema text is left unchanged, so any existing
        /// &lt;R:n&gt; tag now refers to whichever imported parameter sits at position n-1, and
        /// updateBatchPropsCheckmarks re-derives the selections from it.
        /// </summary>
        private void importRegParams() {
            // The grid is detached before clearing and reattached afterwards even when a plugin
            // call fails part way, in which case it shows the parameters read so far.
            BatchRegParamGrid.ItemsSource = null;
            batchRegParams.Clear();
            try {
                Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                Double regParamsCount = (Double)HtmlPage.Window.Invoke("BatchType_GetServerRegParamCount", batchTypeObjIndex, 0);

                for (int i = 0; i < regParamsCount; i++)
                    batchRegParams.Add(new RegistrationParameter((String)HtmlPage.Window.Invoke("BatchType_GetServerRegParamName", batchTypeObjIndex, 0, i), (bool)HtmlPage.Window.Invoke("BatchType_GetServerRegParamIsRequired", batchTypeObjIndex, 0, i)));

            } catch(Exception exc)
            {
                App.ShowLastScanPluginError(exc, false);
            }
            BatchRegParamGrid.ItemsSource = batchRegParams;
            updateBatchPropsCheckmarks();
        }

        private void DocumentParamsImportButton_Click(object sender, RoutedEventArgs e) {

        }

        //naming schema parameters: updating the string and the text box
        private void updateSchemaTags(TextBox textBox, bool isChecked, String tag) {
            // Checking inserts the tag at the caret and moves the caret past it, e.g. text "ab"
            // with caret 1 and tag "<D>" becomes "a<D>b" with caret 4. Unchecking removes every
            // occurrence and puts the caret at the end. The text change raises the schema's
            // TextChanged, which recomputes all check marks from the new text.
            String s = textBox.Text;

            if (isChecked) {
                int selStart = textBox.SelectionStart;
                textBox.Text = s.Insert(selStart, tag);
                textBox.SelectionStart = selStart + tag.Length;
            }
            else {
                textBox.Text = s.Replace(tag, "");
                textBox.SelectionStart = textBox.Text.Length;
            }
        }

        //naming schema suffixes: updating the check marks
        private void updateBatchPropsCheckmarks() {
            // Each check mark is true when its tag occurs anywhere in the text, so typing a tag by
            // hand checks its box and deleting it unchecks it.
            String s = BatchPropsNamingSchema.Text;
            BatchPropsSchemaTime.IsChecked = s.IndexOf(itemNamingTimeSuffix) >= 0;
            BatchPropsSchemaDate.IsChecked = s.IndexOf(itemNamingDateSuffix) >= 0;
            BatchPropsSchemaType.IsChecked = s.IndexOf(itemNamingBatchTypeSuffix) >= 0;
            BatchPropsSchemaNumber.IsChecked = s.IndexOf(itemNamingNumberSuffix) >= 0;

            // The parameter list is detached while Selected is updated and then reattached so its
            // check boxes show the new values; parameter i is selected when "<R:i+1>" appears,
            // e.g. "<R:2>" selects the second parameter.
            BatchPropsSchemaParamsList.ItemsSource = null;
            for (int i = 0; i < batchRegParams.Count; i++)
                batchRegParams[i].Selected = s.IndexOf(itemNamingRegParamSuffix(i + 1)) >= 0;
            BatchPropsSchemaParamsList.ItemsSource = batchRegParams;

        }

        //naming schema suffixes: updating the check marks
        private void updateDocPropsCheckmarks() {
            // The document schema has no registration parameter tags, so only its five fixed tags
            // are checked.
            String s = DocPropsNamingSchema.Text;
            DocPropsSchemaBarcode.IsChecked = s.IndexOf(itemNamingBarcodeValueSuffix) >= 0;
            DocPropsSchemaTime.IsChecked = s.IndexOf(itemNamingTimeSuffix) >= 0;
            DocPropsSchemaDate.IsChecked = s.IndexOf(itemNamingDateSuffix) >= 0;
            DocPropsSchemaNumber.IsChecked = s.IndexOf(itemNamingNumberSuffix) >= 0;
            DocPropsSchemaBatch.IsChecked = s.IndexOf(itemNamingBatchNameSuffix) >= 0;
        }

        /// <summary>
        /// Click fires after the check box has toggled, so its new state decides between inserting
        /// and removing the tag.
        /// </summary>
        private void BatchPropsSchemaTime_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(BatchPropsNamingSchema, BatchPropsSchemaTime.IsChecked == true, itemNamingTimeSuffix);
        }
        private void BatchPropsSchemaDate_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(BatchPropsNamingSchema, BatchPropsSchemaDate.IsChecked == true, itemNamingDateSuffix);
        }
        private void BatchPropsSchemaType_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(BatchPropsNamingSchema, BatchPropsSchemaType.IsChecked == true, itemNamingBatchTypeSuffix);
        }
        private void BatchPropsSchemaNumber_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(BatchPropsNamingSchema, BatchPropsSchemaNumber.IsChecked == true, itemNamingNumberSuffix);
        }

        private void DocPropsSchemaBarcode_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaBarcode.IsChecked == true, itemNamingBarcodeValueSuffix);
        }
        private void DocPropsSchemaTime_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaTime.IsChecked == true, itemNamingTimeSuffix);
        }
        private void DocPropsSchemaDate_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaDate.IsChecked == true, itemNamingDateSuffix);
        }
        private void DocPropsSchemaNumber_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaNumber.IsChecked == true, itemNamingNumberSuffix);
        }
        private void DocPropsSchemaBatch_Click(object sender, RoutedEventArgs e) {
            updateSchemaTags(DocPropsNamingSchema, DocPropsSchemaBatch.IsChecked == true, itemNamingBatchNameSuffix);
        }

        /// <summary>
        /// The check box belongs to a row of BatchPropsSchemaParamsList whose DataContext is a
        /// RegistrationParameter; its list position gives the tag number, and -1 (not found) does
        /// nothing.
        /// </summary>
        private void RegParamCheckBox_Click(object sender, RoutedEventArgs e) {
            CheckBox checkBox = (CheckBox)sender;
            int index = findRegParamIndex(checkBox.DataContext);
            if (index >= 0)
                updateSchemaTags(BatchPropsNamingSchema, checkBox.IsChecked == true, itemNamingRegParamSuffix(index + 1));
        }

        /// <summary>
        /// The comparison is on object references, so it finds the exact instance bound to the row
        /// even if two parameters share a name.
        /// </summary>
        private int findRegParamIndex(object param) {
            for (int i = 0; i < batchRegParams.Count; i++)
                if (batchRegParams[i] == param)
                    return i;
            return -1;
        }

        /// <summary>
        /// Tags are one-based: position 0 gives "&lt;R:1&gt;", which BatchParamsDeleteButton_Click
        /// relies on when renumbering.
        /// </summary>
        private String itemNamingRegParamSuffix(int index) {
            return "<R:" + index.ToString() + ">";
        }

        private void BatchPropsNamingSchema_TextChanged(object sender, TextChangedEventArgs e) {
            updateBatchPropsCheckmarks();
        }

        private void DocPropsNamingSchema_TextChanged(object sender, TextChangedEventArgs e) {
            updateDocPropsCheckmarks();
        }

        /// <summary>
        /// Combo index + 1 is the stored separation type: 2 shows the every-N panel, 3 the barcode
        /// panel and 4 the empty-page detection panel, while type 1 and index -1 show none of them.
        /// </summary>
        private void DocPropsCreateDocTypeCombo_SelectionChanged(object sender, SelectionChangedEventArgs e) {
            int selectedIndex = DocPropsCreateDocTypeCombo.SelectedIndex;
            DocPropsCreateDocTypeBarcode.Visibility = selectedIndex + 1 == 3 ? Visibility.Visible : Visibility.Collapsed;
            DocPropsCreateDocTypeEveryN.Visibility = selectedIndex + 1 == 2 ? Visibility.Visible : Visibility.Collapsed;
            DocPropsEmptyDetection.Visibility = selectedIndex + 1 == 4 ? Visibility.Visible : Visibility.Collapsed;
        }

        /// <summary>
        /// Unchecking clears the selection so the type saves as 0; checking with no type selected
        /// picks the first item, which saves as 1.
        /// </summary>
        private void DocPropsCreateDoc_Click(object sender, RoutedEventArgs e) {
            if (DocPropsCreateDoc.IsChecked == false)
                DocPropsCreateDocTypeCombo.SelectedIndex = -1;
            else if (DocPropsCreateDocTypeCombo.SelectedIndex == -1)
                DocPropsCreateDocTypeCombo.SelectedIndex = 0;
            updateDocPropsCreateDocTypeCombo();
        }

        //updates 'doc props create document' combo box accordingly with relevant controls state 
        private void updateDocPropsCreateDocTypeCombo() {
            DocPropsCreateDocTypeCombo.IsEnabled = DocumentPropsDontSpecify.IsChecked == true && DocPropsCreateDoc.IsChecked == true && isAdmin;
        }

        //trimming illegal characters
        private void DocPropsPagesInDocument_TextChanged(object sender, TextChangedEventArgs e) {
            // Walks backwards so removing a character does not shift the indexes still to be
            // checked, and moves the caret back one for each removed character before it; e.g.
            // "1a2" with caret 3 becomes "12" with caret 2.
            String s = DocPropsPagesInDocument.Text;
            int selStart = DocPropsPagesInDocument.SelectionStart;
            for (int i = s.Length - 1; i >= 0; i--)
                if (s[i] < '0' || s[i] > '9') {
                    s = s.Remove(i, 1);
                    if (selStart > i)
                        selStart--;
                }

            // Assigning the text raises TextChanged again, but on that pass the text has only
            // digits, so nothing more is removed.
            DocPropsPagesInDocument.Text = s;
            DocPropsPagesInDocument.SelectionStart = selStart;
        }

        private void DocPropsBarcodeValueCheck_Click(object sender, RoutedEventArgs e) {
            updateBarcodeValueEdit();
        }

        //updates 'doc props barcode value' edit box enability accordingly with the relevant controls state 
        private void updateBarcodeValueEdit() {
            DocPropsBarcodeValue.IsEnabled = DocumentPropsDontSpecify.IsChecked == true && DocPropsBarcodeValueCheck.IsChecked == true && isAdmin;
        }

        private void DocPropsDeleteSeparator_Click(object sender, RoutedEventArgs e) {
            // The two boxes are kept equal because both stand for the single DeleteSeparationPages
            // setting.
            DocPropsDeleteEmptySeparator.IsChecked = DocPropsDeleteSeparator.IsChecked;
        }
        private void DocPropsDeleteEmptySeparator_Click(object sender, RoutedEventArgs e) {
            DocPropsDeleteSeparator.IsChecked = DocPropsDeleteEmptySeparator.IsChecked;
        }

        //empty page detection options button handler
        private void EmptyPageDetectionOptionsButton_Click(object sender, RoutedEventArgs e) {
            // The shared options object is passed without checking a result here; okButtonClicked
            // later reads whatever values it holds.
            EmptyPageDetectionOptionsChildWindow emptyPageDetectOptWnd = new EmptyPageDetectionOptionsChildWindow(emptyPageDetectionOptions);
            emptyPageDetectOptWnd.Show();
        }

        //scanner combo box selection changed
        private void ScannerCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // The body runs only when the selection differs from the last accepted index, which
            // also keeps the reset in the catch, setting SelectedIndex back to scannerIndex, from
            // running it again.
            if (scannerIndex != ScannerCombo.SelectedIndex)
            {
                if (ScannerCombo.SelectedIndex >= 0)
                {
                    try
                    {
                        // The source is initialised and its index written to the batch type's scan
                        // profile before its capabilities are read.
                        Double scanSrcObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", ScannerCombo.SelectedIndex);
                        HtmlPage.Window.Invoke("ScanningSource_Init", scanSrcObjIndex);

                        Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                        Double scanOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObjIndex);
                        Double scanProfileIndex = (Double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanOptIndex);
                        HtmlPage.Window.Invoke("ScanProfile_setScanSourceIndex", scanProfileIndex, ScannerCombo.SelectedIndex);

                        isNativeInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsNativeScannerInterfaceAllowed", scanSrcObjIndex);
                        isTORLATIXInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsTORLATIXScannerInterfaceAllowed", scanSrcObjIndex);
                        isNativeSilentInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsNativeScannerSilentInterfaceAllowed", scanSrcObjIndex);

                        //setting UI config types sutable for the scaner
                        if (NativeButton.IsChecked == true)
                        {
                            if (!isNativeInterfaceAllowed)
                            {
                                NativeButton.IsChecked = false;
                                ApplicationButton.IsChecked = true;
                            }
                            else if (ShowBefore.IsChecked != true && !isNativeSilentInterfaceAllowed)
                            {
                                ShowBefore.IsChecked = true;
                            }
                        }
                        else if (ApplicationButton.IsChecked == true)
                        {
                            if (!isTORLATIXInterfaceAllowed)
                            {
                                NativeButton.IsChecked = true;
                                ApplicationButton.IsChecked = false;
                                ShowBefore.IsChecked = true;
                            }
                        }
                        else if (isTORLATIXInterfaceAllowed)
                        {
                            ApplicationButton.IsChecked = true;
                        }
                        else
                        {
                            NativeButton.IsChecked = true;
                        }

                        // Set only after every call succeeded, so a failure keeps the previously
                        // accepted index.
                        scannerIndex = ScannerCombo.SelectedIndex;
                    }
                    catch (Exception exc)
                    {
                        // a crutch for empty exception "Error HRESULT E_FAIL has been returned from a call to a COM component" on IE. The same code works fine in Chrome.
                        ScannerCombo.IsDropDownOpen = false;


                        // The previous selection is put back; since scannerIndex then equals
                        // SelectedIndex, the handler run for that change returns at once.
                        App.ShowLastScanPluginError(exc, false);
                        ScannerCombo.SelectedIndex = scannerIndex;
                    }

                }
                else
                {
                    // A cleared selection drops all capabilities, which disables both interface
                    // buttons and the options controls.
                    scannerIndex = -1;
                    isNativeInterfaceAllowed = false;
                    isTORLATIXInterfaceAllowed = false;
                    isNativeSilentInterfaceAllowed = false;
                }

                updateScanSettingsControls();
            }
        }

        //enabling/disabling controls affected by the 'scan dont specify' flag
        private void updateScanSettingsControls() {
            // All four controls need an admin, a specified scanning group and a selected scanner;
            // the options button and ShowBefore also need uiControlVisible, which is true with the
            // application interface or a scanner that allows silent native scanning.
            bool enabled = (isAdmin && ScanningDontSpecify.IsChecked == true);

            NativeButton.IsEnabled = enabled && isNativeInterfaceAllowed && scannerIndex >= 0;
            ApplicationButton.IsEnabled = enabled && isTORLATIXInterfaceAllowed && scannerIndex >= 0;
            bool uiControlVisible = ApplicationButton.IsChecked == true || isNativeSilentInterfaceAllowed;
            ScanOptions.IsEnabled = enabled && uiControlVisible && scannerIndex >= 0;
            ShowBefore.IsEnabled = enabled && uiControlVisible && scannerIndex >= 0;

            // When neither holds, ShowBefore is forced on while staying disabled, so a native
            // interface on a scanner without silent mode keeps the show-before option set.
            if (!uiControlVisible && ShowBefore.IsChecked == false)
                ShowBefore.IsChecked = true;
        }

        private void NativeButton_Checked(object sender, RoutedEventArgs e) {
            updateScanSettingsControls();
        }

        private void ApplicationButton_Checked(object sender, RoutedEventArgs e) {
            updateScanSettingsControls();
        }

        private void ScanOptions_Click(object sender, RoutedEventArgs e)
        {
            // The application interface uses ScannerSettingsChildWindow, whose result arrives in
            // settingsWindowClosed; the native path opens the plugin's dialog on the profile and
            // counts it as confirmed as soon as the call returns.
            try
            {
                if(ApplicationButton.IsChecked == true)
                {
                    ScannerSettingsChildWindow childwnd = new ScannerSettingsChildWindow(ShowBefore.IsChecked == true, batchTypeIndex);
                    childwnd.Closed += new EventHandler(settingsWindowClosed);
                    childwnd.Show();
                }
                else
                {
                    Double batchTypeObjIndex = (Double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                    Double scanOptIndex = (Double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObjIndex);
                    Double scanProfileIndex = (Double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanOptIndex);
                    HtmlPage.Window.Invoke("ScanProfile_ShowNativeScanDialog", scanProfileIndex);
                    wasOptionsConfirmed = true;
                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                }

            } catch (Exception exc)
            {
                App.ShowLastScanPluginError(exc, true);
            }
        }

        //scanner settings window close event handler
        private void settingsWindowClosed(object sender, EventArgs e) {
            ScannerSettingsChildWindow wnd = (ScannerSettingsChildWindow)sender;
            //updating 'show dialog' checkbox accordingly with the new setting
            if (wnd.WasComfirmed) {
                wasOptionsConfirmed = true;
                ShowBefore.IsChecked = wnd.ShowBeforeScanning;
            }
        }

        //scanning options 'dont specify' button click handler
        private void ScanningDontSpecify_Click(object sender, RoutedEventArgs e) {
            updateScanningControls();
        }

        //enables/disables controls according with the 'dont specify' option state
        private void updateScanningControls()
        {
            bool enabled = (isAdmin && ScanningDontSpecify.IsChecked == true);
            // The specify box stays editable for admins whatever its own state, while the other
            // controls follow it; updateScanSettingsControls then applies the scanner-specific
            // rules.
            ScanningDontSpecify.IsEnabled = isAdmin;
            ScanningForbidChanges.IsEnabled = enabled;
            ScannerCombo.IsEnabled = enabled;

            updateScanSettingsControls();
        }

        //'batch type props dont specify' button click handler
        private void BatchPropsDontSpecify_Click(object sender, RoutedEventArgs e) {
            updateBatchPropsControls();
        }

        //updates the controls enability accordingly with the 'batch type props dont specify' flag
        private void updateBatchPropsControls() {
            // Same rule as the other groups: controls are enabled only for an admin and only while
            // the group specifies its own values.
            bool enabled = (BatchPropsDontSpecify.IsChecked == true && isAdmin);
            BatchPropsDontSpecify.IsEnabled = isAdmin;
            BatchPropsForbidChanges.IsEnabled = enabled;
            BatchPropsPriority.IsEnabled = enabled;
            BatchPropsNamingSchema.IsEnabled = enabled;
            BatchPropsSchemaTime.IsEnabled = enabled;
            BatchPropsSchemaDate.IsEnabled = enabled;
            BatchPropsSchemaType.IsEnabled = enabled;
            BatchPropsSchemaNumber.IsEnabled = enabled;
            BatchPropsSchemaParamsList.IsEnabled = enabled;
        }

        //'document props dont specify' button click handler
        private void DocumentPropsDontSpecify_Click(object sender, RoutedEventArgs e) {
            updateDocumentPropsControls();
        }

        //updates the controls enability according withthe 'document props dont specify' flag
        private void updateDocumentPropsControls() {
            // After the group-wide rule, it re-evaluates the two controls that also depend on a
            // second check box.
            bool enabled = (DocumentPropsDontSpecify.IsChecked == true && isAdmin);
            DocumentPropsDontSpecify.IsEnabled = isAdmin;
            DocumentPropsForbidChanges.IsEnabled = enabled;
            DocPropsCreateDoc.IsEnabled = enabled;
            DocPropsBarcodeType.IsEnabled = enabled;
            DocPropsBarcodeValueCheck.IsEnabled = enabled;
            DocPropsBarcodeValue.IsEnabled = enabled;
            DocPropsDeleteSeparator.IsEnabled = enabled;
            DocPropsPagesInDocument.IsEnabled = enabled;
            DocPropsDeleteEmptySeparator.IsEnabled = enabled;
            EmptyPageDetectionOptionsButton.IsEnabled = enabled;
            DocPropsNamingSchema.IsEnabled = enabled;
            DocPropsSchemaBarcode.IsEnabled = enabled;
            DocPropsSchemaNumber.IsEnabled = enabled;
            DocPropsSchemaDate.IsEnabled = enabled;
            DocPropsSchemaTime.IsEnabled = enabled;
            DocPropsSchemaBatch.IsEnabled = enabled;

            updateDocPropsCreateDocTypeCombo();
            updateBarcodeValueEdit();
        }

        private void RegParamsDontSpecify_Click(object sender, RoutedEventArgs e) {
            updateRegParamsControls();
        }

        //updates the controls enability according withthe 'reg params dont specify' flag
        private void updateRegParamsControls() {
            // The registration parameter tab control is enabled or disabled as one unit rather
            // than control by control.
            bool enabled = (RegParamsDontSpecify.IsChecked == true && isAdmin);
            RegParamsDontSpecify.IsEnabled = isAdmin;
            RegParamsForbidChanges.IsEnabled = enabled;
            RegParamsTabControl.IsEnabled = enabled;

        }

        private void UploadingDontSpecify_Click(object sender, RoutedEventArgs e) {
            updateUploadingControls();
        }

        //updating controls enability according with the background uploading 'dont specify' flag
        private void updateUploadingControls() {
            // It also refreshes the time range and repeat fields, which depend on this group flag
            // as well as on their own check boxes.
            bool enabled = (UploadingDontSpecify.IsChecked == true && isAdmin);
            UploadingDontSpecify.IsEnabled = isAdmin;
            UploadingForbidChanges.IsEnabled = enabled;
            UploadingDeleteBatches.IsEnabled = enabled;
            SpecifyUploadingTimeRange.IsEnabled = enabled;
            RepeatFailedUploading.IsEnabled = enabled;

            updateSpecifyUploadingTimeRangeControls();
            updateRepeatFailedUploadingControls();
        }

        //registration parameters grid selction changed
        private void BatchRegParamGrid_SelectionChanged(object sender, SelectionChangedEventArgs e) {
            // Edit and delete need a selected row; SelectedIndex is -1 when the grid is empty or
            // has just been rebound.
            bool enabled = BatchRegParamGrid.SelectedIndex >= 0;
            BatchParamsEditButton.IsEnabled = enabled;
            BatchParamsDeleteButton.IsEnabled = enabled;
        }

        //adding a new registration parameter
        private void BatchParamsAddButton_Click(object sender, RoutedEventArgs e) {
            // -1 is passed for a new parameter; updateRegParamList treats a negative Index as an
            // addition and selects the last row.
            RegParamChildWindow wnd = new RegParamChildWindow(batchRegParams, -1);
            wnd.Closed += new EventHandler(updateRegParamList);
            wnd.Show();
        }

        //editing the selected registration parameter
        private void BatchParamsEditButton_Click(object sender, RoutedEventArgs e) {
            // The window receives the list itself and the row index; updateRegParamList rebinds
            // the grid once it closes confirmed.
            int index = BatchRegParamGrid.SelectedIndex;
            if (index >= 0) {
                RegParamChildWindow wnd = new RegParamChildWindow(batchRegParams, index);
                wnd.Closed += new EventHandler(updateRegParamList);
                wnd.Show();
            }
        }

        //removing the selected registration parameter
        private void BatchParamsDeleteButton_Click(object sender, RoutedEventArgs e) {
            int index = BatchRegParamGrid.SelectedIndex;
            if (index >= 0) {
                // The removed parameter's tag "<R:index+1>" leaves the schema and the tags of later
                // parameters are renumbered down by one. The grid is detached and reattached so it
                // drops the removed row, and the checkmarks are rebuilt because tag numbers shift
                // with positions.
                String schema = BatchPropsNamingSchema.Text.Replace(itemNamingRegParamSuffix(index + 1), "");
                // Renumbering in ascending order avoids collisions: with three parameters and the
                // first deleted, "<R:1>" is removed, then "<R:2>" becomes "<R:1>" and "<R:3>"
                // becomes "<R:2>".
                for (int j = index + 1; j < batchRegParams.Count; j++)
                    schema = schema.Replace(itemNamingRegParamSuffix(j + 1), itemNamingRegParamSuffix(j));
                BatchPropsNamingSchema.Text = schema;
                BatchRegParamGrid.ItemsSource = null;
                batchRegParams.RemoveAt(index);
                BatchRegParamGrid.ItemsSource = batchRegParams;
                updateBatchPropsCheckmarks();
            }
        }

        //registration parameters grid selction changed
        private void DocumentRegParamGrid_SelectionChanged(object sender, SelectionChangedEventArgs e) {
            bool enabled = DocumentRegParamGrid.SelectedIndex >= 0;
            DocumentParamsEditButton.IsEnabled = enabled;
            DocumentParamsDeleteButton.IsEnabled = enabled;

        }

        //adding a new registration parameter
        private void DocumentParamsAddButton_Click(object sender, RoutedEventArgs e) {
            RegParamChildWindow wnd = new RegParamChildWindow(docRegParams, -1);
            wnd.Closed += new EventHandler(updateRegParamList);
            wnd.Show();
        }

        //editing the selected registration parameter
        private void DocumentParamsEditButton_Click(object sender, RoutedEventArgs e) {
            int index = DocumentRegParamGrid.SelectedIndex;
            if (index >= 0) {
                RegParamChildWindow wnd = new RegParamChildWindow(docRegParams, index);
                wnd.Closed += new EventHandler(updateRegParamList);
                wnd.Show();
            }
        }

        //removing the selected registration parameter
        private void DocumentParamsDeleteButton_Click(object sender, RoutedEventArgs e) {
            // Document parameters have no schema tags, so deleting one only rebinds the grid.
            int index = DocumentRegParamGrid.SelectedIndex;
            if (index >= 0) {
                DocumentRegParamGrid.ItemsSource = null;
                docRegParams.RemoveAt(index);
                DocumentRegParamGrid.ItemsSource = docRegParams;
            }
        }

        //editing registration parameter window close handler
        private void updateRegParamList(object sender, EventArgs e) {
            // Shared close handler for both lists: it picks the grid by comparing the window's
            // RegParams with each list by reference, rebinds to show the changes, and selects the
            // edited row or, for a negative Index, the last row. Only the batch branch recomputes
            // check marks, since only batch parameters have schema tags; an unconfirmed window
            // leaves both grids alone.
            RegParamChildWindow senderWnd = (RegParamChildWindow)sender;
            if (senderWnd.WasComfirmed) {

                if (senderWnd.RegParams == batchRegParams) {
                    //forcing the grid to update the list of items
                    BatchRegParamGrid.ItemsSource = null;
                    BatchRegParamGrid.ItemsSource = batchRegParams;
                    BatchRegParamGrid.SelectedIndex = senderWnd.Index >= 0 ? senderWnd.Index : batchRegParams.Count - 1;
                    updateBatchPropsCheckmarks();
                }
                else {
                    DocumentRegParamGrid.ItemsSource = null;
                    DocumentRegParamGrid.ItemsSource = docRegParams;
                    DocumentRegParamGrid.SelectedIndex = senderWnd.Index >= 0 ? senderWnd.Index : docRegParams.Count - 1;
                }
            }
        }
    }
}
