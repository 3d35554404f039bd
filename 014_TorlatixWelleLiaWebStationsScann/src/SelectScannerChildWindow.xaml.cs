/*
 * Lets the user pick a scanner and scanner interface for one batch type. It reads and writes the
 * batch type's scan profile through JavaScript functions of the page's scan plugin, called with
 * HtmlPage.Window.Invoke. Each step asks the plugin for numeric handles in the order batch type,
 * scanning options, scan profile, uses them, then calls ScanPlugin_ReleaseObjects. On load the
 * profile is kept as a snapshot; okButtonClicked writes changed settings, drops the snapshot and
 * may commit the batch type, while cancelButtonClicked restores the snapshot. scannerSelected
 * stores which interfaces the chosen source allows, and updateControls enables controls from those
 * flags.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning {
    public partial class SelectScannerChildWindow : ChildWindow
    {
        /// <summary>
        /// Set true only by okButtonClicked. Both buttons set DialogResult to true, so this is what
        /// tells callers whether the choice was confirmed.
        /// </summary>
        private bool wasComfirmed = false;
        public bool WasComfirmed {
            get { return wasComfirmed; }
        }

        private int batchTypeIndex = -1;
        /// <summary>
        /// scannerIndex and initScannerIndex are plugin source indices, one more than the combo
        /// index; -1 means no scanner is selected.
        /// </summary>
        private int scannerIndex = -1;
        private int initScannerIndex = -1;
        private bool isNativeInterfaceAllowed = false;
        private bool isTORLATIXInterfaceAllowed = false;
        private bool isNativeSilentInterfaceAllowed = false;
        /// <summary>
        /// Set when an options dialog was confirmed, so okButtonClicked commits the batch type even
        /// if nothing in this window changed.
        /// </summary>
        private bool wasOptionsConfirmed = false;
        private bool scannerSettingsEnabled = true;

        public SelectScannerChildWindow(int _batchTypeIndex, bool _scannerSettingsEnabled = true) {
            batchTypeIndex = _batchTypeIndex;
            scannerSettingsEnabled = _scannerSettingsEnabled;
            InitializeComponent();

            Loaded += new RoutedEventHandler(SelectScannerChildWindow_Loaded);
        }

        void SelectScannerChildWindow_Loaded(object sender, RoutedEventArgs e) {
            try {
                // The plugin returns numbers as doubles, so handles are kept as double and counts
                // and indices are cast.
                double batchTypeHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                double scanningOptionsHandle = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeHandle);
                double scannerCount = (double)HtmlPage.Window.Invoke("ScanPlugin_getScannerCount", batchTypeHandle);
                // Sources start at plugin index 1, so combo item i - 1 is source i: a count of 3
                // adds sources 1 and 2.
                for (int i = 1; i < scannerCount; i++) {
                    double scanningSourceHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", i);
                    ScannerCombo.Items.Add((string)HtmlPage.Window.Invoke("ScanningSource_getName", scanningSourceHandle));
                }

                double scanProfileHandle = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsHandle);
                // Keeps a copy of the profile so cancelButtonClicked can restore it and
                // okButtonClicked can drop it.
                HtmlPage.Window.Invoke("ScanProfile_KeepScanProfile", scanProfileHandle);

                bool isNative = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", scanProfileHandle);
                NativeButton.IsChecked = isNative;
                ApplicationButton.IsChecked = !isNative;
                ShowBefore.IsChecked = (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", scanProfileHandle);

                initScannerIndex =  (int)(double)HtmlPage.Window.Invoke("ScanProfile_getScanSourceIndex", scanProfileHandle);
                // A saved index of 2 selects combo item 1, and a saved index of 0 or less leaves
                // nothing selected. Setting a new index raises scannerSelected, which loads the
                // interface flags for that source.
                ScannerCombo.SelectedIndex = (initScannerIndex < 0) ? -1 : initScannerIndex - 1;

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex) {
                // On a plugin error the window still opens, with whatever was read before the
                // failure.
                App.ShowLastScanPluginError(ex);
            }

            // With settings disabled the interface controls are hidden and updateControls is
            // skipped, leaving only the scanner choice.
            if (!scannerSettingsEnabled) {
                NativeButton.Visibility = Visibility.Collapsed;
                ApplicationButton.Visibility = Visibility.Collapsed;
                ScanOptions.Visibility = Visibility.Collapsed;
                ShowBefore.Visibility = Visibility.Collapsed;
                return;
            }

            updateControls();
        }

        private void scannerSelected(object sender, SelectionChangedEventArgs e) {
            // Skips the work when the source is already current. This also stops the rollback in
            // the catch block below from running the plugin calls again.
            if (scannerIndex == ScannerCombo.SelectedIndex + 1) {
                return;
            }

            if (ScannerCombo.SelectedIndex >= 0) {
                try {
                    double scanningSourceHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", ScannerCombo.SelectedIndex + 1);
                    // Initialises the chosen source and stores its index in the profile before the
                    // source's allowed interfaces are read.
                    HtmlPage.Window.Invoke("ScanningSource_Init", scanningSourceHandle);

                    double batchTypeHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                    double scanningOptionsHandle = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeHandle);
                    double scanProfileHandle = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsHandle);
                    HtmlPage.Window.Invoke("ScanProfile_setScanSourceIndex", scanProfileHandle, ScannerCombo.SelectedIndex + 1);

                    isNativeInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsNativeScannerInterfaceAllowed", scanningSourceHandle);
                    isTORLATIXInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsTORLATIXScannerInterfaceAllowed", scanningSourceHandle);
                    isNativeSilentInterfaceAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsNativeScannerSilentInterfaceAllowed", scanningSourceHandle);

                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                    // Keeps the checked interface valid for the new source. If native is checked
                    // but not allowed, it switches to the application interface. If native is
                    // allowed but silent scanning is not, ShowBefore is forced on. A disallowed
                    // application interface switches to native with ShowBefore checked. If neither
                    // is checked, the application interface is preferred when allowed.
                    if (NativeButton.IsChecked == true) {
                        if (!isNativeInterfaceAllowed) {
                            NativeButton.IsChecked = false;
                            ApplicationButton.IsChecked = true;
                        }
                        else {
                            if (ShowBefore.IsChecked != true && !isNativeSilentInterfaceAllowed) {
                                ShowBefore.IsChecked = true;
                            }
                        }
                    }
                    else if (ApplicationButton.IsChecked == true) {
                        if (!isTORLATIXInterfaceAllowed) {
                            NativeButton.IsChecked = true;
                            ApplicationButton.IsChecked = false;
                            ShowBefore.IsChecked = true;
                        }
                    }
                    else if (isTORLATIXInterfaceAllowed) {
                        ApplicationButton.IsChecked = true;
                    }
                    else {
                        NativeButton.IsChecked = true;
                    }

                    // Recorded only after every plugin call succeeds, so a failure keeps the
                    // previous index.
                    scannerIndex = ScannerCombo.SelectedIndex + 1;
                }
                catch (Exception ex) {
                    ScannerCombo.IsDropDownOpen = false;
                    App.ShowLastScanPluginError(ex, false);
                    // Reselects the last working source, or clears the selection if none was set.
                    ScannerCombo.SelectedIndex = (scannerIndex < 0) ? -1 : scannerIndex - 1;
                }
            }
            else {
                // With no selection, updateControls disables every interface control.
                scannerIndex = -1;
                isNativeInterfaceAllowed = false;;
                isTORLATIXInterfaceAllowed = false;
                isNativeSilentInterfaceAllowed = false;
            }

            updateControls();

        }

        private void okButtonClicked(object sender, RoutedEventArgs e) {
            if (ScannerCombo.SelectedIndex == -1) {
                MessageBoxChildWindow msgWindow = new MessageBoxChildWindow(StringRes.SelectScannerPromt, false, false);
                msgWindow.Show();
                return;
            }

            // Both values are plugin indices, so returning to the scanner shown at load counts as
            // no change.
            bool wasSelectionChanged = (initScannerIndex != scannerIndex);

            try
            {
                double batchTypeHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                double scanningOptionsHandle = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeHandle);
                double scanProfileHandle = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsHandle);

                if (scannerSettingsEnabled) {
                    bool useNative = NativeButton.IsChecked == true;
                    // Profile values are written only when they differ, and each write marks the
                    // batch type for commit.
                    if (useNative != (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", scanProfileHandle)) {
                        HtmlPage.Window.Invoke("ScanProfile_setUseNativeScannerInterface", scanProfileHandle, useNative);
                        wasSelectionChanged = true;
                    }

                    bool showBeforeScanning = ShowBefore.IsChecked == true;
                    if (showBeforeScanning != (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", scanProfileHandle)) {
                        HtmlPage.Window.Invoke("ScanProfile_setShowOptionsBeforeScanning", scanProfileHandle, showBeforeScanning);
                        wasSelectionChanged = true;
                    }
                }

                // Discards the snapshot taken on load, so the changes made here are kept.
                HtmlPage.Window.Invoke("ScanProfile_ResetKeptScanProfile", scanProfileHandle);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                // The commit runs only when the source, an interface option or an options dialog
                // changed something.
                if (wasSelectionChanged || wasOptionsConfirmed) {
                    HtmlPage.Window.Invoke("ScanPlugin_CommitBatchTypeChanges", batchTypeIndex);
                }
            }
            catch (Exception ex) {
                App.ShowLastScanPluginError(ex);
            }

            // An error above is shown, but the window still closes as confirmed.
            wasComfirmed = true;
            this.DialogResult = true;

        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e) {
            try {
                double batchTypeHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                double scanningOptionsHandle = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeHandle);
                double scanProfileHandle = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsHandle);
                // Puts back the profile kept on load, undoing changes made since then, including
                // the source index written by scannerSelected.
                HtmlPage.Window.Invoke("ScanProfile_RestoreKeptScanProfile", scanProfileHandle);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex) {
                App.ShowLastScanPluginError(ex);
            }

            wasComfirmed = false;
            this.DialogResult = true;
        }

        private void interfaceCheck(object sender, RoutedEventArgs e) {
            updateControls();
        }

        private void optionsClicked(object sender, RoutedEventArgs e) {
            try {
                // The application interface uses this program's settings window. Otherwise the
                // plugin shows the scanner's own dialog, and options are marked confirmed once
                // that call returns.
                if (ApplicationButton.IsChecked == true) {
                    ScannerSettingsChildWindow w = new ScannerSettingsChildWindow(ShowBefore.IsChecked == true, batchTypeIndex);
                    w.Closed += new EventHandler(settingsWindowClosed);
                    w.Show();
                }
                else {
                    double batchTypeHandle = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
                    double scanningOptionsHandle = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeHandle);
                    double scanProfileHandle = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsHandle);
                    HtmlPage.Window.Invoke("ScanProfile_ShowNativeScanDialog", scanProfileHandle);

                    wasOptionsConfirmed = true;
                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                }
            }
            catch (Exception ex) {
                App.ShowLastScanPluginError(ex);
            }
        }

        private void settingsWindowClosed(object sender, EventArgs e) {
            ScannerSettingsChildWindow w = (ScannerSettingsChildWindow)sender;
            // Only a confirmed settings window marks options as confirmed and copies its
            // show-before choice back.
            if (w.WasComfirmed) {
                wasOptionsConfirmed = true;
                ShowBefore.IsChecked = w.ShowBeforeScanning;
            }
        }

        private void updateControls() {
            if (!scannerSettingsEnabled) {
                return;
            }
            
            // Each interface can be picked only when a source is selected and allows it.
            NativeButton.IsEnabled = isNativeInterfaceAllowed && !(scannerIndex < 0);
            ApplicationButton.IsEnabled = isTORLATIXInterfaceAllowed && !(scannerIndex < 0);

            // Options are available for the application interface, or for native when the source
            // allows silent scanning. Otherwise ShowBefore is disabled and forced on: for example,
            // native on a source without silent support disables both and checks ShowBefore.
            bool optionsAllowed = (ApplicationButton.IsChecked == true) || isNativeSilentInterfaceAllowed;
            ScanOptions.IsEnabled = optionsAllowed && !(scannerIndex < 0);

            ShowBefore.IsEnabled = optionsAllowed && !(scannerIndex < 0);
            if (!optionsAllowed && ShowBefore.IsChecked == false) {
                ShowBefore.IsChecked = true;
            }
        }
    }
}
