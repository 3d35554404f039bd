/*
 * Builds a scanner settings dialog whose choices are read from and written back to page script
 * through HtmlPage.Window.Invoke. The constructor fetches the scan profile and scanning source,
 * fills each combo with the codes the source reports, and then loads the profile's current values.
 * OK writes every value back to the profile and closes the dialog. A preview pane draws the
 * source's full area scaled into previewCanvas and shows the scan rectangle as a frame that can be
 * dragged and resized, keeping scanRect, the paper combo and the size description in step. A
 * preview scan runs asynchronously: a 200 ms timer polls the profile while isScanning is set, and
 * the plugin's ScanComplete event ends the run.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using System.IO;
using System.IO.IsolatedStorage;
using System.Windows.Resources;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class ScannerSettingsChildWindow : ChildWindow
	{
		/// <summary>
		/// Set to true only when OK passes validation and the settings have been sent to the
		/// profile, so callers can tell OK from Cancel; both buttons set DialogResult to true.
		/// </summary>
		private bool wasComfirmed = false;

		public bool WasComfirmed
		{
			get	{ return wasComfirmed;}
		}
		
		/// <summary>
		/// Comes from the source; the duplex checkbox is enabled only when this flag and the ADF
		/// checkbox are both true.
		/// </summary>
		bool isDuplexAllowed = false;
		/// <summary>
		/// Suppresses paperSelected while code sets PaperCombo.SelectedIndex, so a programmatic
		/// selection neither opens the custom-size dialog nor resets scanRect to a named paper
		/// size.
		/// </summary>
		bool skipPaperSizeChangedReaction = false;
		/// <summary>
		/// Starts from the constructor argument and is replaced with the ShowBefore checkbox state
		/// on OK.
		/// </summary>
		bool showBeforeScanning = true;

		public bool ShowBeforeScanning
		{
			get { return showBeforeScanning; }
		}

		/// <summary>
		/// Set when the source lists the custom paper size; it enables Preview and gates all
		/// drawing in updatePreview and updateSelectionFrame.
		/// </summary>
		bool isPreviewAllowed = false;
		/// <summary>
		/// True from the start of a preview scan until ScanComplete arrives; meanwhile OK, Cancel
		/// and close stay disabled and the poll timer keeps restarting.
		/// </summary>
		bool isScanning = false;

		/// <summary>
		/// Codes exchanged with the page script. Each array below is allocated with room for the
		/// codes this dialog can name and is trimmed in the constructor to the count the source
		/// reports, so a combo's SelectedIndex indexes its array directly.
		/// </summary>
		private const int defaultBrightness = 0;
		private const int autoBrightness = 1;
		private const int manualBrightness = 2;
		private int[] brightnessModes = new int[3];

		private const int rotationNone = 0;
		private const int rotation90 = 90;
		private const int rotation180 = 180;
		private const int rotation270 = 270;
		private int[] rotationAngles = new int[4];

		private const int dropoutColorRed = 0;
		private const int dropoutColorGreen = 1;
		private const int dropoutColorBlue = 2;
		private const int dropoutColorNone = 3;
		private int[] dropoutColors = new int[4];

		private const int colorBW = 0;
		private const int colorGray = 1;
		private const int colorRGB = 2;
		private const int colorDefault = 3;
		private int[] colorModes = new int[4];

		private const int compressionNone = 0;
		private const int compressionGroup3 = 1;
		private const int compressionGroup4 = 2;
		private const int compressionJpeg = 3;
		/// <summary>
		/// One row per entry in colorModes: column 0 holds how many compression types the source
		/// offers for that color mode, and columns 1..n hold those types. For example, the row {2,
		/// 0, 3, 0, 0} means two types, compressionNone and compressionJpeg.
		/// </summary>
		private int[,] compressionModes = new int[4, 5];

		private const int resolutionDefault = 0;
		private const int resolutionLow = 200;
		private const int resolutionNormal = 300;
		private const int resolutionHigh = 600;
		private int[] resolutions = new int[4];

		/// <summary>
		/// paperSizeSelect is not a source type. It is a marker inserted after paperSizeCustom in
		/// paperSizeTypes to give the combo an entry that opens CustomPaperSizeChildWindow.
		/// paperSizeDefault maps to the source's full area.
		/// </summary>
		private const int paperSizeSelect = 0;
		private const int paperSizeDefault = 1;
		private const int paperSizeCustom = 65535;

		private const int paperSizeA0 = 12;
		private const int paperSizeA1 = 13;
		private const int paperSizeA2 = 14;
		private const int paperSizeA3 = 15;
		private const int paperSizeA4 = 16;
		private const int paperSizeA5 = 17;
		private const int paperSizeTabloid = 2;
		private const int paperSizeLegal = 4;
		private const int paperSizeLetter = 6;
		private const int paperSizeQuatro = 34;
		private const int paperSizeExecutive = 8;
		private const int paperSizeStatement = 9;
		private const int paperSizeB1iso = 18;
		private const int paperSizeB2iso = 19;
		private const int paperSizeB3iso = 20;
		private const int paperSizeB4iso = 21;
		private const int paperSizeB5iso = 22;
		private const int paperSizeB6iso = 23;
		private const int paperSizeC3 = 27;
		private const int paperSizeC4 = 28;
		private const int paperSizeC5 = 29;
		private const int paperSizeC6 = 30;
		private const int paperSizeB4jis = 24;
		private const int paperSizeB5jis = 25;
		private const int paperSizeB6jis = 26;
		/// <summary>
		/// Paper codes in combo order, including the inserted paperSizeSelect marker.
		/// </summary>
		private int[] paperSizeTypes = new int[28];

		/// <summary>
		/// Width and height of each named paper type, in the same units as maxSize and scanRect;
		/// getProperSizeType compares rectangles against these exactly.
		/// </summary>
		private Size SizeA0 = new Size(33110, 46811);
		private Size SizeA1 = new Size(23386, 33110);
		private Size SizeA2 = new Size(16535, 23386);
		private Size SizeA3 = new Size(11693, 16535);
		private Size SizeA4 = new Size(8268, 11693);
		private Size SizeA5 = new Size(5827, 8268);

		private Size SizeTabloid = new Size(11000, 17000);
		private Size SizeLegal = new Size(8500, 14000);
		private Size SizeLetter = new Size(8500, 11000);
		private Size SizeQuatro = new Size(8465, 10118);
		private Size SizeExecutive = new Size(7250, 10500);
		private Size SizeStatement = new Size(5500, 8500);

		private Size SizeB1iso = new Size(27835, 39370);
		private Size SizeB2iso = new Size(19685, 27835);
		private Size SizeB3iso = new Size(13898, 19685);
		private Size SizeB4iso = new Size(9843, 13898);
		private Size SizeB5iso = new Size(6929, 9843);
		private Size SizeB6iso = new Size(4921, 6929);

		private Size SizeC3 = new Size(12756, 18031);
		private Size SizeC4 = new Size(9016, 12756);
		private Size SizeC5 = new Size(6378, 9016);
		private Size SizeC6 = new Size(4488, 6378);

		private Size SizeB4jis = new Size(10118, 14331);
		private Size SizeB5jis = new Size(7165, 10118);
		private Size SizeB6jis = new Size(5039, 7165);

		/// <summary>
		/// Full scannable area reported by the source; it bounds scanRect when loading and
		/// dragging, and it is the area the preview draws.
		/// </summary>
		private Size maxSize = new Size(0, 0);
		/// <summary>
		/// Area to scan, in source units; this is the value written back to the profile on OK.
		/// </summary>
		private Rect scanRect = new Rect(0, 0, 0, 0);
		/// <summary>
		/// Canvas-pixel rectangle in which the whole maxSize area is drawn.
		/// </summary>
		private Rect previewRect = new Rect(0, 0, 0, 0);
		/// <summary>
		/// Canvas pixels per source unit, set by updatePreview; dividing a mouse offset by it gives
		/// a scanRect offset.
		/// </summary>
		private double ratio;

		/// <summary>
		/// Pixel tolerance around the selection frame; getPointType uses it to widen the hit area
		/// and to size the resize handles.
		/// </summary>
		private int activeRadius = 2;

		/// <summary>
		/// Where a point falls relative to the selection frame; it chooses both the cursor and what
		/// a drag moves or resizes.
		/// </summary>
		private enum RectAreaType
		{
			None,
			Inside,
			BorderTop,
			BorderBottom,
			BorderLeft,
			BorderRight,
			CornerNW,
			CornerNE,
			CornerSW,
			CornerSE
		};

		/// <summary>
		/// scanRect mapped into canvas pixels by updateSelectionFrame; hit testing runs against
		/// this rectangle.
		/// </summary>
		private Rect selectionRect = new Rect(0, 0, 0, 0);
		/// <summary>
		/// Passed to ScanPlugin_KeepBatchType to pick which batch type's profile is edited.
		/// </summary>
		private int batchTypeIndex = -1;
		/// <summary>
		/// True when the profile's source index is 0; the preview pane, Preview button and
		/// ShowBefore box are then hidden.
		/// </summary>
		private bool forUserScanner = false;
		/// <summary>
		/// None means no drag is running. Otherwise initDragScanRect and startDragMousePoint hold
		/// the state at button press, and every move recomputes from them instead of adding up
		/// deltas.
		/// </summary>
		private RectAreaType dragAreaType = RectAreaType.None;
		private Point startDragMousePoint = new Point(0, 0);
		private Rect initDragScanRect = new Rect(0, 0, 0, 0);
		/// <summary>
		/// Polls the profile during a preview scan; see checkPreviewScannedTimer_Tick.
		/// </summary>
		DispatcherTimer checkPreviewScannedTimer = new DispatcherTimer();
		
		/// <summary>
		/// The order of steps matters: the combos' backing arrays are filled first, then
		/// initControlsValue selects entries by looking codes up in those arrays, and only then are
		/// the script objects released. Every count and item comes from the scanning source, so a
		/// code with no name in the get...Name methods throws ArgumentException here.
		/// </summary>
		public ScannerSettingsChildWindow(bool _showBeforeScanning, int _batchTypeIndex = -1)
		{
			batchTypeIndex = _batchTypeIndex;
			showBeforeScanning = _showBeforeScanning;
			InitializeComponent();

			App.CurrentPluginEventsProcessor.ScanComplete += new PluginEventsProcessor.ScanCompleteEventHandler(onScanComplete);
			checkPreviewScannedTimer.Interval = new TimeSpan(0, 0, 0, 0, 200);
			checkPreviewScannedTimer.Tick += new System.EventHandler(checkPreviewScannedTimer_Tick);

			// keepScanProfileObj and ScanPlugin_KeepScanningSource return numeric handles, which
			// are passed to later script calls until ScanPlugin_ReleaseObjects.
			double scanProfileIndex = keepScanProfileObj();
			int sourceIndex = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getScanSourceIndex", scanProfileIndex);
			forUserScanner = sourceIndex == 0;
			double scanningSource = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", sourceIndex);

			maxSize.Width = (double)HtmlPage.Window.Invoke("ScanningSource_getMaxPaperSizeX", scanningSource);
			maxSize.Height = (double)HtmlPage.Window.Invoke("ScanningSource_getMaxPaperSizeY", scanningSource);

			// For a source listing [1, 65535, 16], the loop stores 1 and then 65535. On meeting
			// 65535 it sets beginIndex to 1 and writes paperSizeSelect after it, so 16 lands one
			// slot later. paperSizeTypes becomes [1, 65535, 0, 16] and the combo reads Default,
			// Custom, Select, A4. Only a custom entry enables preview.
			int beginIndex = 0;
			int count = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getPaperSizeTypesCount", scanningSource);
			for (int i = 0; i < count; ++i)
			{
				paperSizeTypes[i + beginIndex] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetPaperSizeType", scanningSource, i);
				PaperCombo.Items.Add(getPaperSizeName(paperSizeTypes[i + beginIndex]));
				if (paperSizeTypes[i + beginIndex] == paperSizeCustom)
				{
					beginIndex = 1;
					paperSizeTypes[i + beginIndex] = paperSizeSelect;
					PaperCombo.Items.Add(StringRes.PaperSizeSelect);
					isPreviewAllowed = true;
				}
			}
			// Trims the array to the filled length so Array.IndexOf and getProperSizeType see only
			// listed types.
			Array.Resize<int>(ref paperSizeTypes, count + beginIndex);

			PreviewButton.IsEnabled = isPreviewAllowed;

			int resolutionsCount = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getResolutionsCount", scanningSource);
			for (int i = 0; i < resolutionsCount; ++i)
			{
				resolutions[i] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetResolution", scanningSource, i);
				ResolutionCombo.Items.Add(getResolutionName(resolutions[i]));
			}
			Array.Resize<int>(ref resolutions, resolutionsCount);

			int colorsCount = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getColorModesCount", scanningSource);
			for (int i = 0; i < colorsCount; ++i)
			{
				colorModes[i] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetColorMode", scanningSource, i);
				ColorCombo.Items.Add(getColorModeName(colorModes[i]));

				// Compression types are requested per color mode and stored in that color's row of
				// compressionModes.
				compressionModes[i, 0] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetCompressionTypeCount", scanningSource, colorModes[i]);
				for (int j = 0; j < compressionModes[i, 0]; ++j)
					compressionModes[i, j+1] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetCompressionTypeItem", scanningSource, colorModes[i], j);
			}
			Array.Resize<int>(ref colorModes, colorsCount);

			int angleCount = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getRotationAnglesCount", scanningSource);
			for (int i = 0; i < angleCount; ++i)
			{
				rotationAngles[i] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetRotationAngle", scanningSource, i);
				RotationCombo.Items.Add(getRotationAngleName(rotationAngles[i]));
			}
			// A single rotation leaves nothing to choose, so the combo is disabled.
			RotationCombo.IsEnabled = RotationCombo.Items.Count > 1;
			Array.Resize<int>(ref rotationAngles, angleCount);

			// No combo items are added for dropout colors here; updateColorDropoutList builds that
			// list from the selected color mode.
			int dropoutColorsCount = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getDropoutColorsCount", scanningSource);
			for (int i = 0; i < dropoutColorsCount; ++i)
			{
				dropoutColors[i] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetDropoutColor", scanningSource, i);
			}
			Array.Resize<int>(ref dropoutColors, dropoutColorsCount);

			int brightnessCount = (int)(double)HtmlPage.Window.Invoke("ScanningSource_getBrightnessModesCount", scanningSource);
			for (int i = 0; i < brightnessCount; ++i)
			{
				brightnessModes[i] = (int)(double)HtmlPage.Window.Invoke("ScanningSource_GetBrightnessMode", scanningSource, i);
				BrightnessCombo.Items.Add(getBrightnessModeName(brightnessModes[i]));
			}
			Array.Resize<int>(ref brightnessModes, brightnessCount);

			isDuplexAllowed = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsDuplexAllowed", scanningSource);
			UseAdfCheck.IsEnabled = (bool)HtmlPage.Window.Invoke("ScanningSource_getIsADFSwitchAllowed", scanningSource);


			initControlsValue(scanProfileIndex);
			HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
		}

		/// <summary>
		/// Walks from the batch type to its scanning options and then to their scan profile, each
		/// step taking the handle the previous one returned. Every caller follows it with
		/// ScanPlugin_ReleaseObjects once it is done with the handle.
		/// </summary>
		private double keepScanProfileObj()
		{
			double batchTypeObj = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", batchTypeIndex);
			double scanningOptionsObj = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", batchTypeObj);
			return (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", scanningOptionsObj);
		}

		/// <summary>
		/// Registered in the constructor and removed on OK or Cancel. It ignores completions unless
		/// a preview was started here; in that case it restores the buttons and redraws the
		/// preview, which fetches the new bitmap.
		/// </summary>
		void onScanComplete()
		{
			if (isScanning)
			{
				okButton.IsEnabled = true;
				cancelButton.IsEnabled = true;

				this.HasCloseButton = true;
				PreviewButton.Content = StringRes.ScannerSettingsPreview;
				PreviewButton.IsEnabled = true;

				isScanning = false;

				updatePreview();
			}
		}

		/// <summary>
		/// Stops itself before polling so a slow script call or an error dialog cannot stack
		/// further ticks. It restarts only if a preview was running when the tick began. A polling
		/// error is reported but does not prevent the restart.
		/// </summary>
		void checkPreviewScannedTimer_Tick(object sender, EventArgs e)
		{
			bool checkScanned = isScanning;
			checkPreviewScannedTimer.Stop();

			try
			{
				double scanProfileIndex = keepScanProfileObj();
				HtmlPage.Window.Invoke("ScanProfile_CheckPreviewScanned", scanProfileIndex);
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
			}
			catch (Exception exception)
			{
				App.ShowLastScanPluginError(exception, true);
			}

			if (checkScanned)
			{
				checkPreviewScannedTimer.Start();
			}
		}

		/// <summary>
		/// Loads the profile into the controls; resetClicked also uses it after a reset. ColorCombo
		/// must be selected before updateCompressionList and updateColorDropoutList, which read it,
		/// and the resolution must be selected before updateScanRectDescription.
		/// </summary>
		private void initControlsValue(double scanProfileIndex)
		{
			ShowBefore.IsChecked = showBeforeScanning;

			// Both corners are clamped to maxSize, so a saved rectangle reaching past the source's
			// area shrinks; for example, a right edge of 9000 on a source 8500 wide becomes 8500.
			scanRect = new Rect(
						new Point(Math.Min(maxSize.Width, (double)HtmlPage.Window.Invoke("ScanProfile_getScanRectLeft", scanProfileIndex))
							, Math.Min(maxSize.Height, (double)HtmlPage.Window.Invoke("ScanProfile_getScanRectTop", scanProfileIndex))),
						new Point(Math.Min(maxSize.Width, (double)HtmlPage.Window.Invoke("ScanProfile_getScanRectRight", scanProfileIndex))
							, Math.Min(maxSize.Height, (double)HtmlPage.Window.Invoke("ScanProfile_getScanRectBottom", scanProfileIndex)))
						);

			int size = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentPaperSizeType", scanProfileIndex);
			// A type of zero or less falls back to paperSizeDefault, the full area. For any named
			// type the saved rectangle is replaced by that paper at the origin, so only custom or
			// select keep the clamped saved rectangle.
			if (size <= 0)
				size = paperSizeDefault;
			if (size != paperSizeCustom && size != paperSizeSelect)
				scanRect = new Rect(new Point(0, 0), getPaperSize(size));
			int index = Array.IndexOf<int>(paperSizeTypes, size);
			
			// If the profile's type is not in the source's list, the first listed type and its
			// size are used instead.
			if (index == -1)
			{
				index = 0;
				size = paperSizeTypes[0];
				scanRect = new Rect(new Point(0, 0), getPaperSize(size));
			}
			
			// Without the guard, this selection would run paperSelected and overwrite scanRect,
			// and for the select marker it would open the custom-size dialog during loading.
			skipPaperSizeChangedReaction = true;
			PaperCombo.SelectedIndex = index;
			skipPaperSizeChangedReaction = false;

			int curResolution = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentResolution", scanProfileIndex);
			index = Array.IndexOf<int>(resolutions, curResolution);
			if (index == -1)
				index = 0;
			ResolutionCombo.SelectedIndex = index;

			int curColorMode = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentColorMode", scanProfileIndex);
			index = Array.IndexOf<int>(colorModes, curColorMode);
			if (index == -1)
				index = 0;
			ColorCombo.SelectedIndex = index;

			int curCompressionMode = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentCompressionType", scanProfileIndex);
			updateCompressionList(curCompressionMode);

			int curRotationAngle = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentRotationAngle", scanProfileIndex);
			index = Array.IndexOf<int>(rotationAngles, curRotationAngle);
			if (index == -1)
				index = 0;
			RotationCombo.SelectedIndex = index;

			int curDropoutColors = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentDropoutColor", scanProfileIndex);
			index = Array.IndexOf<int>(dropoutColors, curDropoutColors);
			// An unknown dropout code falls to the last listed entry rather than the first.
			if (index == -1)
				index = dropoutColors.Count() - 1;
			updateColorDropoutList(index);

			int curBrightnessMode = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getCurrentBrightnessMode", scanProfileIndex);
			index = Array.IndexOf<int>(brightnessModes, curBrightnessMode);
			if (index == -1)
				index = 0;
			BrightnessCombo.SelectedIndex = index;
			BrightnessSlider.Value = (double)HtmlPage.Window.Invoke("ScanProfile_getBrightnessValue", scanProfileIndex);
			updateBrightnessControls();

			UseAdfCheck.IsChecked = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseADF", scanProfileIndex);
			UseDuplexCheck.IsChecked = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseDuplex", scanProfileIndex);
			int pauseDelay = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getDelayBetweenPages", scanProfileIndex);
			// A negative delay means the pause is off, and the edit box then shows 0. For example,
			// -1 leaves UsePauseCheck unchecked with PauseEdit showing "0", while 5 checks it and
			// shows "5".
			UsePauseCheck.IsChecked = pauseDelay >= 0;
			PauseEdit.Text = pauseDelay < 0 ? "0" : pauseDelay.ToString();
			// Runs after both ADF and pause are loaded, so it can uncheck pause and duplex where
			// the ADF rules forbid them.
			updateMultipageControls();

			updateScanRectDescription();
			updatePreview();

			// The user scanner has no preview column; updatePreview and updateSelectionFrame also
			// return early for it.
			if (forUserScanner)
			{
				this.previewBorder.Visibility = Visibility.Collapsed;
				this.PreviewButton.Visibility = Visibility.Collapsed;
				this.ShowBefore.Visibility = Visibility.Collapsed;
				this.LayoutRoot.ColumnDefinitions[0].MinWidth = 0;
			}
		}

		/// <summary>
		/// Default gives the source's full area, and custom gives the current scanRect size, so
		/// mapping custom leaves the rectangle unchanged. paperSizeSelect and unknown codes throw
		/// ArgumentException, which is why callers filter out select first.
		/// </summary>
		private Size getPaperSize(int paperSizeType)
		{
			switch (paperSizeType)
			{
				case paperSizeDefault:
					return maxSize;

				case paperSizeCustom:
					return new Size(scanRect.Width, scanRect.Height);

				case paperSizeA0:
					return SizeA0;

				case paperSizeA1:
					return SizeA1;

				case paperSizeA2:
					return SizeA2;

				case paperSizeA3:
					return SizeA3;

				case paperSizeA4:
					return SizeA4;

				case paperSizeA5:
					return SizeA5;

				case paperSizeTabloid:
					return SizeTabloid;

				case paperSizeLegal:
					return SizeLegal;

				case paperSizeLetter:
					return SizeLetter;

				case paperSizeQuatro:
					return SizeQuatro;

				case paperSizeExecutive:
					return SizeExecutive;

				case paperSizeStatement:
					return SizeStatement;

				case paperSizeB1iso:
					return SizeB1iso;

				case paperSizeB2iso:
					return SizeB2iso;

				case paperSizeB3iso:
					return SizeB3iso;

				case paperSizeB4iso:
					return SizeB4iso;

				case paperSizeB5iso:
					return SizeB5iso;

				case paperSizeB6iso:
					return SizeB6iso;

				case paperSizeC3:
					return SizeC3;

				case paperSizeC4:
					return SizeC4;

				case paperSizeC5:
					return SizeC5;

				case paperSizeC6:
					return SizeC6;

				case paperSizeB4jis:
					return SizeB4jis;

				case paperSizeB5jis:
					return SizeB5jis;

				case paperSizeB6jis:
					return SizeB6jis;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		/// <summary>
		/// Display names for the paper combo. paperSizeSelect has no case here because the
		/// constructor adds its text directly.
		/// </summary>
		private string getPaperSizeName(int paperSizeType)
		{
			switch (paperSizeType)
			{
				case paperSizeDefault:
					return StringRes.PaperSizeDefault;

				case paperSizeCustom:
					return StringRes.PaperSizeCustom;

				case paperSizeA0:
					return StringRes.PaperSizeA0;

				case paperSizeA1:
					return StringRes.PaperSizeA1;

				case paperSizeA2:
					return StringRes.PaperSizeA2;

				case paperSizeA3:
					return StringRes.PaperSizeA3;

				case paperSizeA4:
					return StringRes.PaperSizeA4;

				case paperSizeA5:
					return StringRes.PaperSizeA5;

				case paperSizeTabloid:
					return StringRes.PaperSizeTabloid;

				case paperSizeLegal:
					return StringRes.PaperSizeLegal;

				case paperSizeLetter:
					return StringRes.PaperSizeLetter;

				case paperSizeQuatro:
					return StringRes.PaperSizeQuatro;

				case paperSizeExecutive:
					return StringRes.PaperSizeExecutive;

				case paperSizeStatement:
					return StringRes.PaperSizeStatement;

				case paperSizeB1iso:
					return StringRes.PaperSizeB1iso;

				case paperSizeB2iso:
					return StringRes.PaperSizeB2iso;

				case paperSizeB3iso:
					return StringRes.PaperSizeB3iso;

				case paperSizeB4iso:
					return StringRes.PaperSizeB4iso;

				case paperSizeB5iso:
					return StringRes.PaperSizeB5iso;

				case paperSizeB6iso:
					return StringRes.PaperSizeB6iso;

				case paperSizeC3:
					return StringRes.PaperSizeC3;

				case paperSizeC4:
					return StringRes.PaperSizeC4;

				case paperSizeC5:
					return StringRes.PaperSizeC5;

				case paperSizeC6:
					return StringRes.PaperSizeC6;

				case paperSizeB4jis:
					return StringRes.PaperSizeB4jis;

				case paperSizeB5jis:
					return StringRes.PaperSizeB5jis;

				case paperSizeB6jis:
					return StringRes.PaperSizeB6jis;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		/// <summary>
		/// Returns the first listed named type whose size equals rect's truncated width and height,
		/// ignoring rect's position; anything else counts as custom. For example, 8268.7 x 11693.2
		/// truncates to 8268 x 11693 and matches A4 if the source lists it. Default matches when
		/// the truncated size equals maxSize.
		/// </summary>
		private int getProperSizeType(Rect rect)
		{
			for (int i = 0; i < paperSizeTypes.Count(); ++i)
			{
				if (paperSizeTypes[i] != paperSizeCustom && paperSizeTypes[i] != paperSizeSelect)
				{
					Size size = getPaperSize(paperSizeTypes[i]);
					if ((int)rect.Width == size.Width && (int)rect.Height == size.Height)
					{
						return paperSizeTypes[i];
					}
				}
			}
			return paperSizeCustom;
		}

		/// <summary>
		/// Position of a type in paperSizeTypes, and so in PaperCombo, or -1 when the type is
		/// absent.
		/// </summary>
		private int findSizeTypeIndex(int sizeType)
		{
			for (int i = 0; i < paperSizeTypes.Count(); ++i)
			{
				if (paperSizeTypes[i] == sizeType)
					return i;
			}
			return -1;
		}

		/// <summary>
		/// This and the color, compression, rotation, dropout and brightness name methods all throw
		/// ArgumentException on a code this dialog does not know.
		/// </summary>
		private string getResolutionName(int resolution)
		{
			switch (resolution)
			{
				case resolutionDefault:
					return StringRes.ResolutionDefault;

				case resolutionLow:
					return StringRes.ResolutionLow;

				case resolutionNormal:
					return StringRes.ResolutionNormal;

				case resolutionHigh:
					return StringRes.ResolutionHigh;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		private string getColorModeName(int color)
		{
			switch (color)
			{
				case colorBW:
					return StringRes.ColorBW;

				case colorGray:
					return StringRes.ColorGrey;

				case colorRGB:
					return StringRes.ColorRGB;

				case colorDefault:
					return StringRes.ColorDefault;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		private string getCompressionTypeName(int type)
		{
			switch (type)
			{
				case compressionNone:
					return StringRes.CompressionNone;

				case compressionGroup3:
					return StringRes.CompressionGroup3;

				case compressionGroup4:
					return StringRes.CompressionGroup4;

				case compressionJpeg:
					return StringRes.CompressionJpeg;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		private string getRotationAngleName(int angle)
		{
			switch (angle)
			{
				case rotationNone:
					return StringRes.RotationNone;

				case rotation90:
					return StringRes.Rotation90;

				case rotation180:
					return StringRes.Rotation180;

				case rotation270:
					return StringRes.Rotation270;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		private string getDropoutColorName(int angle)
		{
			switch (angle)
			{
				case dropoutColorNone:
					return StringRes.ColorDropoutNone;

				case dropoutColorRed:
					return StringRes.ColorDropoutRed;

				case dropoutColorGreen:
					return StringRes.ColorDropoutGreen;

				case dropoutColorBlue:
					return StringRes.ColorDropoutBlue;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		private string getBrightnessModeName(int mode)
		{
			switch (mode)
			{
				case defaultBrightness:
					return StringRes.DefaultBrightness;

				case autoBrightness:
					return StringRes.AutoBrightness;

				case manualBrightness:
					return StringRes.ManualBrightness;

				default:
					throw new ArgumentException(string.Empty);
			}
		}

		/// <summary>
		/// Rebuilds the compression combo from the row of the selected color mode. It selects
		/// curType if that mode offers it and otherwise the first entry, and it disables the combo
		/// when there is one entry or none.
		/// </summary>
		private void updateCompressionList(int curType)
		{
			CompressionCombo.Items.Clear();

			int index = ColorCombo.SelectedIndex;
			int curIndex = 0;
			for (int i = 0; i < compressionModes[index, 0]; ++i)
			{
				CompressionCombo.Items.Add(getCompressionTypeName(compressionModes[index, i + 1]));
				if (compressionModes[index, i + 1] == curType)
				{
					curIndex = i;
				}
			}

			CompressionCombo.SelectedIndex = curIndex;
			CompressionCombo.IsEnabled = CompressionCombo.Items.Count > 1;
		}

		/// <summary>
		/// Reads IsEnabled before clearing the list. A disabled combo means the previous list held
		/// only "None", so when a longer list returns, the None entry is selected instead of
		/// curIndex. An RGB color mode always gets just "None" at index 0, which disables the
		/// combo.
		/// </summary>
		private void updateColorDropoutList(int curIndex)
		{
			bool needUpdateCurValue = !ColorDropoutCombo.IsEnabled;

			ColorDropoutCombo.Items.Clear();

			int index = ColorCombo.SelectedIndex;
			if (colorModes[index] == colorRGB)
			{
				ColorDropoutCombo.Items.Add(getDropoutColorName(dropoutColorNone));
				curIndex = 0;
			}
			else
			{
				for (int i = 0; i < dropoutColors.Count(); ++i)
				{
					ColorDropoutCombo.Items.Add(getDropoutColorName(dropoutColors[i]));
					if (needUpdateCurValue && dropoutColors[i] == dropoutColorNone)
						curIndex = i;
				}
			}
			ColorDropoutCombo.SelectedIndex = curIndex;
			ColorDropoutCombo.IsEnabled = ColorDropoutCombo.Items.Count > 1;
		}

		/// <summary>
		/// The slider is shown and enabled only in manual mode; its value is still saved in the
		/// other modes.
		/// </summary>
		private void updateBrightnessControls()
		{
			bool isControlsEnabled = (brightnessModes[BrightnessCombo.SelectedIndex] == manualBrightness);
			BrightnessSlider.IsEnabled = isControlsEnabled;
			BrightnessSlider.Visibility = isControlsEnabled ? Visibility.Visible : Visibility.Collapsed;
		}

		/// <summary>
		/// ADF and pause exclude each other: with ADF checked, pause is disabled and unchecked, and
		/// duplex is enabled only if the source allows it. Unchecking duplex and pause here keeps
		/// OK from saving an option whose box is disabled.
		/// </summary>
		private void updateMultipageControls()
		{
			bool isAdfEnabled = UseAdfCheck.IsChecked == true;

			UseDuplexCheck.IsEnabled = isDuplexAllowed && isAdfEnabled;
			if (!UseDuplexCheck.IsEnabled && UseDuplexCheck.IsChecked == true)
			{
				UseDuplexCheck.IsChecked = false;
			}

			UsePauseCheck.IsEnabled = !isAdfEnabled;

			if (isAdfEnabled)
			{
				if (UsePauseCheck.IsChecked == true)
				{
					UsePauseCheck.IsChecked = false;
				}
			}

			PauseEdit.IsEnabled = !isAdfEnabled && UsePauseCheck.IsChecked == true;
		}

		/// <summary>
		/// Shows the scan size at the chosen resolution, computed as scanRect size times resolution
		/// divided by 1000 and truncated. For example, A4 (8268 x 11693) at 300 gives 2480 x 3507.
		/// The text stays empty for resolutionDefault (0), for no selection, or for an empty
		/// rectangle.
		/// </summary>
		private void updateScanRectDescription()
		{
			int resolution = ResolutionCombo.SelectedIndex >= 0 ? resolutions[ResolutionCombo.SelectedIndex] : resolutionDefault;

			string rectDesc = string.Empty;
			if (scanRect.Width > 0 && scanRect.Height > 0 && resolution > 0)
				rectDesc = string.Format(StringRes.ScannerSettingsRectDesc
									, (int)(scanRect.Width * resolution / 1000)
									, (int)(scanRect.Height * resolution / 1000)
									, resolution);

			CurrentScanRect.Text = rectDesc;
		}

		private void resolutionSelected(object sender, RoutedEventArgs e)
		{
			updateScanRectDescription();
		}

		/// <summary>
		/// The Count checks skip these calls while the constructor is still filling the combos. The
		/// compression code at the current combo position in the new color's row is passed as the
		/// type to keep; updateCompressionList falls back to the first entry if that code is
		/// absent.
		/// </summary>
		private void colorSelected(object sender, RoutedEventArgs e)
		{
			if (CompressionCombo.Items.Count > 0)
			{
				updateCompressionList(compressionModes[ColorCombo.SelectedIndex, CompressionCombo.SelectedIndex + 1]);
			}
			if (ColorDropoutCombo.Items.Count > 0)
			{
				updateColorDropoutList(ColorDropoutCombo.SelectedIndex);
			}
		}

		private void brightnesSelected(object sender, RoutedEventArgs e)
		{
			updateBrightnessControls();
		}

		/// <summary>
		/// The select marker opens CustomPaperSizeChildWindow, and its result is applied in
		/// paperSizeWindowClosed. A named type resets scanRect to that paper at the origin, while
		/// custom keeps the current rectangle.
		/// </summary>
		private void paperSelected(object sender, RoutedEventArgs e)
		{
			if (skipPaperSizeChangedReaction)
				return;
			
			int paperSizeType = paperSizeTypes[PaperCombo.SelectedIndex];

			if (paperSizeType == paperSizeSelect)
			{
				CustomPaperSizeChildWindow childWindow = new CustomPaperSizeChildWindow(scanRect, maxSize);
				childWindow.Closed += new EventHandler(paperSizeWindowClosed);
				childWindow.Show();
			}
			else
			{
				if (paperSizeType != paperSizeCustom)
				{
					scanRect = new Rect(new Point(0, 0), getPaperSize(paperSizeType));
				}

				updateScanRectDescription();
				updateSelectionFrame();
			}
		}

		/// <summary>
		/// Takes the dialog's rectangle and then selects the named type it matches, or custom, so
		/// the select marker does not stay selected. The guard keeps that selection from
		/// re-entering paperSelected.
		/// </summary>
		private void paperSizeWindowClosed(object sender, EventArgs e)
		{
			CustomPaperSizeChildWindow window = sender as CustomPaperSizeChildWindow;
			scanRect = window.SelectedRect;

			int type = getProperSizeType(scanRect);

			skipPaperSizeChangedReaction = true;
			PaperCombo.SelectedIndex = findSizeTypeIndex(type);
			skipPaperSizeChangedReaction = false;

			updateScanRectDescription();
			updateSelectionFrame();
		}

		private void adfButtonClicked(object sender, RoutedEventArgs e)
		{
			updateMultipageControls();
		}

		/// <summary>
		/// This does not re-run updateMultipageControls. The pause box can only be clicked while
		/// ADF is off, and in that state this matches the rule there.
		/// </summary>
		private void usePauseButtonClicked(object sender, RoutedEventArgs e)
		{
			PauseEdit.IsEnabled = UsePauseCheck.IsChecked == true;
		}

		/// <summary>
		/// delayBetweenPages stays -1 when pause is off, because the &amp;&amp; short-circuit skips
		/// TryParse. With pause on, text that is not a non-negative integer shows an error and
		/// keeps the dialog open. Otherwise each control's selection is mapped through its array to
		/// a code and written to the profile.
		/// </summary>
		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			int delayBetweenPages = -1;
			if (UsePauseCheck.IsChecked == true && (!int.TryParse(PauseEdit.Text, out delayBetweenPages) || delayBetweenPages < 0))
			{
				MessageBoxChildWindow window = new MessageBoxChildWindow(StringRes.InvalidDelayBetweenPages, false, false);
				window.Closed += new EventHandler(errorWindowClosed);
				window.Show();
			}
			else
			{
				wasComfirmed = true;
				showBeforeScanning = ShowBefore.IsChecked == true;

				int size = paperSizeTypes[PaperCombo.SelectedIndex];
				// A named type whose rectangle is moved off the origin is saved as custom, because
				// loading a named type resets scanRect to the origin (see initControlsValue).
				if (size != paperSizeCustom)
				{
					if (scanRect.Left > 0 || scanRect.Top > 0)
					{
						size = paperSizeCustom;
					}
				}

				try
				{
					double scanProfileObj = keepScanProfileObj();
					HtmlPage.Window.Invoke("ScanProfile_setCurrentPaperSizeType", scanProfileObj, size);
					HtmlPage.Window.Invoke("ScanProfile_setScanRectLeft", scanProfileObj, scanRect.Left);
					HtmlPage.Window.Invoke("ScanProfile_setScanRectTop", scanProfileObj, scanRect.Top);
					HtmlPage.Window.Invoke("ScanProfile_setScanRectRight", scanProfileObj, scanRect.Right);
					HtmlPage.Window.Invoke("ScanProfile_setScanRectBottom", scanProfileObj, scanRect.Bottom);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentResolution", scanProfileObj, resolutions[ResolutionCombo.SelectedIndex]);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentColorMode", scanProfileObj, colorModes[ColorCombo.SelectedIndex]);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentCompressionType", scanProfileObj, compressionModes[ColorCombo.SelectedIndex, CompressionCombo.SelectedIndex + 1]);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentRotationAngle", scanProfileObj, rotationAngles[RotationCombo.SelectedIndex]);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentDropoutColor", scanProfileObj, dropoutColors[ColorDropoutCombo.SelectedIndex]);
					HtmlPage.Window.Invoke("ScanProfile_setCurrentBrightnessMode", scanProfileObj, brightnessModes[BrightnessCombo.SelectedIndex]);
					HtmlPage.Window.Invoke("ScanProfile_setBrightnessValue", scanProfileObj, (int)BrightnessSlider.Value);
					HtmlPage.Window.Invoke("ScanProfile_setUseADF", scanProfileObj, UseAdfCheck.IsChecked ?? false);
					HtmlPage.Window.Invoke("ScanProfile_setUseDuplex", scanProfileObj, UseDuplexCheck.IsChecked ?? false);
					HtmlPage.Window.Invoke("ScanProfile_setDelayBetweenPages", scanProfileObj, delayBetweenPages);
					HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
				}
				catch (Exception exception)
				{
					App.ShowLastScanPluginError(exception, true);
				}

				// Removing the handler stops the plugin event from reaching this closed window.
				// The removal matches the delegate added in the constructor by its target and
				// method.
				App.CurrentPluginEventsProcessor.ScanComplete -= new PluginEventsProcessor.ScanCompleteEventHandler(onScanComplete);
				this.DialogResult = true;
			}
		}

		/// <summary>
		/// Returns focus to the delay box after the invalid-delay message closes.
		/// </summary>
		private void errorWindowClosed(object sender, EventArgs e)
		{
			PauseEdit.Focus();
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			App.CurrentPluginEventsProcessor.ScanComplete -= new PluginEventsProcessor.ScanCompleteEventHandler(onScanComplete);
			this.DialogResult = true;
		}

		/// <summary>
		/// Toggles a preview scan. Starting it locks OK, Cancel and close, relabels the button,
		/// clears the script's images, sends the chosen color, brightness and ADF settings, and
		/// starts polling. A second click asks the script to stop and disables the button until
		/// onScanComplete re-enables it.
		/// </summary>
		private void previewClicked(object sender, RoutedEventArgs e)
		{
			try
			{
				double scanProfileIndex = keepScanProfileObj();
				if (isScanning)
				{
					HtmlPage.Window.Invoke("ScanProfile_StopPreviewScanning", scanProfileIndex);
					PreviewButton.IsEnabled = false;
				}
				else
				{
					isScanning = true;

					okButton.IsEnabled = false;
					cancelButton.IsEnabled = false;

					this.HasCloseButton = false;
					PreviewButton.Content = StringRes.ScannerSettingsStopScanning;

					HtmlPage.Window.Invoke("ScanPlugin_InitImages");
					HtmlPage.Window.Invoke("ScanProfile_ScanPreview", scanProfileIndex
						, colorModes[ColorCombo.SelectedIndex]
						, brightnessModes[BrightnessCombo.SelectedIndex]
						, (int)BrightnessSlider.Value
						, UseAdfCheck.IsChecked ?? false);

					checkPreviewScannedTimer.Start();
				}
				
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
			}
			catch (Exception exception)
			{
				App.ShowLastScanPluginError(exception, true);
			}
		}

		/// <summary>
		/// Rebuilds the canvas: three offset borders form a shadow, the image goes at index 3, the
		/// shading border at 4 and the selection border at 5. updateSelectionFrame and the mouse
		/// handlers find these by position from the end, so this order must be kept.
		/// </summary>
		private void updatePreview()
		{
			if (!isPreviewAllowed || forUserScanner)
				return;

			previewCanvas.Children.Clear();

			// Returns when the canvas is smaller than its 20-pixel margins on each side.
			if (previewCanvas.ActualHeight < 40 || previewCanvas.ActualWidth < 40)
				return;

			double width = previewCanvas.ActualWidth - 40;
			double height = previewCanvas.ActualHeight - 40;
			double widthRatio = width / maxSize.Width;
			double heightRatio = height / maxSize.Height;

			// Fits maxSize inside the canvas minus its margins and centres it. For a 440 x 340
			// canvas and an 8500 x 14000 area, the ratios are 400/8500 ≈ 0.0471 and 300/14000 ≈
			// 0.0214. The smaller one, 0.0214, wins, giving a previewRect of 182 x 300 at (129,
			// 20).
			ratio = Math.Min(widthRatio, heightRatio);
			previewRect.Width = Math.Round(maxSize.Width * ratio);
			previewRect.Height = Math.Round(maxSize.Height * ratio);
			previewRect.X = 20 + Math.Round((previewCanvas.ActualWidth - 40 - previewRect.Width) / 2);
			previewRect.Y = 20 + Math.Round((previewCanvas.ActualHeight - 40 - previewRect.Height) / 2);

			Border previewBorderShadow1 = new Border();
			previewBorderShadow1.BorderThickness = new Thickness(1);
			previewBorderShadow1.BorderBrush = new SolidColorBrush(Colors.Gray);
			previewBorderShadow1.Height = previewRect.Height + 2;
			previewBorderShadow1.Width = previewRect.Width + 2;

			Border previewBorderShadow2 = new Border();
			previewBorderShadow2.BorderThickness = new Thickness(1);
			previewBorderShadow2.BorderBrush = new SolidColorBrush(Colors.Gray);
			previewBorderShadow2.Height = previewRect.Height + 2;
			previewBorderShadow2.Width = previewRect.Width + 2;

			Border previewBorderShadow3 = new Border();
			previewBorderShadow3.BorderThickness = new Thickness(1);
			previewBorderShadow3.BorderBrush = new SolidColorBrush(Colors.Black);
			previewBorderShadow3.Height = previewRect.Height + 2;
			previewBorderShadow3.Width = previewRect.Width + 2;

			previewCanvas.Children.Insert(0, previewBorderShadow1);
			previewCanvas.Children.Insert(1, previewBorderShadow2);
			previewCanvas.Children.Insert(2, previewBorderShadow3);
			// Shadows offset by +1, 0 and -1 pixels make a 3-pixel edge around the image.
			previewBorderShadow1.SetValue(Canvas.LeftProperty, previewRect.X + 1);
			previewBorderShadow1.SetValue(Canvas.TopProperty, previewRect.Y + 1);
			previewBorderShadow2.SetValue(Canvas.LeftProperty, previewRect.X);
			previewBorderShadow2.SetValue(Canvas.TopProperty, previewRect.Y);
			previewBorderShadow3.SetValue(Canvas.LeftProperty, previewRect.X - 1);
			previewBorderShadow3.SetValue(Canvas.TopProperty, previewRect.Y - 1);

			Image previewImage = new Image();
			previewImage.Height = previewRect.Height;
			previewImage.Width = previewRect.Width;

			try
			{
				double scanProfileIndex = keepScanProfileObj();

				string previewBitmapBASE64 = (string)HtmlPage.Window.Invoke("ScanProfile_GetPreviewBitmap", scanProfileIndex);
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

				// An empty string means no preview has been scanned, so a white bitmap of
				// previewRect size is shown instead.
				int length = previewBitmapBASE64.Length;
				if (length > 0)
				{
					// Content available
					Byte[] byteArray = System.Convert.FromBase64String(previewBitmapBASE64);
					MemoryStream memoryStream = new MemoryStream(byteArray);
					BitmapImage previewBitmapImage = new BitmapImage();
					previewBitmapImage.SetSource(memoryStream);
					memoryStream.Dispose();
					previewImage.Source = previewBitmapImage;
				}
				else
				{
					// Init WriteableBitmap
					WriteableBitmap previewBitmap = new WriteableBitmap((int)previewRect.Width, (int)previewRect.Height);
					// Packs opaque white into the ARGB int layout that WriteableBitmap.Pixels
					// uses.
					int color = Colors.White.A << 24 | Colors.White.R << 16 | Colors.White.G << 8 | Colors.White.B;
					for (int i = 0; i < previewBitmap.Pixels.Count(); ++i)
					{
						previewBitmap.Pixels[i] = color;
					}
					previewBitmap.Invalidate();
					previewImage.Source = previewBitmap;
				}
			}
			catch (Exception exception)
			{
				App.ShowLastScanPluginError(exception, true);
			}

			previewImage.Stretch = Stretch.Uniform;

			previewCanvas.Children.Insert(3, previewImage);
			previewImage.SetValue(Canvas.LeftProperty, previewRect.X);
			previewImage.SetValue(Canvas.TopProperty, previewRect.Y);

			// Only the image gets button-up and lost-capture handlers, because a drag captures the
			// mouse on the image and those events then reach it.
			previewImage.MouseMove += new MouseEventHandler(preview_MouseMove);
			previewImage.MouseLeave += new MouseEventHandler(preview_MouseLeave);
			previewImage.MouseLeftButtonDown += new MouseButtonEventHandler(preview_MouseLeftButtonDown);
			previewImage.MouseLeftButtonUp += new MouseButtonEventHandler(preview_MouseLeftButtonUp);
			previewImage.LostMouseCapture += new MouseEventHandler(preview_LostMouseCapture);

			// updateSelectionFrame sets this border's thickness to the distances from the
			// selection to the preview edges, so the half-transparent gray covers only the area
			// outside the scan rectangle.
			Border transperentArea = new Border();
			transperentArea.BorderBrush = new SolidColorBrush(Color.FromArgb(128, 128, 128, 128));
			transperentArea.BorderThickness = new Thickness(0);
			transperentArea.Height = previewRect.Height;
			transperentArea.Width = previewRect.Width;

			previewCanvas.Children.Insert(4, transperentArea);
			transperentArea.SetValue(Canvas.LeftProperty, previewRect.X);
			transperentArea.SetValue(Canvas.TopProperty, previewRect.Y);

			transperentArea.MouseMove += new MouseEventHandler(preview_MouseMove);
			transperentArea.MouseLeave += new MouseEventHandler(preview_MouseLeave);
			transperentArea.MouseLeftButtonDown += new MouseButtonEventHandler(preview_MouseLeftButtonDown);

			Border selectionBorder = new Border();
			selectionBorder.BorderThickness = new Thickness(1);
			selectionBorder.BorderBrush = new SolidColorBrush(Colors.Blue);
			selectionBorder.Height = previewRect.Height;
			selectionBorder.Width = previewRect.Width;

			previewCanvas.Children.Insert(5, selectionBorder);
			selectionBorder.SetValue(Canvas.LeftProperty, previewRect.X);
			selectionBorder.SetValue(Canvas.TopProperty, previewRect.Y);

			selectionBorder.MouseMove += new MouseEventHandler(preview_MouseMove);
			selectionBorder.MouseLeave += new MouseEventHandler(preview_MouseLeave);
			selectionBorder.MouseLeftButtonDown += new MouseButtonEventHandler(preview_MouseLeftButtonDown);

			updateSelectionFrame();
		}

		/// <summary>
		/// Hit tests the press against selectionRect. Any area other than None starts a drag with
		/// mouse capture on the image at index Count - 3, so moves keep arriving even outside the
		/// frame. If capture fails, no drag starts.
		/// </summary>
		private void preview_MouseLeftButtonDown(object sender, MouseEventArgs e)
		{
			Point point = e.GetPosition(previewCanvas);
			dragAreaType = getPointType(selectionRect, point);
			if (dragAreaType != RectAreaType.None)
			{
				Image img = (Image)previewCanvas.Children[previewCanvas.Children.Count - 3];
				if (img.CaptureMouse())
				{
					initDragScanRect = scanRect;
					startDragMousePoint = point;
				}
				else
				{
					dragAreaType = RectAreaType.None;
				}
			}
		}

		/// <summary>
		/// Releasing capture raises LostMouseCapture, which ends the drag.
		/// </summary>
		private void preview_MouseLeftButtonUp(object sender, MouseEventArgs e)
		{
			if (dragAreaType != RectAreaType.None)
			{
				Image img = (Image)previewCanvas.Children[previewCanvas.Children.Count - 3];
				img.ReleaseMouseCapture();
				this.Cursor = null;
			}
		}

		/// <summary>
		/// Ends the drag however capture was lost and re-matches the paper combo to the new
		/// rectangle's size; a frame dragged to exactly A4 size selects A4, and any other size
		/// selects custom.
		/// </summary>
		private void preview_LostMouseCapture(object sender, MouseEventArgs e)
		{
			if (dragAreaType != RectAreaType.None)
			{
				dragAreaType = RectAreaType.None;
				int type = getProperSizeType(scanRect);

				skipPaperSizeChangedReaction = true;
				PaperCombo.SelectedIndex = findSizeTypeIndex(type);
				skipPaperSizeChangedReaction = false;
			}
		}

		/// <summary>
		/// During a drag, the pixel offset from the press point is converted to source units by
		/// dividing by ratio and applied to initDragScanRect. Moves keep the rectangle inside
		/// maxSize, and resizes also keep the dragged edge at least 100 units from the opposite
		/// edge.
		/// </summary>
		private void preview_MouseMove(object sender, MouseEventArgs e)
		{
			Point point = e.GetPosition(previewCanvas);

			if (dragAreaType != RectAreaType.None)
			{
				double xDelta = (point.X - startDragMousePoint.X) / ratio;
				double yDelta = (point.Y - startDragMousePoint.Y) / ratio;

				switch (dragAreaType)
				{
					case RectAreaType.Inside:
						xDelta = Math.Max(Math.Min(xDelta, maxSize.Width - initDragScanRect.Right), -initDragScanRect.Left);
						yDelta = Math.Max(Math.Min(yDelta, maxSize.Height - initDragScanRect.Bottom), -initDragScanRect.Top);
						scanRect.X = initDragScanRect.X + Math.Round(xDelta);
						scanRect.Y = initDragScanRect.Y + Math.Round(yDelta);
						break;

					case RectAreaType.CornerNW:
						// For example, with top 500 and bottom 3000, yDelta is clamped to [-500,
						// 2400], so the new top lies in [0, 2900] and the height stays at least
						// 100.
						yDelta = Math.Max(Math.Min(yDelta, initDragScanRect.Bottom - initDragScanRect.Top - 100), -initDragScanRect.Top);
						scanRect.Y = initDragScanRect.Y + Math.Round(yDelta);
						scanRect.Height = initDragScanRect.Height - Math.Round(yDelta);

						xDelta = Math.Max(Math.Min(xDelta, initDragScanRect.Right - initDragScanRect.Left - 100), -initDragScanRect.Left);
						scanRect.X = initDragScanRect.X + Math.Round(xDelta);
						scanRect.Width = initDragScanRect.Width - Math.Round(xDelta);
						break;

					case RectAreaType.CornerSE:
						yDelta = Math.Max(Math.Min(yDelta, maxSize.Height - initDragScanRect.Bottom), initDragScanRect.Top + 100 - initDragScanRect.Bottom);
						scanRect.Height = initDragScanRect.Height + Math.Round(yDelta);

						xDelta = Math.Max(Math.Min(xDelta, maxSize.Width - initDragScanRect.Right), initDragScanRect.Left + 100 - initDragScanRect.Right);
						scanRect.Width = initDragScanRect.Width + Math.Round(xDelta);
						break;

					case RectAreaType.CornerNE:
						yDelta = Math.Max(Math.Min(yDelta, initDragScanRect.Bottom - initDragScanRect.Top - 100), -initDragScanRect.Top);
						scanRect.Y = initDragScanRect.Y + Math.Round(yDelta);
						scanRect.Height = initDragScanRect.Height - Math.Round(yDelta);

						xDelta = Math.Max(Math.Min(xDelta, maxSize.Width - initDragScanRect.Right), initDragScanRect.Left + 100 - initDragScanRect.Right);
						scanRect.Width = initDragScanRect.Width + Math.Round(xDelta);
						break;

					case RectAreaType.CornerSW:
						yDelta = Math.Max(Math.Min(yDelta, maxSize.Height - initDragScanRect.Bottom), initDragScanRect.Top + 100 - initDragScanRect.Bottom);
						scanRect.Height = initDragScanRect.Height + Math.Round(yDelta);

						xDelta = Math.Max(Math.Min(xDelta, initDragScanRect.Right - initDragScanRect.Left - 100), -initDragScanRect.Left);
						scanRect.X = initDragScanRect.X + Math.Round(xDelta);
						scanRect.Width = initDragScanRect.Width - Math.Round(xDelta);
						break;

					case RectAreaType.BorderTop:
						yDelta = Math.Max(Math.Min(yDelta, initDragScanRect.Bottom - initDragScanRect.Top - 100), -initDragScanRect.Top);
						scanRect.Y = initDragScanRect.Y + Math.Round(yDelta);
						scanRect.Height = initDragScanRect.Height - Math.Round(yDelta);
						break;

					case RectAreaType.BorderBottom:
						yDelta = Math.Max(Math.Min(yDelta, maxSize.Height - initDragScanRect.Bottom), initDragScanRect.Top + 100 - initDragScanRect.Bottom);
						scanRect.Height = initDragScanRect.Height + Math.Round(yDelta);
						break;

					case RectAreaType.BorderLeft:
						xDelta = Math.Max(Math.Min(xDelta, initDragScanRect.Right - initDragScanRect.Left - 100), -initDragScanRect.Left);
						scanRect.X = initDragScanRect.X + Math.Round(xDelta);
						scanRect.Width = initDragScanRect.Width - Math.Round(xDelta);
						break;

					case RectAreaType.BorderRight:
						xDelta = Math.Max(Math.Min(xDelta, maxSize.Width - initDragScanRect.Right), initDragScanRect.Left + 100 - initDragScanRect.Right);
						scanRect.Width = initDragScanRect.Width + Math.Round(xDelta);
						break;
				}

				updateSelectionFrame();
				updateScanRectDescription();
				return;
			}

			// With no drag running, the cursor only reflects the area under the pointer.
			RectAreaType type = getPointType(selectionRect, point);

			switch (type)
			{
				case RectAreaType.None:
					this.Cursor = null;
					break;

				case RectAreaType.Inside:
					this.Cursor = Cursors.Hand;
					break;

				case RectAreaType.CornerNW:
					this.Cursor = Cursors.SizeNWSE;
					break;

				case RectAreaType.CornerSE:
					this.Cursor = Cursors.SizeNWSE;
					break;

				case RectAreaType.CornerNE:
					this.Cursor = Cursors.SizeNESW;
					break;

				case RectAreaType.CornerSW:
					this.Cursor = Cursors.SizeNESW;
					break;

				case RectAreaType.BorderTop:
					this.Cursor = Cursors.SizeNS;
					break;

				case RectAreaType.BorderBottom:
					this.Cursor = Cursors.SizeNS;
					break;

				case RectAreaType.BorderLeft:
					this.Cursor = Cursors.SizeWE;
					break;

				case RectAreaType.BorderRight:
					this.Cursor = Cursors.SizeWE;
					break;
			}
		}

		private void preview_MouseLeave(object sender, MouseEventArgs e)
		{
			// During a drag, capture keeps events coming, so the cursor is left as it is.
			if (dragAreaType == RectAreaType.None)
				this.Cursor = null;
		}

		/// <summary>
		/// Maps scanRect into canvas pixels as selectionRect, sets the shading border's four
		/// thicknesses to the gaps around it, and moves the selection border onto it. For example,
		/// with ratio 0.02, previewRect 182 x 300 at (129, 20) and scanRect (500, 1000, 4000,
		/// 5000), selectionRect is (139, 40, 80, 100) and the thicknesses are 10, 20, 92 and 180.
		/// </summary>
		private void updateSelectionFrame()
		{
			if (!isPreviewAllowed || forUserScanner)
				return;

			Border selectionBorder = (Border)previewCanvas.Children.Last();
			Border transperentArea = (Border)previewCanvas.Children[previewCanvas.Children.Count - 2];

			double xOffset = scanRect.Left * ratio;
			double yOffset = scanRect.Top * ratio;
			selectionRect = new Rect(
									new Point(previewRect.Left + xOffset, previewRect.Top + yOffset), 
									new Size(scanRect.Width * ratio, scanRect.Height * ratio)
									);

			double rightOffset = previewRect.Width - selectionRect.Width - xOffset;
			double downOffset = previewRect.Height - selectionRect.Height - yOffset;

			transperentArea.BorderThickness = new Thickness(Math.Round(xOffset), Math.Round(yOffset), Math.Round(rightOffset), Math.Round(downOffset));

			selectionBorder.SetValue(Canvas.LeftProperty, selectionRect.Left);
			selectionBorder.SetValue(Canvas.TopProperty, selectionRect.Top);
			selectionBorder.Width = selectionRect.Width;
			selectionBorder.Height = selectionRect.Height;
		}

		/// <summary>
		/// Resets the profile in the script and reloads every control from it before releasing
		/// objects, because initControlsValue makes its own script calls with the same handle.
		/// </summary>
		private void resetClicked(object sender, RoutedEventArgs e)
		{
			try
			{
				double scanProfileIndex = keepScanProfileObj();
				HtmlPage.Window.Invoke("ScanProfile_ResetScanSettingToDefault", scanProfileIndex);
				initControlsValue(scanProfileIndex);
				HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
			}
			catch (Exception exception)
			{
				App.ShowLastScanPluginError(exception, true);
			}
		}

		/// <summary>
		/// The preview layout depends on the canvas size, so every resize rebuilds it.
		/// </summary>
		private void previewCanvas_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			updatePreview();
		}

		/// <summary>
		/// rect is a struct copy, so inflating it by activeRadius on each side leaves the caller's
		/// value unchanged. Handles are 2 * activeRadius + 1 pixels, or half the inflated side if
		/// that is smaller. Corners are tested before borders, so a corner wins where they overlap.
		/// For example, a selection at (50, 50, 100, 60) inflates to (48, 48, 104, 64) with 5 x 5
		/// handles, so (50, 50) is CornerNW and (100, 49) is BorderTop.
		/// </summary>
		private RectAreaType getPointType(Rect rect, Point pt)
		{
			rect.X -= activeRadius;
			rect.Y -= activeRadius;
			rect.Width += 2 * activeRadius;
			rect.Height += 2 * activeRadius;
			int actualRadiusWidth = (int)Math.Min(2 * activeRadius + 1, rect.Width / 2);
			int actualRadiusHeight = (int)Math.Min(2 * activeRadius + 1, rect.Height / 2);

			if (rect.Contains(pt))
			{
				Rect corner = new Rect(
					new Point(rect.Left, rect.Top),
					new Size(actualRadiusWidth, actualRadiusHeight));
				if (corner.Contains(pt))
					return RectAreaType.CornerNW;

				corner = new Rect(
					new Point(rect.Right - actualRadiusWidth, rect.Top),
					new Size(actualRadiusWidth, actualRadiusHeight));
				if (corner.Contains(pt))
					return RectAreaType.CornerNE;

				corner = new Rect(
					new Point(rect.Left, rect.Bottom - actualRadiusHeight),
					new Size(actualRadiusWidth, actualRadiusHeight));
				if (corner.Contains(pt))
					return RectAreaType.CornerSW;

				corner = new Rect(
					new Point(rect.Right - actualRadiusWidth, rect.Bottom - actualRadiusHeight),
					new Size(actualRadiusWidth, actualRadiusHeight));
				if (corner.Contains(pt))
					return RectAreaType.CornerSE;

				Rect border = new Rect(
					new Point(rect.Left, rect.Top),
					new Size(rect.Width, actualRadiusHeight));
				if (border.Contains(pt))
					return RectAreaType.BorderTop;

				border = new Rect(
					new Point(rect.Left, rect.Bottom - actualRadiusHeight),
					new Size(rect.Width, actualRadiusHeight));
				if (border.Contains(pt))
					return RectAreaType.BorderBottom;

				border = new Rect(
					new Point(rect.Left, rect.Top),
					new Size(actualRadiusWidth, rect.Height));
				if (border.Contains(pt))
					return RectAreaType.BorderLeft;

				border = new Rect(
					new Point(rect.Right - actualRadiusWidth, rect.Top),
					new Size(actualRadiusWidth, rect.Height));
				if (border.Contains(pt))
					return RectAreaType.BorderRight;

				return RectAreaType.Inside;
			}

			return RectAreaType.None;
		}
	}
}
