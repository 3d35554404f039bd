/*
 * Shows one screen of symbol images from the current group set as a grid on a canvas, and tracks
 * the user's verification choices for them. Symbol indices count within the set. A screen covers
 * rowCount × columnCount of them, starting at the first symbol index, and moving past either end
 * of a set steps to the next or previous set. Each redraw clears the canvas, groups the screen's
 * symbols by page, draws placeholders for unused slots, then draws the real cells asynchronously,
 * page by page, through zero-interval timers and image load requests. Cell state changes feed a
 * completeness check that gates moving on and raises events for the hosting view.
 */
#region Using

using System;
using System.Windows;

using System.Windows.Controls;
using System.Linq;
using System.Windows.Input;
using System.Threading;

using System.Collections.Generic;

#endregion

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class GroupVerificationTable
	{
		#region Events

        public event EventHandler Unloaded;
        public event EventHandler CurrentSetIndexChanged;
        public event EventHandler FirstSymbolIndexChanging;
        public event EventHandler FirstSymbolIndexChanged;
        public event EventHandler ActiveSymbolIndexChanged;
        public event EventHandler PrevScreenEnabledChanged;
        public event EventHandler ScreenCompletenessChanged;
        public event EventHandler AllSymbolImagesShown;

		#endregion

		#region Private Fields

		/// <summary>
		/// Holds only the cells already drawn for the current screen, keyed by symbol index within
		/// the set; it fills asynchronously, so it may be partial while pages load.
		/// </summary>
		private Dictionary<int, GroupVerificationCell> _symbolCellByIndex = new Dictionary<int, GroupVerificationCell>();
        /// <summary>
        /// The screen's symbol indices grouped by page, so each page image is decoded once and all
        /// of its symbols are cropped from it.
        /// </summary>
        private Dictionary<string, List<int>> _pageSymbolIndicesByPageId = new Dictionary<string, List<int>>();

        private readonly Canvas _parentCanvas;

        private int _rowCount = 0;
        private int _columnCount = 0;

        private int _currentSetIndex = 0;
        private int _firstSymbolIndex = 0;
        /// <summary>
        /// Inclusive end of the current screen, recomputed by each redraw.
        /// </summary>
        private int _lastSymbolIndex = 0;
        private int _activeSymbolIndex = 0;

        private bool _isPrevScreenEnabled = false;
        private bool _isScreenComplete = false;

        #endregion

        #region Constructors

        public GroupVerificationTable(Canvas parentCanvas)
		{
			Assertions.ArgumentNotNull(parentCanvas != null);

			_parentCanvas = parentCanvas;
		}

		#endregion

		#region Public Members

		public int RowCount
		{
			get { return _rowCount; }
		}

		public int ColumnCount
		{
			get { return _columnCount; }
		}

		public int CurrentSetIndex
		{
            get
            {
                return _currentSetIndex;
            }
            private set
            {
				// Changes go through currentSetIndexChanged, which leaves the stored index as it
				// was when it runs past the last set.
				if (_currentSetIndex != value)
					currentSetIndexChanged(value);
            }
		}

		public int ActiveSymbolIndex
		{
            get
            {
                return _activeSymbolIndex;
            }
            set
            {
				// Applied only when both the old and the new active cells have been drawn;
				// otherwise the assignment is ignored.
				if (_activeSymbolIndex != value)
					activeSymbolIndexChanged(value);
            }
		}

		public bool IsPrevScreenEnabled
		{
            get
            {
                return _isPrevScreenEnabled;
            }
            set
            {
				if (_isPrevScreenEnabled != value)
				{
					_isPrevScreenEnabled = value;
					if (PrevScreenEnabledChanged != null)
						PrevScreenEnabledChanged(this, EventArgs.Empty);
				}
            }
		}

		public bool IsScreenComplete
		{
            get
            {
                return _isScreenComplete;
            }
            set
            {
                if (_isScreenComplete != value)
                {
                    _isScreenComplete = value;
                    if (ScreenCompletenessChanged != null)
                        ScreenCompletenessChanged(this, EventArgs.Empty);
                }
            }
		}

		public void Redraw()
		{
			redrawTable();
		}

		public void SetTableSize(int rowCount, int columnCount)
		{
			if (_rowCount != rowCount || _columnCount != columnCount)
			{
				_rowCount = rowCount;
				_columnCount = columnCount;

				redrawTable();
			}
		}

		public void ConfirmScreenAndMoveToNext()
		{
			changeAllScreenCellStatesAndMoveToNext(VerificationObjectState.Confirmed);
		}

		public void PostponeScreenAndMoveToNext()
		{
			changeAllScreenCellStatesAndMoveToNext(VerificationObjectState.Postponed);
		}

		public void MoveToPrevScreen()
		{
			// Subtracting a full screen can go negative; adjustFirstSymbolIndex turns that into
			// the start of this set or the last screen of the previous set.
			setFirstSymbolIndex(_firstSymbolIndex - (_rowCount * _columnCount));
		}

		public void MoveToNextScreen()
		{
			setFirstSymbolIndex(_firstSymbolIndex + _rowCount * _columnCount);
		}

		public void MoveToBeginning()
		{
			ActiveSymbolIndex = _firstSymbolIndex;
		}

		public void MoveToEnd()
		{
			// Based on the number of drawn cells, so it reaches the screen's last symbol only once
			// every cell is drawn.
			ActiveSymbolIndex = _firstSymbolIndex + _symbolCellByIndex.Count - 1;
		}

		public void ShowActiveSymbolToolTip()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				activeSymbolCell.ShowToolTip();
		}

		public void HideActiveSymbolToolTip()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				activeSymbolCell.HideToolTip();
		}

		public void ToggleActiveSymbolState()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (!_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				return;

			// A boolean value cycles Initial or Confirmed → Corrected with the opposite value
			// (e.g. "true" becomes "false") → Postponed → Initial; other values skip the Corrected
			// step.
			VerificationObjectState activeSymbolState = activeSymbolCell.SymbolState;
			switch (activeSymbolState)
			{
				case VerificationObjectState.Initial:
				case VerificationObjectState.Confirmed:
					switch (activeSymbolCell.InitialSymbolValue)
					{
						case "true":
							activeSymbolCell.ChangeSymbolState(VerificationObjectState.Corrected, "false");
							break;

						case "false":
							activeSymbolCell.ChangeSymbolState(VerificationObjectState.Corrected, "true");
							break;

						default:
							activeSymbolCell.ChangeSymbolState(VerificationObjectState.Postponed, string.Empty);
							break;
					}
					break;

				case VerificationObjectState.Corrected:
				case VerificationObjectState.Deleted:
					activeSymbolCell.ChangeSymbolState(VerificationObjectState.Postponed, string.Empty);
					break;

				case VerificationObjectState.Postponed:
					activeSymbolCell.ChangeSymbolState(VerificationObjectState.Initial, string.Empty);
					break;

				default:
					Assertions.ArgumentValid(false);
					break;
			}

			testScreenCompleteness();
		}

		public void ConfirmActiveSymbol()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				activeSymbolCell.ChangeSymbolState(VerificationObjectState.Confirmed, string.Empty);

			testScreenCompleteness();
		}

		public void PostponeActiveSymbol()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				activeSymbolCell.ChangeSymbolState(VerificationObjectState.Postponed, string.Empty);

			testScreenCompleteness();
		}

		public void CorrectActiveSymbol(string newValue)
		{
			GroupVerificationCell activeSymbolCell = null;
			// Boolean values are corrected only by toggling, so free-text correction is refused
			// for "true" and "false"; completeness is rechecked either way.
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell) &&
				activeSymbolCell.InitialSymbolValue != "true" && activeSymbolCell.InitialSymbolValue != "false")
			{
				activeSymbolCell.ChangeSymbolState(VerificationObjectState.Corrected, newValue);
			}

			testScreenCompleteness();
		}

		public bool CanDeleteActiveSymbol()
		{
			// Decides from the current set's original value rather than the active cell, so the
			// answer is the same for every cell of the set.
			GroupVerificationSet currentGroupSet = App.CurrentTask.GroupSets[_currentSetIndex];
			return currentGroupSet.OriginalSymbolValue != "true" && currentGroupSet.OriginalSymbolValue != "false";
		}

		public void DeleteActiveSymbol()
		{
			GroupVerificationCell activeSymbolCell = null;
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out activeSymbolCell))
				activeSymbolCell.ChangeSymbolState(VerificationObjectState.Deleted, string.Empty);

			testScreenCompleteness();
		}

		#endregion

		#region private Methods

		private void setFirstSymbolIndex(int newValue)
		{
			if (_firstSymbolIndex != newValue)
				firstSymbolIndexChanged(newValue);
		}

		private void currentSetIndexChanged(int newIndex)
		{
			// Running past the last set ends this stage: listeners get Unloaded and the app
			// switches to checkmark group verification.
			if (newIndex >= App.CurrentTask.GroupSets.Count)
			{
				if (Unloaded != null)
					Unloaded(this, EventArgs.Empty);

				App.ChangeVerificationStage(VerificationStage.CheckmarkGroupVerification);
				return;
			}

			_currentSetIndex = newIndex;
			// The active index resets before the first index is updated; redrawTable later clamps
			// it into the new screen.
			_activeSymbolIndex = 0;

			if (CurrentSetIndexChanged != null)
				CurrentSetIndexChanged(this, EventArgs.Empty);
		}

		private void firstSymbolIndexChanged(int newIndex)
		{
			// Adjusting first means any set change has already happened, and
			// FirstSymbolIndexChanging listeners see the settled indices, before the redraw.
			adjustFirstSymbolIndex(newIndex);

            if (FirstSymbolIndexChanging != null)
                FirstSymbolIndexChanging(this, EventArgs.Empty);

			// Going back is possible unless the table is on the first screen of the first set.
			IsPrevScreenEnabled = _currentSetIndex > 0 || _firstSymbolIndex > 0;
			redrawTable();

            if (FirstSymbolIndexChanged != null)
                FirstSymbolIndexChanged(this, EventArgs.Empty);
		}

		private void adjustFirstSymbolIndex(int newIndex)
		{
			// Any index past the set's end moves to the start of the next set, whatever the
			// overshoot.
			if (newIndex >= App.CurrentTask.GroupSets[_currentSetIndex].Symbols.Count)
			{
				CurrentSetIndex++;
				_firstSymbolIndex = 0;
				return;
			}

			if (newIndex >= 0)
			{
				_firstSymbolIndex = newIndex;
				return;
			}

			// A negative index on the set's first screen steps back to the last screen of the
			// previous set; otherwise it clamps to 0. E.g. 25 symbols at 12 per screen: (25 - 1) /
			// 12 = 2, so the first index becomes 24.
			if (_firstSymbolIndex == 0)
			{
				CurrentSetIndex--;
				var lastScreenIndex = (App.CurrentTask.GroupSets[_currentSetIndex].Symbols.Count - 1) / (_rowCount * _columnCount);
				_firstSymbolIndex = lastScreenIndex * _rowCount * _columnCount;
			}
			else
			{
				_firstSymbolIndex = 0;
			}
		}

		private void activeSymbolIndexChanged(int newIndex)
		{
			GroupVerificationCell oldActiveCell;
			GroupVerificationCell newActiveCell;

			// Both cells must exist so focus moves from one to the other; requests for undrawn or
			// off-screen indices are dropped without an event.
			if (_symbolCellByIndex.TryGetValue(_activeSymbolIndex, out oldActiveCell) &&
				_symbolCellByIndex.TryGetValue(newIndex, out newActiveCell))
			{
				oldActiveCell.UnsetFocus();
				newActiveCell.SetFocus();
				_activeSymbolIndex = newIndex;

				if (ActiveSymbolIndexChanged != null)
					ActiveSymbolIndexChanged(this, EventArgs.Empty);
			}
		}

		private void redrawTable()
		{
			// Hidden before clearing, while the active cell still exists.
			HideActiveSymbolToolTip();

			GroupVerificationSet currentGroup = App.CurrentTask.GroupSets[_currentSetIndex];

			// E.g. 25 symbols, first index 24, 12 per screen: min(25, 36) - 1 = 24, a screen
			// holding one symbol.
			_lastSymbolIndex = Math.Min(currentGroup.Symbols.Count, _firstSymbolIndex + _rowCount * _columnCount) - 1;

			if (_activeSymbolIndex < _firstSymbolIndex || _activeSymbolIndex > _lastSymbolIndex)
				_activeSymbolIndex = _firstSymbolIndex;

			clear();

			fillPageSymbolIndices(currentGroup);
			drawEmptyCells();
			drawCells();
		}

		private void clear()
		{
			foreach (GroupVerificationCell cell in _symbolCellByIndex.Values)
            {
				cell.Clear();
            }
			_symbolCellByIndex.Clear();

            _pageSymbolIndicesByPageId.Clear();

            _parentCanvas.Children.Clear();
		}

        private void fillPageSymbolIndices(GroupVerificationSet currentGroup)
        {
            for (int symbolIndex = _firstSymbolIndex; symbolIndex <= _lastSymbolIndex; ++symbolIndex)
            {
                string pageId = currentGroup.Symbols[symbolIndex].PageId;
                if (!_pageSymbolIndicesByPageId.ContainsKey(pageId))
                    _pageSymbolIndicesByPageId.Add(pageId, new List<int>());

                _pageSymbolIndicesByPageId[pageId].Add(symbolIndex);
            }
        }

		private void drawEmptyCells()
		{
			// Placeholders fill the slots after the last symbol, e.g. the 11 slots after index 24
			// in the example above.
			for (int index = _lastSymbolIndex + 1; index < _firstSymbolIndex + _rowCount * _columnCount; index++)
			{
				var rowIndex = (index - _firstSymbolIndex) / _columnCount;
				var columnIndex = (index - _firstSymbolIndex) % _columnCount;

				// Slots are 70 pixels apart after a 10-pixel margin, and the 6-pixel inset leaves
				// a 58-pixel square. Slot 5 with 4 columns is row 1, column 1, at (86, 86).
				int x = 10 + columnIndex * 70 + 6;
				int y = 10 + rowIndex * 70 + 6;

				Border emptyCell = new Border();
				emptyCell.Style = App.GetXamlStyle("EmptyCellStyle");
				emptyCell.Width = 70 - 12;
				emptyCell.Height = emptyCell.Width;

				emptyCell.SetValue(Canvas.LeftProperty, (double)x);
				emptyCell.SetValue(Canvas.TopProperty, (double)y);

				_parentCanvas.Children.Add(emptyCell);
			}
		}

		private void drawCells()
		{
            // A zero-interval timer defers drawing to a later dispatcher pass, so redrawTable
            // returns before any page is decoded.
            TaggedTimer timer = new TaggedTimer(null);
            timer.Interval = TimeSpan.FromMilliseconds(0);
            timer.Tick += drawCellsTimerFired;
            timer.Start();
		}

        private void drawCellsTimerFired(object sender, EventArgs e)
        {
            TaggedTimer timer = sender as TaggedTimer;
            if (timer != null)
            {
                timer.Stop();
                timer.Tick -= drawCellsTimerFired;

                // The tag is null on the first pass; otherwise it holds the page drawn by the
                // previous pass.
                string previousPageId = (string)timer.Tag;

                // Pages up to and including the previous one are skipped. From there, the first
                // page with a cached image is drawn, and a new timer tagged with it continues
                // after it. Each uncached page passed on the way gets a load request whose
                // callback draws it later.
                foreach (string pageId in _pageSymbolIndicesByPageId.Keys)
                {
                    if (previousPageId == null)
                    {
                        PageImage pageImage = App.CurrentTask.PageImages.GetPageImage(pageId);
                        if (pageImage != null)
                        {
                            drawPageCells(pageImage);

                            TaggedTimer newTimer = new TaggedTimer(pageId);
                            newTimer.Interval = TimeSpan.FromMilliseconds(0);
                            newTimer.Tick += drawCellsTimerFired;
                            newTimer.Start();

                            break;
                        }

                        LoadPageImageRequest request = new LoadPageImageRequest(pageId);
                        request.PageImageLoaded += pageImageLoaded;

                        request.DoRequest();
                    }
                    else if (previousPageId == pageId)
                    {
                        previousPageId = null;
                    }
                }
            }
        }

        void pageImageLoaded(object sender, LoadPageImageEventArgs e)
        {
            // The callback may arrive after the screen changed; drawPageCells ignores pages not on
            // the current screen.
            drawPageCells(e.PageImage);
        }

        private void drawPageCells(PageImage pageImage)
        {
            PageBitmap pageBitmap = null;

            List<int> symbolIndices;

            try
            {
                if (!_pageSymbolIndicesByPageId.ContainsKey(pageImage.Id))
                    return;

                symbolIndices = _pageSymbolIndicesByPageId[pageImage.Id];

                // If the page's first symbol already has a cell, the page was already drawn and is
                // skipped.
                if (!_symbolCellByIndex.ContainsKey(symbolIndices[0]))
                {
                    GroupVerificationSet currentGroup = App.CurrentTask.GroupSets[_currentSetIndex];

                    pageBitmap = new PageBitmap(pageImage);

                    foreach (int index in symbolIndices)
                    {
                        GroupVerificationObject symbol = currentGroup.Symbols[index];
                        WriteableBitmapWrapper symbolBitmap = pageBitmap.CreateCroppedBitmap(symbol.SymbolRect);

                        drawCell(index, symbol, symbolBitmap);
                    }

                    pageBitmap.Clear();
                }
            }
            catch (Exception ex)
            {
                // On failure the bitmap is still cleared and an error window is shown, and
                // completeness is not rechecked.
                if (pageBitmap != null)
                    pageBitmap.Clear();

                PageErrorChildWindow errorWindow = new PageErrorChildWindow(ex);
                errorWindow.Closed += errorWindowClosed;
                errorWindow.Show();

                return;
            }

            testScreenCompleteness();

            // Fires once every screen symbol has a cell: with first 0 and last 11, it takes 12
            // cells, and 12 > 11.
            if (_symbolCellByIndex.Count > _lastSymbolIndex - _firstSymbolIndex)
            {
                if (AllSymbolImagesShown != null)
                    AllSymbolImagesShown(this, EventArgs.Empty);
            }
        }

        void drawCell(int index, GroupVerificationObject symbol, WriteableBitmapWrapper symbolBitmap)
        {
            // The position is relative to the screen's first symbol, so the same grid serves every
            // screen.
            var cellRow = (index - _firstSymbolIndex) / _columnCount;
            var cellColumn = (index - _firstSymbolIndex) % _columnCount;

            GroupVerificationCell symbolCell = new GroupVerificationCell(index, cellRow, cellColumn, symbol,
                symbolBitmap, _parentCanvas);
            symbolCell.Clicked += cellClicked;
            _symbolCellByIndex.Add(index, symbolCell);

            // The active cell gets focus as soon as it appears, since it may load after the redraw
            // has set the index.
            if (index == _activeSymbolIndex)
                symbolCell.SetFocus();
        }

		private void cellClicked(object sender, MouseButtonEventArgs e)
		{
			GroupVerificationCell symbolCell = (GroupVerificationCell)sender;

			// Clicking another cell first makes it active, hiding the old tooltip; every click
			// then toggles the clicked cell's state.
			if (symbolCell.SymbolIndex != _activeSymbolIndex)
			{
				HideActiveSymbolToolTip();
				ActiveSymbolIndex = symbolCell.SymbolIndex;	
			}

			ToggleActiveSymbolState();
		}

		void errorWindowClosed(object sender, EventArgs e)
		{
			ChildWindow errorWindow = (ChildWindow)sender;
			// A true dialog result cancels the task; otherwise the screen is redrawn. Either way,
			// the calling thread pauses for one second first.
			if (errorWindow.DialogResult == true)
			{
				Thread.Sleep(1000);
				App.CurrentTask.Cancel();
			}
			else
			{
				Thread.Sleep(1000);
				redrawTable();
			}
		}

		private void testScreenCompleteness()
		{
			for (int index = _firstSymbolIndex; index <= _lastSymbolIndex; index++)
			{
				GroupVerificationCell symbolCell = null;
				// Undrawn cells count as incomplete, so a screen cannot be complete until all its
				// pages have loaded.
				if (!_symbolCellByIndex.TryGetValue(index, out symbolCell) ||
					symbolCell.SymbolState == VerificationObjectState.Initial)
				{
					IsScreenComplete = false;
					return;
				}
			}
			IsScreenComplete = true;
		}

		private void changeAllScreenCellStatesAndMoveToNext(VerificationObjectState newState)
		{
			Assertions.ArgumentValid(newState == VerificationObjectState.Confirmed || newState == VerificationObjectState.Postponed);

			for (int index = _firstSymbolIndex; index <= _lastSymbolIndex; index++)
			{
				GroupVerificationCell symbolCell = null;
				// Only untouched cells take the bulk state, so the user's individual choices are
				// kept.
				if (_symbolCellByIndex.TryGetValue(index, out symbolCell) &&
					symbolCell.SymbolState == VerificationObjectState.Initial)
				{
					symbolCell.ChangeSymbolState(newState, string.Empty);
				}
			}

			testScreenCompleteness();
			// The table moves on only when the screen is complete, which needs every cell drawn;
			// otherwise it stays on this screen.
			if (_isScreenComplete)
				MoveToNextScreen();
		}

		#endregion
	}
}
