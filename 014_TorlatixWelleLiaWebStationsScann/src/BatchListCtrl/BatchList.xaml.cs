/*
 * A user control that lists batches in a grid, one row per batch and one control per column, under
 * a separate header grid whose column widths it mirrors. UpdateContent filters the shared
 * Batch.Batches and Batch.RescanTasks lists and sorts them with BatchComparer. It then rebuilds
 * the rows and tracks the created controls in currentControls so hover, delete, stop and status
 * updates can find every cell of a batch. The sort column, sort direction and column widths are
 * written to per-site isolated storage when changed and read back in the constructor. Delete, stop
 * and license checks are handed to page-side script functions through HtmlPage.Window.Invoke.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using Torlatix.WelleLia.WebStations.Scanning.PageVerification;
using System.IO;
using System.IO.IsolatedStorage;
namespace Torlatix.WelleLia.WebStations.Scanning.BatchListCtrl
{
	public partial class BatchList : UserControl
	{
		/// <summary>
		/// Holds one line of four widths separated by ';', for grid columns 0, 2, 4 and 6, as
		/// written by splitter_LostMouseCapture.
		/// </summary>
		const string columnWidthsFileName = "ScanStationBatchListColumnWidths";
		/// <summary>
		/// Holds one line "ordinal;bool", the sorted column's Tag value and whether the sort is
		/// ascending.
		/// </summary>
		const string columnSortFileName = "ScanStationBatchListColumnSort";

		/// <summary>
		/// Orders batches by the column whose ordinal matches the header Tag values and getColumn.
		/// Ties fall back to creation time in the same direction. List.Sort is not stable, so
		/// batches equal on both keys may swap places between refreshes.
		/// </summary>
		private class BatchComparer : IComparer<Batch>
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
				int ret = 0;
				switch (nColumn)
				{
					case 0:
						// The sign is inverted against the other columns, so an ascending priority
						// sort puts the highest priority first: with priorities 1 and 3, CompareTo
						// gives -1, times -1 is 1, so 3 sorts before 1.
						ret = (isAscending ? -1 : 1) * x.Priority.CompareTo(y.Priority);
						break;
					case 1:
						ret = (isAscending ? 1 : -1) * x.Name.CompareTo(y.Name);
						break;
					case 2:
						ret = (isAscending ? 1 : -1) * x.Stage.CompareTo(y.Stage);
						break;
					case 3:
						ret = (isAscending ? 1 : -1) * x.CreationTime.CompareTo(y.CreationTime);
						break;
					case 4:
						ret = (isAscending ? 1 : -1) * x.DocCount.CompareTo(y.DocCount);
						break;
					case 5:
						ret = (isAscending ? 1 : -1) * x.PageCount.CompareTo(y.PageCount);
						break;
					default:
						Tools.ArgumentAssert(false);
						break;
				}
				if (ret == 0)
					return (isAscending ? 1 : -1) * x.CreationTime.CompareTo(y.CreationTime);
				return ret;
			}
		}
		/// <summary>
		/// When true, only rescan entries are listed; otherwise only batches with a negative
		/// RescanTaskID.
		/// </summary>
		public bool ShowRescanTasks = false;
		/// <summary>
		/// A batch is listed only if its BatchTypeID is in this list, so an empty list shows no
		/// rows.
		/// </summary>
		public List<int> VisibleBatchTypeIDs = new List<int>();
		/// <summary>
		/// Number of batch rows now inserted in LayoutRoot; clearContent uses it to remove exactly
		/// those rows.
		/// </summary>
		private int currentRowCount = 0;
		private HyperlinkButton sortingColumn;
		private bool sortingAscending;
		/// <summary>
		/// Four controls per listed batch (name, status, time, items), each with its Batch in Tag,
		/// which every lookup here casts back.
		/// </summary>
		private List<UserControl> currentControls = new List<UserControl>();
		private Control focusControl = null;
		/// <summary>
		/// Remembers the clicked delete Border while the confirmation window is open, because the
		/// Closed handler receives the window, not the button.
		/// </summary>
		private object deleteButtonClickSender = null;
		/// <summary>
		/// True between a splitter mouse-down and mouse-up or capture loss; while it is set,
		/// MouseMove copies header widths into the body.
		/// </summary>
		private bool splitterMoved = false;
		public BatchList()
		{
			InitializeComponent();
			// The default sort is by creation time with sortingAscending false, so the newest
			// batches come first until storage says otherwise.
			sortingColumn = TimeColumn;
			((TextBlock)sortingColumn.Content).Text += "▼";
			// Any failure while reading storage lands in the empty catch. Settings applied before
			// the failure stay, and the rest keep their defaults.
			try
			{
				using (IsolatedStorageFile impStor = IsolatedStorageFile.GetUserStoreForSite())
				{
					if (impStor.FileExists(columnWidthsFileName))
					{
						using (var file = impStor.OpenFile(columnWidthsFileName, FileMode.Open))
						{
							using (var reader = new StreamReader(file))
							{
								var content = reader.ReadLine();
								reader.Close();
								var values = content.Split(';');
								// Widths are applied only when exactly four values are present.
								// Each one goes to the body grid and to the header grid so the
								// headers line up with the cells.
								if (values.Length == 4)
								{
									LayoutRoot.ColumnDefinitions[0].Width = ThumbnailView.GenerateGridLengthFromString(values[0]);
									LayoutHeader.ColumnDefinitions[0].Width = LayoutRoot.ColumnDefinitions[0].Width;
									LayoutRoot.ColumnDefinitions[2].Width = ThumbnailView.GenerateGridLengthFromString(values[1]);
									LayoutHeader.ColumnDefinitions[2].Width = LayoutRoot.ColumnDefinitions[2].Width;
									LayoutRoot.ColumnDefinitions[4].Width = ThumbnailView.GenerateGridLengthFromString(values[2]);
									LayoutHeader.ColumnDefinitions[4].Width = LayoutRoot.ColumnDefinitions[4].Width;
									LayoutRoot.ColumnDefinitions[6].Width = ThumbnailView.GenerateGridLengthFromString(values[3]);
									LayoutHeader.ColumnDefinitions[6].Width = LayoutRoot.ColumnDefinitions[6].Width;
								}
							}
						}
					}
					if (impStor.FileExists(columnSortFileName))
					{
						using (var file = impStor.OpenFile(columnSortFileName, FileMode.Open))
						{
							using (var reader = new StreamReader(file))
							{
								var content = reader.ReadLine();
								reader.Close();
								var values = content.Split(';');
								if (values.Length == 2)
								{
									var ordinalSorted = int.Parse(values[0]);
									var ordinalCurrent = int.Parse((string)sortingColumn.Tag);
									// Clears the marker from the default column's title before
									// switching, so only one header shows an arrow.
									if (ordinalSorted != ordinalCurrent)
									{
										((TextBlock)sortingColumn.Content).Text = getColumnTitle(ordinalCurrent);
										sortingColumn = getColumn(ordinalSorted);
									}
									sortingAscending = bool.Parse(values[1]);
									((TextBlock)sortingColumn.Content).Text = getColumnTitle(ordinalSorted) + (sortingAscending ? "▲" : "▼");
								}
							}
						}
					}
				}
			}
			catch (System.Exception) { }
		}
		/// <summary>
		/// Rebuilds every row from scratch; call it after changing ShowRescanTasks,
		/// VisibleBatchTypeIDs or the sort, because none of these refresh the list themselves.
		/// </summary>
		public void UpdateContent(bool onlyRescan = false)
		{
			clearContent();
			List<Batch> batches = new List<Batch>();
			if (ShowRescanTasks)
			{
				// Rescan mode first takes loaded batches tied to a rescan task, then adds rescan
				// tasks whose RescanTaskID is not already present. A task with a loaded batch
				// appears once, as the batch.
				foreach (var batch in Batch.Batches)
					if (batch.RescanTaskID >= 0 && VisibleBatchTypeIDs.IndexOf(batch.BatchTypeID) >= 0)
						batches.Add(batch);
				foreach (var batch in Batch.RescanTasks)
				{
					bool exists = false;
					foreach (var existedBatch in batches)
						if (existedBatch.RescanTaskID == batch.RescanTaskID)
						{
							exists = true;
							break;
						}
					if (!exists && VisibleBatchTypeIDs.IndexOf(batch.BatchTypeID) >= 0)
						batches.Add(batch);
				}
			}
			else
			{
				foreach (var batch in Batch.Batches)
					if (batch.RescanTaskID < 0 && VisibleBatchTypeIDs.IndexOf(batch.BatchTypeID) >= 0)
						batches.Add(batch);
			}
			var comparer = new BatchComparer(int.Parse((string)sortingColumn.Tag), sortingAscending);
			batches.Sort(comparer);
			foreach (var batch in batches)
			{
				// The row handling expects one row before the batch rows and one after them. With
				// no batches the rows are [0, 1]; inserting at 1 gives [0, new, 1], and Count-2 is
				// the new row.
				LayoutRoot.RowDefinitions.Insert(currentRowCount + 1, new RowDefinition());
				LayoutRoot.RowDefinitions[LayoutRoot.RowDefinitions.Count - 2].Height = new GridLength(45);
				currentRowCount++;
				BatchNameColumnContent bname = new BatchNameColumnContent(batch);
				bname.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				bname.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				bname.PropertiesButton.MouseLeftButtonDown += new MouseButtonEventHandler(propertiesButton_Click);
				bname.DeleteButton.MouseLeftButtonDown += new MouseButtonEventHandler(deleteButton_Click);
				// Rounded clip starting 10 units into the name cell, 2000 wide, so only its left
				// corners fall inside the cell.
				RectangleGeometry bnamesClip = new RectangleGeometry();
				bnamesClip.Rect = new Rect(10, 0, 2000, 45);
				bnamesClip.RadiusX = 5;
				bnamesClip.RadiusY = 5;
				bname.Clip = bnamesClip;
				currentControls.Add(bname);
				LayoutRoot.Children.Add(bname);
				Grid.SetRow(bname, currentRowCount);
				Grid.SetColumn(bname, 0);
				BatchStatusColumnContent bstatus = new BatchStatusColumnContent(batch);
				bstatus.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				bstatus.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				bstatus.StopButton.MouseLeftButtonDown += new MouseButtonEventHandler(stopButton_Click);
				currentControls.Add(bstatus);
				LayoutRoot.Children.Add(bstatus);
				Grid.SetRow(bstatus, currentRowCount);
				Grid.SetColumn(bstatus, 2);
				BatchTimeColumnContent btime = new BatchTimeColumnContent(batch);
				btime.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				btime.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				currentControls.Add(btime);
				LayoutRoot.Children.Add(btime);
				Grid.SetRow(btime, currentRowCount);
				Grid.SetColumn(btime, 4);
				BatchItemsColumnContent bitems = new BatchItemsColumnContent(batch);
				bitems.SizeChanged += new SizeChangedEventHandler(itemsColumnContent_SizeChanged);
				bitems.MouseEnter += new MouseEventHandler(columnContent_MouseEnter);
				bitems.MouseLeave += new MouseEventHandler(columnContent_MouseLeave);
				RectangleGeometry bitemsClip = new RectangleGeometry();
				// The items cell is clipped from -10 to the column's width; the SizeChanged
				// handler redoes this with the real width once layout has run.
				bitemsClip.Rect = new Rect(-10, 0, LayoutRoot.ColumnDefinitions[6].Width.Value, 45);
				bitemsClip.RadiusX = 5;
				bitemsClip.RadiusY = 5;
				bitems.Clip = bitemsClip;
				currentControls.Add(bitems);
				LayoutRoot.Children.Add(bitems);
				Grid.SetRow(bitems, currentRowCount);
				Grid.SetColumn(bitems, 6);
			}
			UpdateLayout();
		}
		/// <summary>
		/// Keeps the items cell's rounded clip matched to column 6 after a resize or splitter drag.
		/// </summary>
		private void itemsColumnContent_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			((RectangleGeometry)((BatchItemsColumnContent)sender).Clip).Rect = new Rect(-10, 0, LayoutRoot.ColumnDefinitions[6].ActualWidth, 45);
		}
		/// <summary>
		/// Matches on batch ID only and updates the first status cell found; rows with no matching
		/// ID are left alone.
		/// </summary>
		public void UpdateItemStatus(int batchID)
		{
			foreach (var control in currentControls)
				if (((Batch)control.Tag).ID == batchID && control is BatchStatusColumnContent)
				{
					((BatchStatusColumnContent)control).UpdateStatus();
					break;
				}
		}
		/// <summary>
		/// Highlights all four cells of the hovered row, matching on both ID and RescanTaskID so a
		/// batch and its rescan entry are told apart.
		/// </summary>
		private void columnContent_MouseEnter(object sender, MouseEventArgs e)
		{
			Control actualSender = (Control)sender;
			Batch bch = (Batch)actualSender.Tag;
			int bchID = bch.ID;
			int bchRescanID = bch.RescanTaskID;
			foreach (var control in currentControls)
			{
				Batch b = (Batch)control.Tag;
				if (b.ID == bchID && b.RescanTaskID == bchRescanID)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Color.FromArgb(255, 238, 248, 251));
					var stage = b.Stage;
					// Delete is offered only for non-rescan rows whose stage is not Opened,
					// Waiting or Uploading.
					if (control is BatchNameColumnContent && stage != Batch.BatchStage.Opened && stage != Batch.BatchStage.Waiting && stage != Batch.BatchStage.Uploading
						&& bchRescanID < 0)
					{
						((BatchNameColumnContent)control).DeleteButton.Visibility = System.Windows.Visibility.Visible;
					}
					if (control is BatchStatusColumnContent)
					{
						// Stop is offered only while the batch is waiting or uploading, the same
						// stages stopButton_Click checks again.
						if (stage == Batch.BatchStage.Waiting || stage == Batch.BatchStage.Uploading)
						{
							((BatchStatusColumnContent)control).StopButton.Visibility = System.Windows.Visibility.Visible;
						}
					}
				}
			}
		}
		/// <summary>
		/// Undoes the hover look for every cell of the row, whatever buttons were shown.
		/// </summary>
		private void columnContent_MouseLeave(object sender, MouseEventArgs e)
		{
			Control actualSender = (Control)sender;
			Batch bch = (Batch)actualSender.Tag;
			int bchID = bch.ID;
			int bchRescanID = bch.RescanTaskID;
			foreach (var control in currentControls)
			{
				Batch b = (Batch)control.Tag;
				if (b.ID == bchID && b.RescanTaskID == bchRescanID)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Colors.White);
					if (control is BatchNameColumnContent)
					{
						((BatchNameColumnContent)control).DeleteButton.Visibility = System.Windows.Visibility.Collapsed;
					}
					if (control is BatchStatusColumnContent)
					{
						((BatchStatusColumnContent)control).StopButton.Visibility = System.Windows.Visibility.Collapsed;
					}
				}
			}
		}
		/// <summary>
		/// Must run before new rows are added: it removes the tracked controls and the
		/// currentRowCount rows at Count-2, leaving the leading and trailing rows.
		/// </summary>
		private void clearContent()
		{
			foreach (var control in currentControls)
				LayoutRoot.Children.Remove(control);
			currentControls.Clear();
			while (currentRowCount > 0)
			{
				LayoutRoot.RowDefinitions.RemoveAt(LayoutRoot.RowDefinitions.Count - 2);
				currentRowCount--;
			}
		}
		/// <summary>
		/// Clicking a new column sorts it ascending; clicking the current column flips the
		/// direction. The choice is saved, and then the list is rebuilt.
		/// </summary>
		private void ColumnHeader_Click(object sender, RoutedEventArgs e)
		{
			HyperlinkButton hl = (HyperlinkButton)sender;
			if (hl != sortingColumn)
			{
				((TextBlock)sortingColumn.Content).Text = getColumnTitle(int.Parse((string)sortingColumn.Tag));
				sortingColumn = hl;
				sortingAscending = true;
			}
			else
				sortingAscending = !sortingAscending;
			((TextBlock)sortingColumn.Content).Text = getColumnTitle(int.Parse((string)sortingColumn.Tag)) +
				(sortingAscending ? "▲" : "▼");
			try
			{
				string values = string.Join(";", new string[] { sortingColumn.Tag.ToString(), sortingAscending.ToString() });
				using (IsolatedStorageFile impStor = IsolatedStorageFile.GetUserStoreForSite())
				{
					using (var file = impStor.OpenFile(columnSortFileName, FileMode.Create, FileAccess.Write))
					{
						using (var writer = new StreamWriter(file))
						{
							writer.WriteLine(values);
						}
					}
				}
			}
			catch (System.Exception) { }
			UpdateContent();
		}
		/// <summary>
		/// The ordinals must match the header Tag values and BatchComparer cases; an unknown
		/// ordinal returns null.
		/// </summary>
		private HyperlinkButton getColumn(int index)
		{
			switch (index)
			{
				case 0:
					return PriorityColumn;
				case 1:
					return NameColumn;
				case 2:
					return StatusColumn;
				case 3:
					return TimeColumn;
				case 4:
					return DocColumn;
				case 5:
					return PageColumn;
				default:
					return null;
			}
		}
		private string getColumnTitle(int index)
		{
			switch (index)
			{
				case 0:
					return StringRes.BatchListColumnPr;
				case 1:
					return StringRes.BatchListColumnName;
				case 2:
					return StringRes.BatchListColumnStatus;
				case 3:
					return StringRes.BatchListColumnCreated;
				case 4:
					return StringRes.BatchListColumnDoc;
				case 5:
					return StringRes.BatchListColumnPage;
				default:
					return "";
			}
		}
		/// <summary>
		/// The sender is a Border inside a Grid inside the row's column control, whose Tag gives
		/// the batch. Resets the row's hover look by batch ID.
		/// </summary>
		private void propertiesButton_Click(object sender, MouseButtonEventArgs e)
		{
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			Border actualSender = (Border)sender;
			Control ctrl = (Control)((Grid)actualSender.Parent).Parent;
			Batch bch = (Batch)ctrl.Tag;
			foreach (var control in currentControls)
				if (((Batch)control.Tag).ID == bch.ID)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Colors.White);
					if (control is BatchNameColumnContent)
					{
						((BatchNameColumnContent)control).DeleteButton.Visibility = System.Windows.Visibility.Collapsed;
					}
					if (control is BatchStatusColumnContent)
					{
						((BatchStatusColumnContent)control).StopButton.Visibility = System.Windows.Visibility.Collapsed;
					}
				}
		}
		/// <summary>
		/// A failed license check is reported, but the confirmation prompt is still shown.
		/// </summary>
		private void deleteButton_Click(object sender, MouseButtonEventArgs e)
		{
			try
			{
				HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
			}
			catch (Exception ex)
			{
				App.ShowLastScanPluginError(ex, true);
			}
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			deleteButtonClickSender = sender;
			var mbw = new MessageBoxChildWindow(StringRes.BatchDeletingPrompt, true, true);
			mbw.Title = StringRes.BatchDeletingPromptTitle;
			mbw.Closed += new EventHandler(deletingWindowClosed);
			// keepFocus subscribes to Closed after deletingWindowClosed, so the delete runs before
			// focus is restored.
			keepFocus(mbw);
			mbw.Show();

		}
		/// <summary>
		/// Only one focused control is remembered; a second window opened before the first closes
		/// overwrites it.
		/// </summary>
		private void keepFocus(ChildWindow wnd)
		{
			focusControl = FocusManager.GetFocusedElement() as Control;
			wnd.Closed += returnFocusOnClosed;
		}
		private void returnFocusOnClosed(object sender, EventArgs e)
		{
			if (focusControl != null)
			{
				focusControl.Focus();
				focusControl = null;
			}
		}
		/// <summary>
		/// Cancelling just forgets the stored button. Confirming resets the row, asks the page
		/// script to delete the batch, and refreshes batch info even if the call failed.
		/// </summary>
		private void deletingWindowClosed(object sender, EventArgs e)
		{
			if (!((MessageBoxChildWindow)sender).OkClicked)
			{
				deleteButtonClickSender = null;
				return;
			}
			Border actualSender = (Border)deleteButtonClickSender;
			Control ctrl = (Control)((Grid)actualSender.Parent).Parent;
			Batch bch = (Batch)ctrl.Tag;
			deleteButtonClickSender = null;
			foreach (var control in currentControls)
				if (((Batch)control.Tag).ID == bch.ID)
				{
					((Panel)control.Content).Background = new SolidColorBrush(Colors.White);
					if (control is BatchNameColumnContent)
					{
						((BatchNameColumnContent)control).DeleteButton.Visibility = System.Windows.Visibility.Collapsed;
					}
					if (control is BatchStatusColumnContent)
					{
						((BatchStatusColumnContent)control).StopButton.Visibility = System.Windows.Visibility.Collapsed;
					}
				}
			try
			{
				HtmlPage.Window.Invoke("ScanPlugin_DeleteBatch", bch.ID);
			}
			catch (Exception ex)
			{
				App.ShowLastScanPluginError(ex, true);
			}
			Batch.UpdateBatchInfos(false);
		}
		/// <summary>
		/// The stage is checked again on click, since it may have changed after the button was
		/// shown on hover.
		/// </summary>
		private void stopButton_Click(object sender, MouseButtonEventArgs e)
		{
			((Border)sender).Background = new SolidColorBrush(Colors.Transparent);
			Border actualSender = (Border)sender;
			Control ctrl = (Control)((Grid)actualSender.Parent).Parent;
			Batch bch = (Batch)ctrl.Tag;
			if (bch.Stage == Batch.BatchStage.Waiting || bch.Stage == Batch.BatchStage.Uploading)
				try
				{
					HtmlPage.Window.Invoke("ScanPlugin_StopBatchUploading", bch.ID);
				}
				catch (Exception ex)
				{
					App.ShowLastScanPluginError(ex, true);
				}

		}
		/// <summary>
		/// Saves the header widths when a drag ends. GridLength text is joined with ';', in the
		/// format the constructor reads back with GenerateGridLengthFromString.
		/// </summary>
		private void splitter_LostMouseCapture(object sender, MouseEventArgs e)
		{
			splitterMoved = false;
			try
			{
				string values = string.Join(";", new object[] { LayoutHeader.ColumnDefinitions[0].Width, LayoutHeader.ColumnDefinitions[2].Width, LayoutHeader.ColumnDefinitions[4].Width, LayoutHeader.ColumnDefinitions[6].Width });
				using (IsolatedStorageFile impStor = IsolatedStorageFile.GetUserStoreForSite())
				{
					using (var file = impStor.OpenFile(columnWidthsFileName, FileMode.Create, FileAccess.Write))
					{
						using (var writer = new StreamWriter(file))
						{
							writer.WriteLine(values);
						}
					}
				}
			}
			catch (System.Exception) { }
		}
		/// <summary>
		/// Gives the last header column a star width equal to the space the scroll viewer has
		/// beyond the body's width, floored at 0: viewport 800 and body 780 give 20*.
		/// </summary>
		private void LayoutRoot_SizeChanged(object sender, SizeChangedEventArgs e)
		{
			LayoutHeader.ColumnDefinitions[LayoutHeader.ColumnDefinitions.Count - 1].Width = new GridLength(Math.Max(0, LayoutScroll.ActualWidth - LayoutRoot.ActualWidth), GridUnitType.Star);
		}

		private void splitter_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			splitterMoved = true;
		}

		private void splitter_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
		{
			splitterMoved = false;
		}

		/// <summary>
		/// During a drag the body columns follow the header's widths live, so cells stay under
		/// their headers.
		/// </summary>
		private void splitter_MouseMove(object sender, MouseEventArgs e)
		{
			if (splitterMoved)
			{
				LayoutRoot.ColumnDefinitions[0].Width = LayoutHeader.ColumnDefinitions[0].Width;
				LayoutRoot.ColumnDefinitions[2].Width = LayoutHeader.ColumnDefinitions[2].Width;
				LayoutRoot.ColumnDefinitions[4].Width = LayoutHeader.ColumnDefinitions[4].Width;
				LayoutRoot.ColumnDefinitions[6].Width = LayoutHeader.ColumnDefinitions[6].Width;
			}
		}
	}
}
