/*
 * Lets the user pick a batch type and start scanning or importing into a new batch, and keeps the
 * batch list beside it up to date. It talks to a scanning plugin through JavaScript functions
 * called with HtmlPage.Window.Invoke: numbers returned by Keep* calls are passed back as handles,
 * and on success each sequence ends with ScanPlugin_ReleaseObjects. On Loaded it fills the
 * batch-type combo, then handles either batch-creation parameters or a rescan task passed in by
 * the page. Three one-shot timers poll the batch list, the rescan-task list and upload progress;
 * each tick stops its timer, and UpdateBatchList starts it again. Splitter row heights and the
 * "rescan tasks only" switch are kept in site isolated storage.
 */
using System;
using System.IO;
using System.IO.IsolatedStorage;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Scanning.PageVerification;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class SelectBatchTypeControl : UserControl
	{
		// Список отсортированных по имени типов пакетов хранится в виде массива структур:
		private struct BatchTypeDesc
		{
			public int Index; // Номер типа пакета в списке типов пакетов плагина
			public int ID; // Собственно Идентификатор типа пакета
			public string Name; // Его имя

			public BatchTypeDesc(int index, int id, string name)
			{
				Index = index;
				ID = id;
				Name = name;
			}
			// Отображается в ComboBox именно это значение
			public override string ToString()
			{
				return Name;
			}
			/// <summary>
			/// Comparison for List.Sort: a type with ID 0 always comes first, the rest are ordered
			/// by name with String.Compare. Example: (5,"B"), (0,"Z"), (3,"A") sorts to "Z", "A",
			/// "B". Two entries with the same ID compare as equal whatever their names.
			/// </summary>
			public static int Sort(BatchTypeDesc x, BatchTypeDesc y)
			{
				if (x.ID == y.ID) return 0;
				if (x.ID == 0) return -1;
				if (y.ID == 0) return 1;
				return String.Compare (x.Name, y.Name);
			}
		};

		/// <summary>
		/// Batch type IDs in plugin order, so batchTypeIDs[desc.Index] gives the ID of a combo
		/// item. It also serves as the full set of visible types when the type filter is off.
		/// </summary>
		private List<int> batchTypeIDs = new List<int>();

		/// <summary>
		/// Each timer runs once per start: its tick handler stops it first, and it runs again only
		/// when UpdateBatchList or the upload tick starts it.
		/// </summary>
		private DispatcherTimer updateListTimer = new DispatcherTimer();
		private DispatcherTimer updateRescanListTimer = new DispatcherTimer();
		private DispatcherTimer updateUploadingBatchesTimer = new DispatcherTimer();
		/// <summary>
		/// Filled once on Loaded and checked in order by LayoutRoot_KeyDown; the first hotkey that
		/// accepts the key wins.
		/// </summary>
		private List<HotKey> hotKeys = new List<HotKey>();
		/// <summary>
		/// Stays true until BatchTypeCombo.Focus() succeeds in a LayoutUpdated pass, so the first
		/// focus attempts that fail are retried on later layouts.
		/// </summary>
		private bool needFocus = true;

		/// <summary>
		/// File names in the site's isolated storage; the matching read code is in the constructor
		/// and the write code is in the splitter and filter-switch handlers.
		/// </summary>
		const string rowHeightsFileName = "ScanStationBatchListRowHeights";
		const string showOnlyForRescanFileName = "ScanStationBatchListShowOnlyForRescan";

		/// <summary>
		/// The control that had focus before a child window opened; set by keepFocus and cleared
		/// once focus is returned.
		/// </summary>
		private Control focusControl = null;

		/// <summary>
		/// selectedBorderColor marks the active list filter; highlightedBorderColor is shown only
		/// while the mouse is over the inactive one.
		/// </summary>
		private Color selectedBorderColor = Color.FromArgb (0xff, 0xe4, 0xe9, 0xed);
		private Color highlightedBorderColor = Color.FromArgb (0xff, 0xf4, 0xf9, 0xfd);

		/// <summary>
		/// Restores saved settings before the control is loaded. Any failure, such as a missing
		/// store, a malformed line or a bool.Parse error, is swallowed, so the XAML defaults stay
		/// in place.
		/// </summary>
		public SelectBatchTypeControl()
		{
			InitializeComponent();
			this.Loaded += SelectBatchTypeControl_Loaded;

			try
			{
				using (IsolatedStorageFile ifile = IsolatedStorageFile.GetUserStoreForSite())
				{
					// Загружаем из сохранённых данных установки высоты строк
					if (ifile.FileExists(rowHeightsFileName))
					{
						using (IsolatedStorageFileStream istream = ifile.OpenFile(rowHeightsFileName, FileMode.Open))
						{
							using (StreamReader sr = new StreamReader(istream))
							{
								string str = sr.ReadLine();
								sr.Close();
								// The stored line holds two GridLength values separated by ';',
								// written by GridSplitter_LostMouseCapture; any other count of
								// parts is ignored.
								string[] heights = str.Split(';');
								// Only rows 0 and 2 are sized; row 1 lies between them, where the
								// splitter sits.
								if (heights.Length == 2)
								{
									LayoutRoot.RowDefinitions[0].Height = PageVerification.ThumbnailView.GenerateGridLengthFromString(heights[0]);
									LayoutRoot.RowDefinitions[2].Height = PageVerification.ThumbnailView.GenerateGridLengthFromString(heights[1]);
								}
							}
						}
					}
					if (ifile.FileExists (showOnlyForRescanFileName))
					{
						using (IsolatedStorageFileStream istream = ifile.OpenFile(showOnlyForRescanFileName, FileMode.Open))
						{
							using (StreamReader sr = new StreamReader(istream))
							{
								string str = sr.ReadLine();
								sr.Close();
								// Written as bool.ToString() by
								// SwitchBatchBorder_MouseLeftButtonDown, so "True" or "False"
								// parses back here.
								BatchList.ShowRescanTasks = bool.Parse (str);
							}
						}
					}
				}
			}
			catch (Exception) {}
		}

		/// <summary>
		/// Copies the contents into dst rather than assigning the list, so BatchList keeps its own
		/// list object and changes to one list never show in the other.
		/// </summary>
		private void copyArray (List<int> src, List<int> dst)
		{
			dst.Clear();
			foreach (int n in src) dst.Add (n);
		}

		/// <summary>
		/// Runs the startup sequence: fills the combo, starts list polling through
		/// Batch.UpdateRescanBatchInfos and Batch.UpdateBatchInfos, then handles page-supplied
		/// batch parameters or, failing that, a rescan task ID. Any plugin error is shown through
		/// App.ShowLastScanPluginError.
		/// </summary>
		private void SelectBatchTypeControl_Loaded(object sender, RoutedEventArgs e)
		{
			// Each of the four controls is moved one place earlier in the tab order, and this runs
			// every time Loaded fires.
			BatchTypeCombo.TabIndex--;
			BatchTypeProps.TabIndex--;
			BatchTypeFilter.TabIndex--;
			ScanButton.TabIndex--;

			// Ctrl+Alt+S scans and Ctrl+Alt+O imports, the same as the Scan and Import buttons.
			hotKeys.Add (new HotKey (Shortcut.CtrlAltS, scanHotKey, scanHotKeyPressed));
			hotKeys.Add (new HotKey (Shortcut.CtrlAltO, importHotKey, importHotKeyPressed));

			// Заполняем массив batchTypeIDs и список выбора доступными типами пакетов
			batchTypeIDs.Clear();
			try
			{
				// JavaScript numbers come back as double, which is why counts, IDs and indexes
				// below are cast as (int)(double).
				HtmlPage.Window.Invoke ("ScanPlugin_InitScanning");
				double count = (double) HtmlPage.Window.Invoke ("ScanPlugin_getBatchTypeCount");
				List<BatchTypeDesc> batchTypes = new List<BatchTypeDesc>();
				for (int i = 0; i < count; i++)
				{
					// The handle for the i-th plugin batch type; it feeds BatchType_getID and
					// BatchType_getName, and its ID goes into batchTypeIDs at position i.
					double bt = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", i);
					batchTypeIDs.Add ((int) (double) HtmlPage.Window.Invoke ("BatchType_getID", bt));
					batchTypes.Add (new BatchTypeDesc (i, batchTypeIDs.Last(), (string) HtmlPage.Window.Invoke ("BatchType_getName", bt)));
				}
				// Sorting reorders only the display; each entry keeps Index, its plugin position,
				// which later calls need.
				batchTypes.Sort (BatchTypeDesc.Sort);
				// The plugin's current type is given by plugin position, so it is matched against
				// Index rather than the combo position.
				int curIndex = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_getCurrentBatchTypeIndex");

				// Defaults to the first sorted item when no entry has Index equal to curIndex.
				// Example: plugin order A(ID 5), B(ID 0), C(ID 3) with curIndex 2 sorts to B, A, C
				// and selects combo position 2.
				int selIndex = 0;
				foreach (BatchTypeDesc bt in batchTypes)
				{
					BatchTypeCombo.Items.Add (bt);
					if (bt.Index == curIndex)
					{
						selIndex = BatchTypeCombo.Items.Count - 1;
					}
				}
				BatchTypeCombo.SelectedIndex = selIndex;
				HtmlPage.Window.Invoke ("ScanPlugin_ReleaseObjects");
			}
			catch (Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}
			// At start every loaded type is visible; updateBatchTypeFilter narrows this to one
			// type later.
			copyArray (batchTypeIDs, BatchList.VisibleBatchTypeIDs);
			// The two borders act as a two-way switch: the one matching ShowRescanTasks gets the
			// selected color, the other stays white.
			RescanTaskBorder.Background = new SolidColorBrush (BatchList.ShowRescanTasks ? selectedBorderColor : Colors.White);
			AllBatchBorder.Background = new SolidColorBrush (BatchList.ShowRescanTasks ? Colors.White : selectedBorderColor);

			// Intervals are 5 s for the batch list, 30 s for rescan tasks and 500 ms for upload
			// progress.
			updateListTimer.Interval = new TimeSpan (0, 0, 0, 5);
			updateListTimer.Tick += updateListTimer_Tick;
			updateRescanListTimer.Interval = new TimeSpan (0, 0, 0, 30);
			updateRescanListTimer.Tick += updateRescanListTimer_Tick;
			updateUploadingBatchesTimer.Interval = new TimeSpan (0, 0, 0, 0, 500);
			updateUploadingBatchesTimer.Tick += updateUploadingBatchesTimer_Tick;

			Batch.UpdateRescanBatchInfos();
			// True only when App.OpenRescanTaskId is non-negative and matches the RescanTaskID of
			// an entry in Batch.RescanTasks.
			bool rescanTaskIdFound = false;
			if (App.OpenRescanTaskId >= 0)
			{
				foreach (Batch batch in Batch.RescanTasks)
				{
					if (batch.RescanTaskID == App.OpenRescanTaskId)
					{
						rescanTaskIdFound = true;
						break;
					}
				}
			}
			// Passes true only when there are no batch-creation parameters and no matching rescan
			// task to open.
			Batch.UpdateBatchInfos (String.IsNullOrEmpty (App.CreateBatchParamsStr) && !rescanTaskIdFound);

			// Параметры создания пакета, переданные приложению веб-страницей
			if (!String.IsNullOrEmpty (App.CreateBatchParamsStr))
			{
				// Поскольку код, увы, будет нечитаемым, пояснения:
				// 1. Строка состоит из закодированных Base 64 данных UTF-8
				/* 2. Содержимое строки - следующие разделённые амперсандом параметры:
				  
					(а) &batchName=строка - имя создаваемого пакета (пакет переименовывается,
					если его имя отличается)
					
					(б) &batchType=имя - тип создаваемого пакета
					
					(в) &paramNName=строка - имя N-го параметра регистрации пакета (N - целое число,
					а не буква);
					
					(г) &paramNValue=строка - значение N-го параметра;
					
					(д) &paramNRequired=true;
					
					(е) &paramNReadonly=true;
					
					Параметры одного номера всегда идут в заранее определённом порядке: имя - значение -
					обязательность - только для чтения - элементы списка.

					(ж) &paramNLIM=строка_значение_элемента_списка - M-й элемент списка значений;
				*/

				byte[] paramsBytes = Convert.FromBase64String (HttpUtility.HtmlDecode (App.CreateBatchParamsStr));
				// The decoded text splits on '&'. It begins with '&', so words[0] is the text
				// before the first '&' and is skipped by starting index at 1.
				string paramsStr = Encoding.UTF8.GetString (paramsBytes, 0, paramsBytes.Length);
				// Cleared before use, so a later Loaded does not create the same batch again.
				App.CreateBatchParamsStr = "";
				string[] words = paramsStr.Split ('&');
				try
				{
					// A failed license check is reported, but creation still goes ahead.
					HtmlPage.Window.Invoke ("ScanPlugin_VerifyLicense");
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
				}
				try
				{
					// 1. Создаём пакет
					int index = 1;
					string newBatchName = "";
					// Position matters: batchName is read only from words[1] and batchType only
					// from the next word. Example: "&batchType=T&param1Name=N" leaves the name
					// empty and reads the type from words[1].
					if (words.Length > index && words[index].StartsWith ("batchName"))
					{
						newBatchName = HttpUtility.UrlDecode (words[index].Substring (words[index].IndexOf ('=') + 1));
						index++;
					}
					string newBatchType = "";
					if (words.Length > index && words[index].StartsWith ("batchType"))
					{
						newBatchType = HttpUtility.UrlDecode (words[index].Substring (words[index].IndexOf ('=') + 1));
						index++;
					}
					// Если тип пакета не найден - берём первый
					int btIndex = ((BatchTypeDesc) BatchTypeCombo.Items.First()).Index;
					// Exact name match; if two types share a name, the one sorted first wins.
					foreach (BatchTypeDesc no in BatchTypeCombo.Items)
					{
						if (no.Name == newBatchType)
						{
							btIndex = no.Index;
							break;
						}
					}
					// The batch is created from the plugin index of the chosen type, and the
					// returned batch number is opened as the current batch.
					int batch = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_CreateBatch", btIndex);
					HtmlPage.Window.Invoke ("ScanPlugin_OpenBatch", batch);
					// Получили текущий пакет

					// 2. Получили его параметры:
					bool neededSave = false;
					// neededSave collects every change below, so CurrentBatch_Save runs only if
					// the rename or some parameter actually changed the batch.
					double curInfo = (double) HtmlPage.Window.Invoke ("CurrentBatch_KeepInfo");
					// 3. Меняем имя
					if (newBatchName.Length > 0)
					{
						// The rename is skipped when the name is empty or already equal.
						if (newBatchName != (string) HtmlPage.Window.Invoke ("BatchInfo_getName", curInfo))
						{
							HtmlPage.Window.Invoke ("CurrentBatch_Rename", newBatchName);
							neededSave = true;
						}
					}
					// 4. Получаем параметры регистрации
					double curParams = (double) HtmlPage.Window.Invoke ("CurrentBatch_KeepRegParams");
					// 5. Перебираем параметры, сравниваем с уже имеющимися, добавляем то, чего нет
					int count = (int) (double) HtmlPage.Window.Invoke ("RegistrationParameters_getCount", curParams);
					// Получаем, что имеем, в виде массива имён существующих параметров
					List<string> paramsList = new List<string>();
					// paramsList mirrors the batch's parameter names in collection order, so a
					// name's position in it is the item index for RegistrationParameters_KeepItem.
					for (int i = 0; i < count; i++)
					{
						double rp = (double) HtmlPage.Window.Invoke ("RegistrationParameters_KeepItem", curParams, i);
						paramsList.Add ((string) HtmlPage.Window.Invoke ("RegistrationParameter_getName", rp));
					}
					// Parameters are read as param1, param2, ... in strict sequence; the loop ends
					// at the first word that is not the next expected "paramNName", so a gap in
					// numbering drops everything after it.
					int cn = 1;
					while (true)
					{
						// Берём следующий параметр из переданной строки
						string curName = "param" + cn.ToString() + "Name";
						// Позиция в коллекции параметров, которая будет использована для
						// записи нового параметра в пакет
						int findIndex = -1;
						bool inserted = false;
						// The name must be at the current word; every following field of this
						// number is optional but must come in the fixed order name, value,
						// required, readonly, list items.
						if (!(words.Length > index && words[index].StartsWith (curName)))
						{
							break;
						}
						string name = HttpUtility.UrlDecode (words[index].Substring (words[index].IndexOf ('=') + 1));
						index++;
						// Ищем, нет ли такового уже в коллекции текущего пакета
						findIndex = paramsList.IndexOf (name);
						// A new name is appended at the end both in the plugin collection and in
						// paramsList, keeping the two in step for later lookups.
						if (findIndex < 0)
						{
							// Нету. Записываем в конец
							findIndex = paramsList.Count;
							HtmlPage.Window.Invoke ("RegistrationParameters_InsertAt", curParams, findIndex, name);
							paramsList.Add (name);
							inserted = true;
							neededSave = true;
						}
						// Handle to the parameter being filled, whether it already existed or was
						// just inserted.
						double curReg = (double) HtmlPage.Window.Invoke ("RegistrationParameters_KeepItem", curParams, findIndex);
						// Значение
						curName = "param" + cn.ToString() + "Value";
						// A value word is always consumed, even when it is not applied.
						if (words.Length > index && words[index].StartsWith (curName))
						{
							string val = HttpUtility.UrlDecode (words[index].Substring (words[index].IndexOf ('=') + 1));
							index++;
							// Applied to new parameters and to ones the batch already had
							// (findIndex < count). Example: with count 3, if "X" is inserted at 3
							// and a later paramN again names "X", findIndex is 3 and inserted is
							// false, so that value is skipped.
							if (inserted || findIndex < count)
							{
								// '&paramXValue=text' - Далее - меняем значение
								HtmlPage.Window.Invoke ("RegistrationParameter_setValue", curReg, val);
								neededSave = true;
							}
						}
						// Обязателен для заполнения
						curName = "param" + cn.ToString() + "Required";
						// Only the presence of the word matters; the text after '=' is not read.
						// Required, readonly and list items are set only on parameters inserted by
						// this call.
						if (words.Length > index && words[index].StartsWith (curName))
						{
							index++;
							if (inserted)
							{
								HtmlPage.Window.Invoke ("RegistrationParameter_setIsRequired", curReg, true);
								neededSave = true;
							}
						}
						// Только для чтения
						curName = "param" + cn.ToString() + "Readonly";
						if (words.Length > index && words[index].StartsWith (curName))
						{
							index++;
							if (inserted)
							{
								HtmlPage.Window.Invoke ("RegistrationParameter_setIsReadOnly", curReg, true);
								neededSave = true;
							}
						}
						// List items are numbered from 1 in the string and inserted at position ln
						// - 1, so LI1 goes to position 0.
						int ln = 1;
						// Далее - значения списка
						while (true)
						{
							curName = "param" + cn.ToString() + "LI" + ln.ToString();
							if (!(words.Length > index && words[index].StartsWith (curName)))
							{
								break;
							}
							string val = HttpUtility.UrlDecode (words[index].Substring (words[index].IndexOf ('=') + 1));
							index++;
							if (inserted)
							{
								HtmlPage.Window.Invoke ("RegistrationParameter_InsertListValueItemAt", curReg, ln - 1, val);
								neededSave = true;
							}
							ln++;
						}
						// Next parameter number; index already points past all words consumed for
						// this one.
						cn++;
					}
					// Handles are released before the save and before the main page switches to
					// the batch view.
					HtmlPage.Window.Invoke ("ScanPlugin_ReleaseObjects");
					if (neededSave) HtmlPage.Window.Invoke ("CurrentBatch_Save");
					((MainPage) App.Current.RootVisual).ShowCurrentBatch();
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
				}
			}
			else if (App.OpenRescanTaskId >= 0)
			{
				// First looks for a batch already made for this rescan task; only if none exists
				// and the task is listed does the plugin process the task into a new batch.
				int batch = -1;
				foreach (Batch batch1 in	Batch.Batches)
				{
					if (batch1.RescanTaskID == App.OpenRescanTaskId)
					{
						batch = batch1.ID;
						break;
					}
				}
				// When neither a batch nor a task is found, nothing opens and App.OpenRescanTaskId
				// stays set.
				if (batch >= 0 || rescanTaskIdFound)
				{
					try
					{
						if (batch < 0)
						{
							batch = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_ProcessRescanTask", App.OpenRescanTaskId);
						}
						HtmlPage.Window.Invoke ("ScanPlugin_OpenBatch", batch);
					}
					catch(Exception exc)
					{
						App.ShowLastScanPluginError (exc, true);
					}
					// Reset even when opening failed, so the task is not tried again on a later
					// Loaded.
					App.OpenRescanTaskId = -1;
					((MainPage) App.Current.RootVisual).ShowCurrentBatch();
				}
			}
		}

		/// <summary>
		/// Also stops the upload timer so that progress polling does not run while the full batch
		/// list is being refreshed.
		/// </summary>
		private void updateListTimer_Tick(object sender, EventArgs e)
		{
			updateUploadingBatchesTimer.Stop();
			updateListTimer.Stop();
			Batch.UpdateBatchInfos (false);
		}

		/// <summary>
		/// Refreshes only the rescan-task data; UpdateBatchList(true) is where this timer is
		/// restarted.
		/// </summary>
		private void updateRescanListTimer_Tick(object sender, EventArgs e)
		{
			updateRescanListTimer.Stop();
			Batch.UpdateRescanBatchInfos();
		}

		// Каждые 500 мс опрашиваем состояния пакетов, которые сейчас передаются
		// на сервер.
		private void updateUploadingBatchesTimer_Tick(object sender, EventArgs e)
		{
			updateUploadingBatchesTimer.Stop();
			// Position i in Batch.Batches is passed to the plugin as the batch index, so this
			// relies on both lists having the same order.
			for (int i = 0; i < Batch.Batches.Count; i++)
			{
				// Если состояние пакета уже не "передаётся", это не в нашей компетенции
				Batch batch = Batch.Batches [i];
				try
				{
					// Only Waiting and Uploading batches are polled; others are left as they are.
					if (batch.Stage == Batch.BatchStage.Waiting || batch.Stage == Batch.BatchStage.Uploading)
					{
						double curInfo = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchInfo", i);
						// The plugin status number is cast straight to BatchStage, so both sides
						// must use the same numbering.
						Batch.BatchStage newStage = (Batch.BatchStage) (int) (double) HtmlPage.Window.Invoke ("BatchInfo_getStatus", curInfo);
						bool changed = false;
						if (newStage != batch.Stage)
						{
							// Any change to a stage other than Uploading ends this tick and
							// reloads the whole list; the timer is not restarted here, and
							// UpdateBatchList starts it again if needed.
							if (newStage != Batch.BatchStage.Uploading)
							{
								// Статус поменялся не по нашему запросу (например, пакет успешно передан).
								// Прекратить запросы, обновить список пакетов.
								HtmlPage.Window.Invoke ("ScanPlugin_ReleaseObjects");
								Batch.UpdateBatchInfos (false);
								return;
							}
							else
							{
								batch.Stage = newStage;
								changed = true;
							}
						}
						// Progress is read only while uploading; a Waiting batch that has not
						// changed stage is left unchanged.
						if (batch.Stage == Batch.BatchStage.Uploading)
						{
							int pages = (int) (double) HtmlPage.Window.Invoke ("BatchInfo_getUploadedPageCount", curInfo);
							if (pages != batch.UploadedPageCount)
							{
								batch.UploadedPageCount = pages;
								changed = true;
							}
						}
						// Освобождаем полученные объекты плагина
						HtmlPage.Window.Invoke ("ScanPlugin_ReleaseObjects");
						// The list item is redrawn only when the stage or page count actually
						// changed.
						if (changed) BatchList.UpdateItemStatus (batch.ID);
					}
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
				}
			}
			// Reached only when no batch left the upload states, so polling goes on every 500 ms.
			updateUploadingBatchesTimer.Start();
		}

		/// <summary>
		/// Refreshes the filter captions and restarts timers. With onlyRescan true the list content
		/// is redrawn only if it shows rescan tasks, the "all batches" caption is left as it is,
		/// and only the rescan timer restarts; otherwise the list and batch timers are refreshed.
		/// </summary>
		public void UpdateBatchList (bool onlyRescan=false)
		{
			if (!onlyRescan || BatchList.ShowRescanTasks)
			{
				BatchList.UpdateContent (false);
			}
			// Считаем пакеты видимых типов и среди них - задания на пересканирование
			int careCount = 0;
			// careCount counts batches of loaded types; careCount1 counts those among them with a
			// rescan task ID.
			int careCount1 = 0;
			foreach (Batch batch in Batch.Batches)
			{
				if (batchTypeIDs.IndexOf (batch.BatchTypeID) >= 0)
				{
					careCount++;
					if (batch.RescanTaskID >= 0) careCount1++;
				}
			}
			// Example: 10 batches of loaded types, 3 with rescan task IDs and 2 entries in
			// Batch.RescanTasks give 5 in the rescan caption and 7 in the all-batches caption.
			CareBatchText.Text = string.Format (StringRes.RescanTaskListFilter, Batch.RescanTasks.Count + careCount1);
			if (onlyRescan)
			{
				updateRescanListTimer.Start();
			}
			else
			{
				AllBatchText.Text = string.Format (StringRes.BatchListFilter, careCount - careCount1);
				updateListTimer.Start();
			}
			// Upload polling is restarted only if at least one batch is waiting or uploading.
			foreach (Batch batch in Batch.Batches)
			{
				if (batch.Stage == Batch.BatchStage.Waiting || batch.Stage == Batch.BatchStage.Uploading)
				{
					updateUploadingBatchesTimer.Start();
					break;
				}
			}
		}

		private void scanHotKeyPressed (object sender, EventArgs e)
		{
			scan();
		}

		private void importHotKeyPressed (object sender, EventArgs e)
		{
			import();
		}

		#region SelectBatchTypeControl events
		#region Initial focus
		/// <summary>
		/// LayoutUpdated fires often, so this keeps trying until the combo can take focus, then
		/// stops.
		/// </summary>
		private void LayoutRoot_LayoutUpdated (object sender, EventArgs e)
		{
			if (needFocus && BatchTypeCombo.Focus())
			{
				needFocus = false;
			}
		}
		#endregion
		#region ScansourceOptions
		/// <summary>
		/// Does nothing when the batch type fixes its own scan source (index &gt; 0). Otherwise the
		/// scanner window is opened for the global setting (-1); its second argument is true only
		/// when the type leaves scanning options unspecified.
		/// </summary>
		private void SelScanner_Click(object sender, RoutedEventArgs e)
		{
			bool needShowWindow = true;
			double bt = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
			double options = (double) HtmlPage.Window.Invoke ("BatchType_KeepScanningOptions", bt);
			bool separ = (bool) HtmlPage.Window.Invoke ("ScanningOptions_getDontSpecifyForBatchType", options);
			// separ true means the type leaves scanning options unspecified.
			if (!separ)
			{
				double profile = (double) HtmlPage.Window.Invoke ("ScanningOptions_KeepScanProfile", options);
				int sourceIndex = (int) (double) HtmlPage.Window.Invoke ("ScanProfile_getScanSourceIndex", profile);
				if (sourceIndex > 0) return; // В этом типе пакетов выбран конкретный источник,
				// и нет смысла запрашивать его для окна сканирования
				needShowWindow = false;
			}
			SelectScannerChildWindow scannerConfigChildWindow = new SelectScannerChildWindow (-1, needShowWindow);
			keepFocus (scannerConfigChildWindow);
			scannerConfigChildWindow.Closed += new EventHandler (settingsWindowClosed);
			scannerConfigChildWindow.Show();
		}

		/// <summary>
		/// The scan button text is refreshed only if the window was confirmed.
		/// </summary>
		private void settingsWindowClosed(object sender, EventArgs e)
		{
			SelectScannerChildWindow settingsWindow = (SelectScannerChildWindow) sender;
			if (settingsWindow.WasComfirmed)
			{
				updateScanButtonText ();
			}
		}

		/// <summary>
		/// Builds the text as the prefix plus a source name. A source fixed by the batch type
		/// disables scanner selection; otherwise the global profile's source (type -1) is shown, or
		/// "..." when there is none. The tooltip is the source name, which is empty if none was
		/// found.
		/// </summary>
		private void updateScanButtonText()
		{
			// Заполняем свойства кнопки следующими данными
			string descr = StringRes.ScannerButtonPrefix;
			string tooltip = "";
			try
			{
				double bt = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
				double options = (double) HtmlPage.Window.Invoke ("BatchType_KeepScanningOptions", bt);
				bool separ = (bool) HtmlPage.Window.Invoke ("ScanningOptions_getDontSpecifyForBatchType", options);
				if (!separ)
				{
					double profile = (double) HtmlPage.Window.Invoke ("ScanningOptions_KeepScanProfile", options);
					int sourceIndex = (int) (double) HtmlPage.Window.Invoke ("ScanProfile_getScanSourceIndex", profile);
					if (sourceIndex > 0)
					{
						double source = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepScanningSource", sourceIndex);
						tooltip = (string) HtmlPage.Window.Invoke ("ScanningSource_getName", source);
					}
				}
				if (tooltip.Length > 0)
				{
					SelScanner.IsEnabled = false;
					descr += tooltip;
				}
				else
				{
					// Reached when the type fixes no source, including when the plugin returns an
					// empty name for the source.
					SelScanner.IsEnabled = true;
					double bt1 = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", -1);
					double options1 = (double) HtmlPage.Window.Invoke ("BatchType_KeepScanningOptions", bt1);
					double profile1 = (double) HtmlPage.Window.Invoke ("ScanningOptions_KeepScanProfile", options1);
					int sourceIndex1 = (int) (double) HtmlPage.Window.Invoke ("ScanProfile_getScanSourceIndex", profile1);
					if (sourceIndex1 > 0)
					{
						double source = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepScanningSource", sourceIndex1);
						tooltip = (string) HtmlPage.Window.Invoke ("ScanningSource_getName", source);
					}
					descr += tooltip.Length > 0 ? tooltip : "...";
				}
				HtmlPage.Window.Invoke ("ScanPlugin_ReleaseObjects");
			}
			catch (Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}
			// Set even after an error, in which case the text may be just the prefix.
			ScannerButtonDescription.Text = descr;
			ToolTipService.SetToolTip (ScannerButtonDescription, tooltip);
		}
		#endregion

		/// <summary>
		/// Hotkeys are tried in order; an unmatched key moves focus to the plugin host element and
		/// is left unhandled so it can bubble on.
		/// </summary>
		private void LayoutRoot_KeyDown(object sender, KeyEventArgs e)
		{
			ModifierKeys mods = Keyboard.Modifiers;
			foreach (HotKey hk in hotKeys)
			{
				if (hk.OnKeyEvent (e.Key, mods))
				{
					e.Handled = true;
					return;
				}
			}
			setKeyboardFocus();
			e.Handled = false;
		}
		
		private void setKeyboardFocus()
		{
			HtmlPage.Plugin.Focus();
		}

		#region ScanButton
		// "Сканировать бумагу у этого устройства в новую партию"
		private void ScanButton_Click(object sender, RoutedEventArgs e)
		{
			scan();
		}

		/// <summary>
		/// Checks the license (a failure is shown, but the scan still goes on), then either asks
		/// for a scanner or creates a batch of the selected type and starts scanning at once.
		/// </summary>
		private void scan()
		{
			// 1. Вызывается функция ScanPlugin_VerifyLicense для проверки лицензии.
			try
			{
				HtmlPage.Window.Invoke ("ScanPlugin_VerifyLicense");
			}
			catch (Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}

			// 2. Проверяется, знает ли ScanPlugin о том, какое устройства для сканирования будет использоваться.
			bool rescan = false;
			// A disabled SelScanner means the batch type fixes its own source, so no device
			// question is needed and rescan stays false.
			if(SelScanner.IsEnabled)
			{
				try
				{
					double bt = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", -1);
					double options = (double) HtmlPage.Window.Invoke ("BatchType_KeepScanningOptions", bt);
					double profile = (double) HtmlPage.Window.Invoke ("ScanningOptions_KeepScanProfile", options);
					int sourceIndex = (int) (double) HtmlPage.Window.Invoke ("ScanProfile_getScanSourceIndex", profile);
					// No global source (index 0 or less) means a scanner must be chosen before
					// scanning.
					rescan = (sourceIndex <= 0);
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
					return;
				}
			}

			// 3. Если нет, показывается окно выбора устройства для сканирования.
			if (rescan)
			{
				// The scan is deferred: the batch is created in scanSettingsWindowClosed only if
				// the window is confirmed.
				double bt = (double) HtmlPage.Window.Invoke ("ScanPlugin_KeepBatchType", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
				double options = (double) HtmlPage.Window.Invoke ("BatchType_KeepScanningOptions", bt);
				bool needSelScanner = (bool) HtmlPage.Window.Invoke ("ScanningOptions_getDontSpecifyForBatchType", options);
				SelectScannerChildWindow wnd = new SelectScannerChildWindow (-1, needSelScanner);
				keepFocus (wnd);
				wnd.Closed += new EventHandler (scanSettingsWindowClosed);
				wnd.Show();
				return;
			}
			else
			{
				// StartScanPages gets false for scanning; import() passes true.
				try
				{
					// 4. Создаём пакет, открываем его и начинаем сканирование
					int batch = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_CreateBatch", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
					HtmlPage.Window.Invoke ("ScanPlugin_OpenBatch", batch);
					((MainPage) App.Current.RootVisual).StartScanPages (false);
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
					return;
				}
			}
		}

		private void scanSettingsWindowClosed(object sender, EventArgs e)
		{
			SelectScannerChildWindow settingsWindow = (SelectScannerChildWindow) sender;
			// Cancelling the window creates no batch.
			if (settingsWindow.WasComfirmed)
			{
				try
				{
					// Формируем полноценный пакет
					int oldBatch = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_CreateBatch", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
					HtmlPage.Window.Invoke ("ScanPlugin_OpenBatch", oldBatch);
					((MainPage) App.Current.RootVisual).StartScanPages (false);
				}
				catch (Exception exc)
				{
					App.ShowLastScanPluginError (exc, true);
				}
			}
		}
		#endregion

		// "Обработать файлы в новую партию". Кнопка "Импорт"
		private void ImportButton_Click(object sender, RoutedEventArgs e)
		{
			import();
		}

		/// <summary>
		/// Same flow as scan() without the scanner check: license check, create and open a batch of
		/// the selected type, then StartScanPages(true).
		/// </summary>
		private void import()
		{
			try
			{
				HtmlPage.Window.Invoke ("ScanPlugin_VerifyLicense");
			}
			catch (Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}
			try
			{
				int batch = (int) (double) HtmlPage.Window.Invoke ("ScanPlugin_CreateBatch", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
				HtmlPage.Window.Invoke ("ScanPlugin_OpenBatch", batch);
				((MainPage) App.Current.RootVisual).StartScanPages (true);
			}
			catch (Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}
		}

		// Сохраняет высоту строк
		private void GridSplitter_LostMouseCapture(object sender, MouseEventArgs e)
		{
			// Called when the splitter drag ends. GridLength.ToString gives forms such as "Auto",
			// "2*" or a pixel number, which the constructor parses back.
			try
			{
				string str = string.Join (";", LayoutRoot.RowDefinitions [0].Height, LayoutRoot.RowDefinitions [2].Height);
				using (IsolatedStorageFile ifile = IsolatedStorageFile.GetUserStoreForSite())
				{
					using (IsolatedStorageFileStream istream = ifile.OpenFile (rowHeightsFileName, FileMode.Create, FileAccess.Write))
					{
						using (StreamWriter sr = new StreamWriter (istream))
						{
							sr.WriteLine (str);
						}
					}
				}
			}
			catch (Exception) {}
		}

		#region Task type switching
		/// <summary>
		/// The highlight goes only to the inactive border: ShowRescanTasks equals "hovering
		/// AllBatchBorder" exactly when the hovered border is not the selected one. Example: with
		/// rescan tasks shown, hovering AllBatchBorder highlights it.
		/// </summary>
		private void SwitchBatchBorder_MouseEnter(object sender, MouseEventArgs e)
		{
			bool ListButtonHovered = sender == AllBatchBorder;
			if (BatchList.ShowRescanTasks == ListButtonHovered)
			{
				if (ListButtonHovered)
				{
					AllBatchBorder.Background = new SolidColorBrush (highlightedBorderColor);
				}
				else
				{
					RescanTaskBorder.Background = new SolidColorBrush (highlightedBorderColor);
				}
			}
		}

		/// <summary>
		/// Resets only the inactive border, so the selected color of the active one is kept.
		/// </summary>
		private void SwitchBatchBorder_MouseLeave(object sender, MouseEventArgs e)
		{
			bool ListButtonHovered = sender == AllBatchBorder;
			if (BatchList.ShowRescanTasks == ListButtonHovered)
			{
				if (ListButtonHovered)
				{
					AllBatchBorder.Background = new SolidColorBrush (Colors.White);
				}
				else
				{
					RescanTaskBorder.Background = new SolidColorBrush (Colors.White);
				}
			}
		}

		/// <summary>
		/// A click on the already active border changes nothing; a click on the other one swaps the
		/// colors, flips ShowRescanTasks and redraws the list.
		/// </summary>
		private void SwitchBatchBorder_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			if (BatchList.ShowRescanTasks)
			{
				if (sender == AllBatchBorder)
				{
					RescanTaskBorder.Background = new SolidColorBrush (Colors.White);
					AllBatchBorder.Background = new SolidColorBrush (selectedBorderColor);
					BatchList.ShowRescanTasks = false;
					BatchList.UpdateContent (false);
				}
			}
			else
			{
				if (sender == RescanTaskBorder)
				{
					AllBatchBorder.Background = new SolidColorBrush (Colors.White);
					RescanTaskBorder.Background = new SolidColorBrush (selectedBorderColor);
					BatchList.ShowRescanTasks = true;
					BatchList.UpdateContent (false);
				}
			}
			// The setting is written on every click, changed or not; write errors are ignored.
			try
			{
				using (IsolatedStorageFile ifile = IsolatedStorageFile.GetUserStoreForSite())
				{
					using (IsolatedStorageFileStream istream = ifile.OpenFile (showOnlyForRescanFileName, FileMode.Create, FileAccess.Write))
					{
						using (StreamWriter sr = new StreamWriter (istream))
						{
							sr.WriteLine (BatchList.ShowRescanTasks.ToString());
						}
					}
				}
			}
			catch (Exception) {}
		}
		#endregion
		#region Batch properties
		/// <summary>
		/// The window gets the plugin index of the selected type, not its combo position.
		/// </summary>
		private void BatchTypeProps_Click(object sender, RoutedEventArgs e)
		{
			BatchTypePropertiesChildWindow batchTypePropertiesWindow = new BatchTypePropertiesChildWindow (((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
			batchTypePropertiesWindow.Closed += new EventHandler (batchTypePropertiesClosed);
			keepFocus (batchTypePropertiesWindow);
			batchTypePropertiesWindow.Show();
		}

		private void BatchTypeFilter_Click(object sender, RoutedEventArgs e)
		{
			updateBatchTypeFilter ();
		}
		
		private void updateBatchTypeFilter()
		{
			// The filter applies only when the toggle is checked and a type is selected.
			bool showCurrentOnly = BatchTypeFilter.IsChecked == true && BatchTypeCombo.SelectedIndex >= 0;
			BatchTypeFilter.BorderThickness = new Thickness (showCurrentOnly ? 2 : 1);
			BatchTypeFilterImage.Source = new BitmapImage (new Uri (
				showCurrentOnly ? "Images/TypeFilterPressed.png" : "Images/TypeFilter.png", 
				UriKind.Relative));
			if (showCurrentOnly)
			{
				// The list is rebuilt only when it does not already hold exactly the selected
				// type's ID.
				if (BatchList.VisibleBatchTypeIDs.Count != 1 ||
					BatchList.VisibleBatchTypeIDs [0] != batchTypeIDs [((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index])
				{
					BatchList.VisibleBatchTypeIDs.Clear();
					BatchList.VisibleBatchTypeIDs.Add (batchTypeIDs [((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index]);
					BatchList.UpdateContent (false);
				}
			}
			else
			{
				// A single entry with more than one loaded type means the filter was on, so all
				// IDs are restored; with one loaded type the list is already complete.
				if (BatchList.VisibleBatchTypeIDs.Count == 1 && batchTypeIDs.Count != 1)
				{
					// Copy array:
					copyArray (batchTypeIDs, BatchList.VisibleBatchTypeIDs);
					BatchList.UpdateContent (false);
				}
			}
		}
		/// <summary>
		/// Handlers run in subscription order, so this Focus() runs before keepFocus's handler
		/// hands focus back to the control that had it.
		/// </summary>
		private void batchTypePropertiesClosed(object sender, EventArgs e)
		{
			BatchTypePropertiesChildWindow wnd = (BatchTypePropertiesChildWindow) sender;
			if (wnd.WasComfirmed)
			{
				updateScanButtonText ();
			}
			Focus();
		}

		private void BatchTypeCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
		{
			try
			{
				// The plugin is told the new current type by plugin index; errors are shown, and
				// the button text and filter are still updated.
				HtmlPage.Window.Invoke ("ScanPlugin_setCurrentBatchTypeIndex", ((BatchTypeDesc) BatchTypeCombo.SelectedValue).Index);
			}
			catch(Exception exc)
			{
				App.ShowLastScanPluginError (exc, true);
			}
			// The scan button reflects the new type's source, and an active type filter follows
			// the new selection.
			updateScanButtonText ();
			updateBatchTypeFilter ();
		}
		#endregion
		#endregion

		/// <summary>
		/// Only one control is remembered, so opening a second window before the first closes
		/// replaces it.
		/// </summary>
		private void keepFocus(ChildWindow wnd)
		{
			// Запоминаем элемент с фокусом, чтобы вернуть ему фокус после закрытия окна
			focusControl = FocusManager.GetFocusedElement() as Control;
			wnd.Closed += new EventHandler(returnFocusOnClosed);
		}
		
		/// <summary>
		/// focusControl is cleared after use, so closing another window later does not steal focus
		/// again.
		/// </summary>
		private void returnFocusOnClosed(object sender, EventArgs e)
		{
			if (focusControl != null)
			{
				focusControl.Focus();
				focusControl = null;
			}
		}
	}
}
