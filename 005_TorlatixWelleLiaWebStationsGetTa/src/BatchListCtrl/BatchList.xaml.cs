/*
 * Shows a sortable grid of scanning batches, builds one row per batch, and saves column widths and
 * sort choice between sessions. UpdateContent merges local and server batches according to
 * ShowMode, sorts them with BatchComparer on the column held in sortingColumn, and adds four
 * column controls per row. Those controls are also kept in currentControls, so the hover, delete,
 * stop and status handlers find a batch's controls by the Batch in each control's Tag. The header
 * grid LayoutHeader is the source of column widths. Splitter handlers copy its widths onto the
 * body grid LayoutRoot and write them to isolated storage, which the constructor reads back.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.IO.IsolatedStorage;
using System.IO;

namespace Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl
{
	public partial class BatchList : UserControl
	{
		/// <summary>
		/// Both settings files hold one line of values separated by ';'. Widths are four GridLength
		/// strings for columns 0, 2, 4 and 6; sorting is a column index and a bool.
		/// </summary>
		private const string columnWidthsFileName = "FrontOfficeBatchListColumnWidths";
		private const string columnSortFileName = "FrontOfficeBatchListColumnSort";

		public enum BatchListShowMode
		{
			All,
			Scanning,
			Verification
		}
		/// <summary>
		/// Read by UpdateContent on each rebuild, so a change shows only after the next call.
		/// </summary>
		public BatchListShowMode ShowMode = BatchListShowMode.All;

		/// <summary>
		/// Every column control currently in LayoutRoot, four per batch row; clearContent removes
		/// exactly these.
		/// </summary>
		private List<UserControl> currentControls = new List<UserControl>();
		/// <summary>
		/// Number of batch rows inserted into LayoutRoot.RowDefinitions, used to insert and later
		/// remove them at fixed positions.
		/// </summary>
		private int currentRowCount = 0;
		/// <summary>
		/// Header button of the sort column; its Tag holds the column index as a string ("0" to
		/// "5"), which BatchComparer and getColumnTitle use.
		/// </summary>
		HyperlinkButton sortingColumn;
		bool sortingAscending;

		/// <summary>
		/// Orders batches by one column index, matching the header Tags: 0 priority, 1 name, 2
		/// stage, 3 creation time, 4 documents, 5 pages.
		/// </summary>
		class BatchComparer : IComparer<Batch>
		{
			int nColumn;
			bool isAscending;

			public BatchComparer(int _nColumn, bool _isAscending)
			{
				nColumn = _nColumn;
				isAscending = _isAscending;
			}
			
			public int Compare(Batch x, Batch y)
			{
				int result = 0;
				switch (nColumn)
				{
					// The sign is reversed here, so "ascending" on priority puts larger Priority
					// values first; every other column puts smaller values first.
					case 0: result = (isAscending ? -1 : 1) * x.Priority.CompareTo(y.Priority); break;
					case 1: result = (isAscending ?  1 :-1) * x.Name.CompareTo(y.Name); break;
					case 2:
						result = (isAscending ? 1 : -1) * x.Stage.CompareTo(y.Stage);
						// Two batches both in Verification stage are further ordered by Confidence
						// in the same direction.
						if (result == 0 && x.Stage == Batch.ProcessingStage.Verification)
							result = (isAscending ? 1 : -1) * x.Confidence.CompareTo(y.Confidence);
						break;
					case 3: result = (isAscending ? 1 : -1) * x.CreationTime.CompareTo(y.CreationTime); break;
					case 4: result = (isAscending ? 1 : -1) * x.DocCount.CompareTo(y.DocCount); break;
					case 5: result = (isAscending ? 1 : -1) * x.PageCount.CompareTo(y.PageCount); break;
					// Other indexes reach ArgumentAssert with result left at 0; if that call
					// returns, the creation-time tie-break below decides.
					default: Tools.ArgumentAssert(false, ""); break;
				}
				// Equal keys fall back to creation time, so rows with equal priority, name or
				// counts still get a fixed order.
				if (result == 0)
					return (isAscending ? 1 : -1) * x.CreationTime.CompareTo(y.CreationTime);
				return result;
			}
		}

		public BatchList()
		{
			InitializeComponent();

			// Default sort is the creation-time column, descending, since sortingAscending starts
			// false and the header gets a down arrow.
			sortingColumn = TimeColumn;
			((TextBlock)TimeColumn.Content).Text += "▼";

            // Any exception while restoring settings is swallowed, so a missing, empty or
            // malformed file leaves the defaults, or whatever was applied before the failure.
            try
            {
                using (IsolatedStorageFile fileStorage = IsolatedStorageFile.GetUserStoreForSite())
                {
                    if (fileStorage.FileExists(columnWidthsFileName))
                    {
                        // Read file widths
                        using (IsolatedStorageFileStream stream = fileStorage.OpenFile(columnWidthsFileName, FileMode.Open))
                        {
                            using (StreamReader reader = new StreamReader(stream))
                            {
                                string str = reader.ReadLine();
                                reader.Close();

                                string[] columns = str.Split(new char[] { ';' });
                                // A line without exactly four parts is ignored, and the XAML
                                // widths stay.
                                if (columns.Length == 4)
                                {
                                    // Each stored width goes to the body grid and is then copied
                                    // to the header, so both grids line up from the start.
                                    LayoutRoot.ColumnDefinitions[0].Width = MainPage.GenerateGridLengthFromString(columns[0]);
                                    LayoutHeader.ColumnDefinitions[0].Width = LayoutRoot.ColumnDefinitions[0].Width;
                                    LayoutRoot.ColumnDefinitions[2].Width = MainPage.GenerateGridLengthFromString(columns[1]);
                                    LayoutHeader.ColumnDefinitions[2].Width = LayoutRoot.ColumnDefinitions[2].Width;
                                    LayoutRoot.ColumnDefinitions[4].Width = MainPage.GenerateGridLengthFromString(columns[2]);
                                    LayoutHeader.ColumnDefinitions[4].Width = LayoutRoot.ColumnDefinitions[4].Width;
                                    LayoutRoot.ColumnDefinitions[6].Width = MainPage.GenerateGridLengthFromString(columns[3]);
                                    LayoutHeader.ColumnDefinitions[6].Width = LayoutRoot.ColumnDefinitions[6].Width;
                                }
                            }
                        }
                    }
                    if (fileStorage.FileExists(columnSortFileName))
                    {
                        // Read sorting settings
                        using (IsolatedStorageFileStream stream = fileStorage.OpenFile(columnSortFileName, FileMode.Open))
                        {
                            using (StreamReader reader = new StreamReader(stream))
                            {
                                string str = reader.ReadLine();
                                reader.Close();

                                string[] columns = str.Split(new char[] { ';' });
                                // Example: "2;True" moves the marker to the status column and
                                // sorts it ascending.
                                if (columns.Length == 2)
                                {
                                    int sortingIndex = int.Parse(columns[0]);
                                    int defaultSortingIndex = int.Parse((string)sortingColumn.Tag);
                                    // The default header loses its arrow before sortingColumn
                                    // switches. Otherwise two headers would show a marker.
                                    if (sortingIndex != defaultSortingIndex)
                                    {
                                        ((TextBlock)sortingColumn.Content).Text = getColumnTitle(defaultSortingIndex);
                                        // getColumn gives null for an index outside 0 to 5. The
                                        // title update below then throws, and the catch ends the
                                        // restore.
                                        sortingColumn = getColumn(sortingIndex);
                                    }
                                    sortingAscending = bool.Parse(columns[1]);
                                    ((TextBlock)sortingColumn.Content).Text = getColumnTitle(sortingIndex) + (sortingAscending ? "▲" : "▼");
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
		}

		#region Public methods

		/// <summary>
		/// Rebuilds every row from scratch. Nothing is reused between calls, so event handlers are
		/// attached again to fresh controls.
		/// </summary>
		public void UpdateContent()
		{
			clearContent();

			List<Batch> batches = new List<Batch>();
			// Verification mode leaves out local batches. Scanning mode leaves out server batches.
			// Verification also keeps only server batches whose IsVerificationStage() is true. All
			// shows everything.
			if (ShowMode != BatchListShowMode.Verification)
				foreach (Batch localBatch in ServerWrapper.LocalBatches)
					batches.Add(localBatch);

			if (ShowMode != BatchListShowMode.Scanning)
				foreach (Batch serverBatch in (ServerWrapper.ServerBatches))
					if (ShowMode == BatchListShowMode.All || serverBatch.IsVerificationStage())
						batches.Add(serverBatch);

			// int.Parse throws if the header Tag is not a number string.
			BatchComparer comparer = new BatchComparer(int.Parse((string)sortingColumn.Tag), sortingAscending);
			batches.Sort(comparer);

			foreach (Batch batch in batches)
			{
				// Each new row goes right after the rows already added. The height is set on the
				// row before the last one, the same position clearContent removes from, so
				// trailing row definitions stay below the batch rows.
				LayoutRoot.RowDefinitions.Insert(currentRowCount + 1, new RowDefinition());
				LayoutRoot.RowDefinitions[LayoutRoot.RowDefinitions.Count - 2].Height = new GridLength(45);
				++currentRowCount;

				// The column controls are expected to carry their Batch in Tag; every handler
				// below casts Tag back to Batch.
				BatchNameColumnContent nameColumn = new BatchNameColumnContent(batch);
				nameColumn.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				nameColumn.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				nameColumn.PropertiesButton.MouseLeftButtonDown += new MouseButtonEventHandler(propertiesButton_Click);
				nameColumn.DeleteButton.MouseLeftButtonDown += new MouseButtonEventHandler(deleteButton_Click);
				RectangleGeometry clip = new RectangleGeometry();
				// The clip starts 10 pixels in and reaches far to the right, trimming the name
				// cell's left edge with 5-pixel rounded corners.
				clip.Rect = new Rect(10, 0, 2000, 45);
				clip.RadiusX = 5;
				clip.RadiusY = 5;
				nameColumn.Clip = clip;
				currentControls.Add(nameColumn);
				LayoutRoot.Children.Add(nameColumn);
				Grid.SetRow(nameColumn, currentRowCount);
				Grid.SetColumn(nameColumn, 0);

				BatchStatusColumnContent statusColumn = new BatchStatusColumnContent(batch);
				statusColumn.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				statusColumn.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				statusColumn.StopButton.MouseLeftButtonDown += new MouseButtonEventHandler(stopButton_Click);
				currentControls.Add(statusColumn);
				LayoutRoot.Children.Add(statusColumn);
				Grid.SetRow(statusColumn, currentRowCount);
				Grid.SetColumn(statusColumn, 2);

				BatchTimeColumnContent timeColumn = new BatchTimeColumnContent(batch);
				timeColumn.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				timeColumn.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				currentControls.Add(timeColumn);
				LayoutRoot.Children.Add(timeColumn);
				Grid.SetRow(timeColumn, currentRowCount);
				Grid.SetColumn(timeColumn, 4);

				BatchItemsColumnContent itemsColumn = new BatchItemsColumnContent(batch);
				itemsColumn.SizeChanged += new SizeChangedEventHandler(itemsColumnContent_SizeChanged);
				itemsColumn.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				itemsColumn.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				clip = new RectangleGeometry();
				// This clip starts 10 pixels to the left and is as wide as column 6.
				// itemsColumnContent_SizeChanged recalculates it from the column's actual width.
				clip.Rect = new Rect(-10, 0, LayoutRoot.ColumnDefinitions[6].Width.Value, 45);
				clip.RadiusX = 5;
				clip.RadiusY = 5;
				itemsColumn.Clip = clip;
				currentControls.Add(itemsColumn);
				LayoutRoot.Children.Add(itemsColumn);
				Grid.SetRow(itemsColumn, currentRowCount);
				Grid.SetColumn(itemsColumn, 6);
			}
			UpdateLayout();
		}

		/// <summary>
		/// Refreshes only the status cell of the first control whose batch ID matches. Nothing
		/// happens if the batch is not displayed.
		/// </summary>
		public void UpdateItemStatus(int batchID)
		{
			foreach (UserControl control in currentControls)
			{
				// The ID check comes before the type check, so the name and time cells of the same
				// batch are passed over until its status cell is found.
				if (((Batch)control.Tag).ID == batchID)
					if (control is BatchStatusColumnContent)
					{
						((BatchStatusColumnContent)control).UpdateStatus();
						break;
					}
			}
		}

		#endregion

		#region Event handlers

		/// <summary>
		/// Keeps the items cell's clip as wide as column 6 after resizes; the width given at
		/// creation may be a non-pixel GridLength value.
		/// </summary>
		private void itemsColumnContent_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			((RectangleGeometry)((BatchItemsColumnContent)sender).Clip).Rect = new Rect(-10, 0, LayoutRoot.ColumnDefinitions[6].ActualWidth, 45);
		}

		/// <summary>
		/// Highlights all four cells of the hovered batch, matching the Batch by reference, so the
		/// whole row lights up whichever cell the pointer enters.
		/// </summary>
		private void columnContent_MouseEnter(object sender, MouseEventArgs e)
		{
			Control item = (Control)sender;
			Batch batch = (Batch)item.Tag;
			foreach (UserControl control in currentControls)
			{
				if (((Batch)control.Tag) == batch)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Color.FromArgb(255, 238, 248, 251));
					Batch.LocalBatchStage stage = ((Batch)control.Tag).LocalStage;
					if (control is BatchNameColumnContent)
					{
						((BatchNameColumnContent)control).PropertiesButton.Visibility = Visibility.Visible;
						// Delete is offered only when the batch is not Opened, Waiting or
						// Uploading. Stop, below, is offered only while Waiting or Uploading.
						if (stage != Batch.LocalBatchStage.Opened &&
							stage != Batch.LocalBatchStage.Waiting &&
							stage != Batch.LocalBatchStage.Uploading)
							((BatchNameColumnContent)control).DeleteButton.Visibility = Visibility.Visible;
					}
					if (control is BatchStatusColumnContent)
					{
						if (stage == Batch.LocalBatchStage.Waiting ||
							stage == Batch.LocalBatchStage.Uploading)
							((BatchStatusColumnContent)control).StopButton.Visibility = Visibility.Visible;
					}
				}
			}
		}

		/// <summary>
		/// Undoes the highlight and hides every hover button for the row, whatever the stage.
		/// </summary>
		private void columnContent_MouseLeave(object sender, MouseEventArgs e)
		{
			Control item = (Control)sender;
			Batch batch = (Batch)item.Tag;
			foreach (UserControl control in currentControls)
			{
				if (((Batch)control.Tag) == batch)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Colors.White);
					if (control is BatchNameColumnContent)
					{
						((BatchNameColumnContent)control).PropertiesButton.Visibility = Visibility.Collapsed;
						((BatchNameColumnContent)control).DeleteButton.Visibility = Visibility.Collapsed;
					}
					if (control is BatchStatusColumnContent)
						((BatchStatusColumnContent)control).StopButton.Visibility = Visibility.Collapsed;
				}
			}
		}

		/// <summary>
		/// Must run before rows are rebuilt; it removes the same number of row definitions that
		/// UpdateContent inserted, always taking the one before the last.
		/// </summary>
		private void clearContent()
		{
			foreach (UserControl control in currentControls)
				LayoutRoot.Children.Remove(control);
			currentControls.Clear();

			while (currentRowCount > 0)
			{
				LayoutRoot.RowDefinitions.RemoveAt(LayoutRoot.RowDefinitions.Count - 2);
				--currentRowCount;
			}
		}

		/// <summary>
		/// Clicking a different header starts it ascending; clicking the current header flips the
		/// direction. The choice is saved, then the list is rebuilt.
		/// </summary>
		private void ColumnHeader_Click(object sender, RoutedEventArgs e)
		{
			HyperlinkButton button = (HyperlinkButton)sender;

			if (button != sortingColumn)
			{
				((TextBlock)sortingColumn.Content).Text = getColumnTitle(int.Parse((string)sortingColumn.Tag));
				sortingColumn = button;
				sortingAscending = true;
			}
			else
				sortingAscending = !sortingAscending;

			((TextBlock)sortingColumn.Content).Text = getColumnTitle(int.Parse((string)sortingColumn.Tag)) + (sortingAscending ? "▲" : "▼");

            try
            {
                // Written as "index;True" or "index;False", the form the constructor parses with
                // int.Parse and bool.Parse.
                string sortingInfo = string.Join(";", new string[] { (sortingColumn.Tag).ToString(), sortingAscending.ToString() });
                using (IsolatedStorageFile fileStorage = IsolatedStorageFile.GetUserStoreForSite())
                {
                    using (IsolatedStorageFileStream stream = fileStorage.OpenFile(columnSortFileName, FileMode.Create, FileAccess.Write))
                        using (StreamWriter writer = new StreamWriter(stream))
                            writer.WriteLine(sortingInfo);
                }
            }
            catch (Exception)
            {
            }

			UpdateContent();
		}

		/// <summary>
		/// Maps a stored column index back to its header button; used only when restoring the saved
		/// sort.
		/// </summary>
		private HyperlinkButton getColumn(int index)
		{
			switch (index)
			{
				case 0: return PriorityColumn; 
				case 1: return NameColumn; 
				case 2: return StatusColumn; 
				case 3: return TimeColumn; 
				case 4: return DocColumn; 
				case 5: return PageColumn;
				default: return null;
			}
		}

		private string getColumnTitle(int index)
		{
			switch (index)
			{
				case 0: return StringRes.BatchListColumnPr; 
				case 1: return StringRes.BatchListColumnName; 
				case 2: return StringRes.BatchListColumnStatus; 
				case 3: return StringRes.BatchListColumnCreated; 
				case 4: return StringRes.BatchListColumnDoc; 
				case 5: return StringRes.BatchListColumnPage;
				default: return "";
			}
		}

		/// <summary>
		/// The button is a Border inside a Grid that is the content of the column control, so two
		/// Parent steps reach the control whose Tag holds the Batch.
		/// </summary>
		private void propertiesButton_Click(object sender, MouseButtonEventArgs e)
		{
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			Border item = (Border)sender;
			Grid parentGrid = (Grid)item.Parent;
			Control control = (Control)parentGrid.Parent;
			Batch batch = (Batch)control.Tag;

			// Cancel hover
			foreach (UserControl ctrl in currentControls)
			{
				if ((Batch)ctrl.Tag == batch)
				{
					((Panel)ctrl.Content).Background = new SolidColorBrush(Colors.White);
					if (ctrl is BatchNameColumnContent)
					{
						((BatchNameColumnContent)ctrl).PropertiesButton.Visibility = Visibility.Collapsed;
						((BatchNameColumnContent)ctrl).DeleteButton.Visibility = Visibility.Collapsed;
					}
					if (ctrl is BatchStatusColumnContent)
						((BatchStatusColumnContent)ctrl).StopButton.Visibility = Visibility.Collapsed;
				}
			}

			BatchPropertiesChildWindow propertiesWindow = new BatchPropertiesChildWindow(batch);
			keepFocus(propertiesWindow);
			propertiesWindow.Show();
		}

		/// <summary>
		/// A single slot shared by every child window opened here; opening a second window before
		/// the first closes replaces the saved element.
		/// </summary>
		private Control focusControl = null;
		object deleteButtonClickSender;
		private void deleteButton_Click(object sender, MouseButtonEventArgs e)
		{
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			// Stored because the Closed handler gets only the dialog as sender. Only one pending
			// delete is tracked, and a second click before closing replaces it.
			deleteButtonClickSender = sender;
			MessageBoxChildWindow deleteWindow = new MessageBoxChildWindow(StringRes.BatchDeletingPrompt, true, true);
			deleteWindow.Title = StringRes.BatchDeletingPromptTitle;
			// Subscribed before keepFocus adds its handler, so on closing the delete runs first
			// and focus is restored afterwards.
			deleteWindow.Closed += new EventHandler(deletingWindowClosed);
			keepFocus(deleteWindow);
			deleteWindow.Show();
		}

		private void keepFocus(ChildWindow wnd)
		{
			focusControl = FocusManager.GetFocusedElement() as Control;
			wnd.Closed += new EventHandler(returnFocusOnClosed);
		}

		/// <summary>
		/// Restores focus once and clears the slot, so a later close with nothing saved does
		/// nothing.
		/// </summary>
		private void returnFocusOnClosed(object sender, EventArgs e)
		{
			if (focusControl != null)
			{
				focusControl.Focus();
				focusControl = null;
			}
		}

		private void deletingWindowClosed(object sender, EventArgs e)
		{
			// Cancel only drops the stored sender; the batch and the list are left unchanged.
			if (!((MessageBoxChildWindow)sender).OkClicked)
			{
				deleteButtonClickSender = null;
				return;
			}
			Border item = (Border)deleteButtonClickSender;
			Grid parentGrid = (Grid)item.Parent;
			Control control = (Control)parentGrid.Parent;
			Batch batch = (Batch)control.Tag;
			deleteButtonClickSender = null;

			// Cancel hover
			foreach (UserControl ctrl in currentControls)
			{
				if ((Batch)ctrl.Tag == batch)
				{
					((Panel)ctrl.Content).Background = new SolidColorBrush(Colors.White);
					if (ctrl is BatchNameColumnContent)
					{
						((BatchNameColumnContent)ctrl).PropertiesButton.Visibility = Visibility.Collapsed;
						((BatchNameColumnContent)ctrl).DeleteButton.Visibility = Visibility.Collapsed;
					}
					if (ctrl is BatchStatusColumnContent)
						((BatchStatusColumnContent)ctrl).StopButton.Visibility = Visibility.Collapsed;
				}
			}

			// Batches known locally are deleted through the page's ScanPlugin_DeleteBatch script
			// function, then the batch info is refreshed. Server-only batches go through
			// ServerWrapper.DeleteBatch behind a waiting window.
			if (batch.LocalStage != Batch.LocalBatchStage.NotLocal)
			{
				try
				{
					HtmlPage.Window.Invoke("ScanPlugin_DeleteBatch", batch.ID);
				}
				catch (System.Exception exc)
				{
					// A script failure is reported, but UpdateBatchInfos still runs afterwards.
					App.ShowLastScanPluginError(exc, true);
				}
				ServerWrapper.UpdateBatchInfos(false);
			}
			else
			{
				App.ShowWaitingWindow("", true);
				ServerWrapper.DeleteBatch(batch);
			}
		}

		private void stopButton_Click(object sender, MouseButtonEventArgs e)
		{
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			Border item = (Border)sender;
			Grid parentGrid = (Grid)item.Parent;
			Control control = (Control)parentGrid.Parent;
			Batch batch = (Batch)control.Tag;

			// Upload is stopped only for a Waiting or Uploading batch whose ID is still in
			// LocalBatches; any other click does nothing.
			if (batch.LocalStage == Batch.LocalBatchStage.Waiting ||
				batch.LocalStage == Batch.LocalBatchStage.Uploading)
				if (ServerWrapper.LocalBatches.Select((Batch localBatch) => { return localBatch.ID; }).Contains(batch.ID))
				{
					try
					{
						HtmlPage.Window.Invoke("ScanPlugin_StopBatchUploading", batch.ID);
					}
					catch (System.Exception exc)
					{
						App.ShowLastScanPluginError(exc, true);
					}
				}
		}

		/// <summary>
		/// True between a mouse press on a splitter and its release or loss of capture; while set,
		/// splitter_MouseMove copies header widths onto the body.
		/// </summary>
		private bool splitterMoved;
		private void splitter_LostMouseCapture(object sender, MouseEventArgs e)
		{
			// Losing capture ends the drag and is the one point where widths are saved, as
			// GridLength strings joined by ';'.
			splitterMoved = false;

            try
            {
                string columnInfo = string.Join(";", new object[] {
				    LayoutHeader.ColumnDefinitions[0].Width, 
				    LayoutHeader.ColumnDefinitions[2].Width,
				    LayoutHeader.ColumnDefinitions[4].Width,
				    LayoutHeader.ColumnDefinitions[6].Width
			    });
                using (IsolatedStorageFile fileStorage = IsolatedStorageFile.GetUserStoreForSite())
                {
                    using (IsolatedStorageFileStream stream = fileStorage.OpenFile(columnWidthsFileName, FileMode.Create, FileAccess.Write))
                        using (StreamWriter writer = new StreamWriter(stream))
                            writer.WriteLine(columnInfo);
                }
            }
            catch (Exception)
            {
            }
		}

		/// <summary>
		/// Column 7 of the header takes the gap between the scroll viewer and the body grid as a
		/// star width, never negative. Example: 800 and 780 give 20*, and 760 and 780 give 0*.
		/// </summary>
		private void LayoutRoot_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			LayoutHeader.ColumnDefinitions[7].Width = new GridLength(Math.Max(0, LayoutScroll.ActualWidth - LayoutRoot.ActualWidth), GridUnitType.Star);
		}

		private void splitter_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			splitterMoved = true;
		}

		private void splitter_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			splitterMoved = false;
		}

		private void splitter_MouseMove(object sender, MouseEventArgs e)
		{
			if (splitterMoved)
			{
				// The header is the source and the body follows, column by column, on each move
				// during a drag.
				LayoutRoot.ColumnDefinitions[0].Width = LayoutHeader.ColumnDefinitions[0].Width;
				LayoutRoot.ColumnDefinitions[2].Width = LayoutHeader.ColumnDefinitions[2].Width;
				LayoutRoot.ColumnDefinitions[4].Width = LayoutHeader.ColumnDefinitions[4].Width;
				LayoutRoot.ColumnDefinitions[6].Width = LayoutHeader.ColumnDefinitions[6].Width;
			}
		}

		#endregion
	}
}
