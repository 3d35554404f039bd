/*
 * Keeps a document table's rows and cells in step with the table blocks drawn on a page. Each row
 * belongs to a block id and row number, and each column of a block's TableFieldRegion can be
 * matched to a template field by Id. Cell rectangles come from the block rectangle, its horizontal
 * separator list and the column left/right positions. Editing calls (matching a column, moving or
 * removing separators, moving or resizing the block, adding rows) rewrite cell regions, and some
 * of them record undoable operations and refill text cells from the words whose centers fall
 * inside each cell. For fake tables, cell rectangles come from CalcMatchedFakeCellRect instead,
 * and row borders are added to or removed from the region view together with the rows.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// A table field whose descendants are read as DocumentTableRow objects and whose template must
  /// be an instance group; the children of that group's instance template define the cells each row
  /// gets.
  /// </summary>
  public class DocumentTable : DocumentGroup
  {
    /// <summary>
    /// Smallest row height MoveSeparator keeps on either side of a moved horizontal separator.
    /// </summary>
    public const int MinTableRowHeight = 20;
    /// <summary>
    /// Smallest column width MoveSeparator keeps on either side of a moved vertical separator.
    /// </summary>
    public const int MinTableColumnWidth = 20;

    /// <summary>
    /// Maps each instance template child's Id to its DisplayName; filled once in the constructor
    /// and read by FindColumnNameById.
    /// </summary>
    readonly Dictionary<int, string> _columnIdDisplayNameMapping = new Dictionary<int, string>();
    /// <summary>
    /// Set by most editing methods to whether the current page's cached text had zero words at the
    /// time of the edit; exposed as NeedRerecognition.
    /// </summary>
    bool _needRerecognition;

    public DocumentTable(
      int id,
      string name,
      bool isVisible,
      IEnumerable<FieldRegion> regions,
      IEnumerable<DocumentField> descendants,
      TemplateFieldBase templateField)
      : base(id, name, isVisible, regions, descendants, templateField)
    {
      // The cast below needs an instance group template, and each child of its instance template
      // becomes one entry. Dictionary.Add throws on a repeated key, so child Ids must be unique.
      Assertions.ArgumentValid(templateField.Type == TemplateFieldType.InstanceGroup);
      foreach (var instanceTemplateField in ((TemplateInstanceGroup)TemplateField).InstanceTemplateField.Children)
      {
        _columnIdDisplayNameMapping.Add(instanceTemplateField.Id, instanceTemplateField.DisplayName);
      }
    }

    /// <summary>
    /// Returns the display name of the template column with this Id, or null when the Id is not one
    /// of the instance template's children.
    /// </summary>
    public string FindColumnNameById(int id)
    {
      string columnName;
      if (_columnIdDisplayNameMapping.TryGetValue(id, out columnName))
        return columnName;
      return null;
    }

    /// <summary>
    /// For a fake table, finds where cell cellId of row rowNumber in block tableBlockId lies on the
    /// page. It takes the matched border for the block from the region view's border map and the
    /// column whose Id equals cellId. From these it builds the geometric cell, then shrinks it to
    /// the combined rectangles of the words whose centers fall inside. Returns false with
    /// Rect.Empty when the block id is null or empty, the row is negative, or no border or column
    /// is found.
    /// </summary>
    public bool CalcMatchedFakeCellRect(int cellId, string tableBlockId, int rowNumber, out Rect rect)
    {
      Assertions.ArgumentValid(IsFakeTable);
      rect = Rect.Empty;
      if (string.IsNullOrEmpty(tableBlockId) || rowNumber < 0)
        return false;
      if (!App.DocumentEditor.RegionViewControl.FieldBorderMapping.ContainsKey(this))
        return false;

      TableBorder tableBorder = null;
      foreach (var regionBorder in App.DocumentEditor.RegionViewControl.FieldBorderMapping[this])
      {
        if (regionBorder.IsMatched && regionBorder.RegionId == tableBlockId)
        {
          tableBorder = regionBorder as TableBorder;
          break;
        }
      }
      if (tableBorder == null)
        return false;

      var tableRegion = (TableFieldRegion)Regions[tableBorder.RegionIndex];
      TableColumn column = null;
      foreach (var col in tableRegion.Columns)
      {
        if (col.Id == cellId)
        {
          column = col;
          break;
        }
      }
      if (column == null)
        return false;
      // The variables named horizontal... hold the x range taken from the column, and the ones
      // named vertical... hold the y range of the row.
      double horizontalSeparatorTop = column.LeftPos;
      double horizontalSeparatorBottom = column.RightPos;
      // Row r runs from separator r-1 (or the block's top for row 0) to separator r (or the
      // block's bottom for the last row). With top 100, separators [140, 180] and bottom 220, row
      // 1 spans 140 to 180 and row 2 spans 180 to 220, so rowNumber must lie between 0 and
      // HorzSeparators.Count.
      double verticalSeparatorTop = rowNumber == 0 ? tableRegion.Rectangles[0].Top : tableRegion.HorzSeparators[rowNumber - 1];
      double verticalSeparatorBottom = rowNumber == tableRegion.HorzSeparators.Count
        ? tableRegion.Rectangles[0].Bottom
        : tableRegion.HorzSeparators[rowNumber];
      var cellRect = new Rect(
        new Point(horizontalSeparatorTop, verticalSeparatorTop),
        new Point(horizontalSeparatorBottom, verticalSeparatorBottom));

      // A word counts only if its rectangle's center lies in the cell, so a word crossing a
      // separator belongs to the cell holding its middle.
      var pageWords = tableBorder.FindParentPageBorder().CachedText;
      foreach (var pageWord in pageWords.Words)
      {
        if (cellRect.Contains(pageWord.CircumscribedRectangle.GetCenter()))
        {
          rect = rect.Combine(pageWord.CircumscribedRectangle);
        }
      }
      // When no word center falls in the cell, the full geometric cell is returned so callers
      // still get a usable rectangle.
      if (rect.IsEmpty)
      {
        rect = cellRect;
      }
      return true;
    }

    /// <summary>
    /// Rewrites the text of matched text cells in one table block from the page's cached words.
    /// When horizonalSeparatorIndex is 0 or more, the pass is limited to the two rows beside that
    /// separator. When verticalSeparatorIndex is 0 or more, it is limited to the two columns beside
    /// that separator. With updateCellRegionsOnly set, every cell is skipped and no text changes.
    /// </summary>
    public void UpdateMatchedCellValues(
      TableBorder tableRegion,
      bool updateCellRegionsOnly,
      ICollection<IUndoableOperation> operations,
      int horizonalSeparatorIndex = -1,
      int verticalSeparatorIndex = -1)
    {
      // An unmatched block has no cell geometry to read words from.
      if (!tableRegion.IsMatched)
        return;
      var tableFieldRegion = (TableFieldRegion)Regions[tableRegion.RegionIndex];
      var pageWords = tableRegion.FindParentPageBorder().CachedText;
      foreach (DocumentTableRow row in Descendants)
      {
        // Separator k lies between rows k and k+1, so only those two rows can change; -1 turns the
        // filter off.
        if (horizonalSeparatorIndex >= 0 && row.RowNumber != horizonalSeparatorIndex && row.RowNumber != horizonalSeparatorIndex + 1)
          continue;
        // Rows of other blocks, and rows with a negative number that belong to no block, are left
        // alone.
        if (row.TableBlockId != tableRegion.RegionId || row.RowNumber < 0)
          continue;
        foreach (var cell in row.Descendants)
        {
          // Vertical separator k lies between Columns[k] and Columns[k+1]. Cells are matched to
          // columns by Id, so k+1 must be a valid column index when this filter is used.
          if (verticalSeparatorIndex >= 0
            && cell.Id != tableFieldRegion.Columns[verticalSeparatorIndex].Id
            && cell.Id != tableFieldRegion.Columns[verticalSeparatorIndex + 1].Id)
            continue;
          var textCell = cell as DocumentTextField;
          // Only text cells with a matched first region qualify. When the page has no cached
          // words, existing text is kept instead of being cleared.
          if (textCell == null
            || updateCellRegionsOnly
            || pageWords.WordCount == 0
            || textCell.Regions.Count == 0
            || !textCell.Regions[0].IsMatched)
            continue;
          // In a fake table a cell is refilled only while a column of this block carries its Id;
          // with the vertical filter on, the Id test above has already shown that.
          if (IsFakeTable)
          {
            bool columnFound = false;
            if (verticalSeparatorIndex >= 0)
            {
              columnFound = true;
            }
            else
            {
              foreach (var col in tableFieldRegion.Columns)
              {
                if (col.Id == cell.Id)
                {
                  columnFound = true;
                  break;
                }
              }
            }
            if (!columnFound)
              continue;
          }
          // Words are joined with single spaces in page word list order, and the text becomes
          // empty when no word is inside. SetText gets one false uncertainty flag per character of
          // the new text.
          string newText = string.Empty;
          foreach (var pageWord in pageWords.Words)
          {
            var center = pageWord.CircumscribedRectangle.GetCenter();
            if (textCell.Regions[0].Rectangles[0].Contains(center))
              newText = string.IsNullOrEmpty(newText) ? pageWord.Text : newText + " " + pageWord.Text;
          }
          // create cell operation
          var op = textCell.SetText(newText, new bool[newText.Length], false, false);
          // When operations is null, the operation returned by SetText is not collected here.
          if (operations != null && op != null)
            operations.Add(op);
        }
      }
    }

    /// <summary>
    /// Matches an unmatched column of a block to template field newColumnId, or unmatches a matched
    /// column when newColumnId is 0 or less. Cells of the affected column in the block's rows get
    /// new regions. The change is recorded as one MatchTableColumnOperation, which goes into
    /// operations when that list is given and straight onto the editor's undo list otherwise.
    /// </summary>
    public void MatchColumn(TableBorder tableBorder, int columnIndex, int newColumnId, ICollection<IUndoableOperation> operations)
    {
      _needRerecognition = App.DocumentEditor.RegionViewControl.CurrentPageBorder.CachedText.WordCount == 0;
      var tableRegion = (TableFieldRegion)Regions[tableBorder.RegionIndex];
      Assertions.ArgumentValid(columnIndex >= 0 && columnIndex < tableRegion.Columns.Count);
      // Exactly one of the old and new Ids may be positive. A matched column can only be unmatched
      // and an unmatched one can only be matched, never moved directly to another field.
      Assertions.ArgumentValid(newColumnId <= 0 && tableRegion.Columns[columnIndex].Id > 0 || newColumnId > 0 && tableRegion.Columns[columnIndex].Id <= 0);
      var oldColumnId = tableRegion.Columns[columnIndex].Id;
      // The Id is stored before the cell loop because CalcMatchedFakeCellRect looks the column up
      // by cell Id; in a fake table it would find no column otherwise.
      tableRegion.Columns[columnIndex].Id = newColumnId;
      var oldRegions = new List<FieldRegion>();
      var newRegions = new List<FieldRegion>();

      // A positive old Id means the column was matched, so its cells lose their matched regions;
      // each of those cells is expected to have at least one region.
      if (oldColumnId > 0)
      {
        foreach (DocumentTableRow row in Descendants)
        {
          if (row.TableBlockId != tableRegion.Id || row.RowNumber < 0)
            continue;
          foreach (var cell in row.Descendants)
          {
            if (cell.Id != oldColumnId)
              continue;
            oldRegions.Add(cell.Regions[0]);
            // unmatch column
            var unmatchedRegion = cell.Regions[0].UnmatchRegion();
            cell.SetRegion(unmatchedRegion, 0);
            newRegions.Add(unmatchedRegion);
          }
        }
      }
      else
      {
        // Otherwise every cell of the newly matched field in this block gets a region covering its
        // row and the column's span.
        foreach (DocumentTableRow row in Descendants)
        {
          if (row.TableBlockId != tableRegion.Id || row.RowNumber < 0)
            continue;
          foreach (var cell in row.Descendants)
          {
            if (cell.Id != newColumnId)
              continue;
            double horizontalSeparatorTop;
            double horizontalSeparatorBottom;
            double verticalSeparatorTop;
            double verticalSeparatorBottom;
            Rect columnRect;
            // Uses the same row geometry as CalcMatchedFakeCellRect, without shrinking to words.
            // In a fake table that method must succeed or the assertion fails.
            if (!IsFakeTable)
            {
              horizontalSeparatorTop = tableRegion.Columns[columnIndex].LeftPos;
              horizontalSeparatorBottom = tableRegion.Columns[columnIndex].RightPos;
              verticalSeparatorTop = row.RowNumber == 0 ? tableRegion.Rectangles[0].Top : tableRegion.HorzSeparators[row.RowNumber - 1];
              verticalSeparatorBottom = row.RowNumber == tableRegion.HorzSeparators.Count
                ? tableRegion.Rectangles[0].Bottom
                : tableRegion.HorzSeparators[row.RowNumber];
              columnRect = new Rect(new Point(horizontalSeparatorTop, verticalSeparatorTop),
                                               new Point(horizontalSeparatorBottom, verticalSeparatorBottom));
            }
            else
            {
              var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out columnRect);
              Assertions.ArgumentValid(gotMatchedRect);
            }
            // A cell without a region gets a new manually matched region on the border's page, and
            // oldRegions then holds null for it. Otherwise its first region is matched to the
            // rectangle through MatchRegion.
            var oldRegion = cell.Regions.Count > 0 ? cell.Regions[0] : null;
            oldRegions.Add(oldRegion);
            var newRegion = oldRegion != null
              ? oldRegion.MatchRegion(new[] { columnRect }, tableBorder.PageId)
              : new FieldRegion(string.Empty, tableBorder.PageId, FieldRegionStatus.Matched, isManuallyMatched: true, rectangles: new[] { columnRect });
            cell.SetRegion(newRegion, 0);
            newRegions.Add(newRegion);
          }
        }
      }
      var op = new MatchTableColumnOperation(
                        this,
                        columnIndex,
                        oldColumnId,
                        newColumnId,
                        oldRegions,
                        newRegions,
                        tableBorder);
      if (operations != null)
      {
        operations.Add(op);
      }
      else
      {
        App.DocumentEditor.UndoableOperations.AddOperation(op);
      }
      // After unmatching (Id zero or less) only the regions change. After matching, the new cells are
      // filled with text from the page words.
      UpdateMatchedCellValues(tableBorder, updateCellRegionsOnly: newColumnId <= 0, operations: operations);
    }

    /// <summary>
    /// Builds a row with one cell per instance template child and inserts it at position index
    /// among the table's rows. When blockRowIndex is 0 or more, the row is tied to that row of
    /// tableBorder's block. Each cell whose field Id has a column in the block then gets a matched
    /// region, and the other cells get none. A negative blockRowIndex makes a free row with an
    /// empty block id, and then tableBorder may be null.
    /// </summary>
    public DocumentTableRow CreateRow(TableBorder tableBorder, int index, int blockRowIndex, bool copyPrevRowValues = false)
    {
      Assertions.ArgumentValid(index >= 0 && index <= Descendants.Count);
      Assertions.ArgumentValid(tableBorder != null || blockRowIndex < 0);
      var cells = new List<DocumentField>();
      var instanceTemplateField = ((TemplateInstanceGroup)TemplateField).InstanceTemplateField;
      var tableFieldRegion = tableBorder != null ? (TableFieldRegion)Regions[tableBorder.RegionIndex] : null;
      int pageId = tableFieldRegion != null ? tableFieldRegion.PageId : -1;
      foreach (var field in instanceTemplateField.Children)
      {
        FieldRegion matchedRegion = null;
        // The column lookup runs only for block rows, where the assertion above guarantees
        // tableBorder, and so tableFieldRegion, is non-null.
        if (blockRowIndex >= 0)
        {
          TableColumn column = null;
          foreach (var col in tableFieldRegion.Columns)
          {
            if (col.Id == field.Id)
            {
              column = col;
              break;
            }
          }
          if (column != null)
          {
            if (!IsFakeTable)
            {
              double horizontalSeparatorTop = column.LeftPos;
              double horizontalSeparatorBottom = column.RightPos;
              double verticalSeparatorTop = blockRowIndex == 0 ? tableFieldRegion.Rectangles[0].Top : tableFieldRegion.HorzSeparators[blockRowIndex - 1];
              double verticalSeparatorBottom = blockRowIndex == tableFieldRegion.HorzSeparators.Count
                ? tableFieldRegion.Rectangles[0].Bottom
                : tableFieldRegion.HorzSeparators[blockRowIndex];
              var cellRect = new Rect(new Point(horizontalSeparatorTop, verticalSeparatorTop),
                                               new Point(horizontalSeparatorBottom, verticalSeparatorBottom));
              matchedRegion = new FieldRegion(string.Empty, pageId, FieldRegionStatus.Matched, isManuallyMatched: true, rectangles: new[] { cellRect });
            }
            else
            {
              Rect cellRect;
              bool gotMatchedRect = CalcMatchedFakeCellRect(field.Id, tableBorder.RegionId, blockRowIndex, out cellRect);
              // In a fake table, a cell whose rectangle cannot be found is left without a region
              // instead of failing.
              if (gotMatchedRect)
              {
                matchedRegion = new FieldRegion(string.Empty, pageId, FieldRegionStatus.Matched, isManuallyMatched: true, rectangles: new[] { cellRect });
              }
            }
          }
        }
        FieldRegion[] regions = matchedRegion != null ? new[] { matchedRegion } : new FieldRegion[0];
        // Only these six template field types can be table cells. Any other type fails the
        // OperationValid assertion, and if that returns, no row is made.
        switch (field.Type)
        {
        case TemplateFieldType.Checkmark:
          cells.Add(new DocumentCheckmark(field.Id, field.Name, true, regions, false, false, false, false, false,
                                                    new string[0], field));
          break;
        case TemplateFieldType.Picture:
          cells.Add(new DocumentPictureField(field.Id, field.Name, true, regions, false, false, false, false, field));
          break;
        case TemplateFieldType.Currency:
          cells.Add(new DocumentCurrencyField(field.Id, field.Name, true, regions, false, false, false, false,
                                                        new string[0], false, string.Empty, new bool[0], string.Empty,
                                                        new FieldRegion[0], field));
          break;
        case TemplateFieldType.DateTime:
          cells.Add(new DocumentDateTimeField(field.Id, field.Name, true, regions, false, false, false, false,
                                                        new string[0], false, string.Empty, new bool[0], string.Empty,
                                                        new FieldRegion[0], field));
          break;
        case TemplateFieldType.Numeric:
          cells.Add(new DocumentNumericField(field.Id, field.Name, true, regions, false, false, false, false,
                                                      new string[0], false, string.Empty, new bool[0], string.Empty,
                                                      new FieldRegion[0], field));
          break;
        case TemplateFieldType.Text:
          cells.Add(new DocumentTextField(field.Id, field.Name, true, regions, false, false, false, false,
                                                      new string[0], false, string.Empty, new bool[0],
                                                      new FieldRegion[0], field));
          break;
        default:
          Assertions.OperationValid(false);
          return null;
        }
        // Marks the cell just added as a table cell.
        cells.Last().IsCell = true;
      }

      // Copies non-empty text with its symbol uncertainties, and checkmark values, from the row
      // above. Cells are paired by position i, which assumes the previous row has its cells in the
      // same template order.
      if (copyPrevRowValues && index > 0)
      {
        var prevRow = GetDescendant(index - 1);
        for (int i = 0; i < cells.Count; i++)
        {
          if (cells[i] is DocumentTextField)
          {
            var prevCell = (DocumentTextField)prevRow.GetDescendant(i);
            if (!String.IsNullOrEmpty(prevCell.Text))
              ((DocumentTextField)cells[i]).SetTextNoUndo(prevCell.Text, prevCell.SymbolUncertainties);
          }
          else if (cells[i] is DocumentCheckmark)
            ((DocumentCheckmark)cells[i]).Value = ((DocumentCheckmark)prevRow.GetDescendant(i)).Value;
        }
      }

      // Every row gets Id 0 and the table's Name; rowNumber keeps blockRowIndex, which stays
      // negative for free rows.
      var row = new DocumentTableRow(
        id: 0,
        name: Name,
        isVisible: true,
        regions: new FieldRegion[0],
        descendants: cells,
        templateField: instanceTemplateField,
        tableBlockId: blockRowIndex >= 0 ? tableBorder.RegionId : "",
        rowNumber: blockRowIndex);
      row.Parent = this;
      AddRow(index, row);
      return row;
    }

    /// <summary>
    /// Inserts a row at index. In a fake table, the row's instance borders are also added to the
    /// region view.
    /// </summary>
    public void AddRow(int index, DocumentField row)
    {
      AddDescendant(index, row);
      if(IsFakeTable)
        App.DocumentEditor.RegionViewControl.RegionBorderPresenter.AddInstanceBorders(row);
    }

    /// <summary>
    /// Borders are removed before the row so that GetDescendant(index) still returns it.
    /// </summary>
    public void RemoveRow(int index)
    {
      if (IsFakeTable)
        App.DocumentEditor.RegionViewControl.RegionBorderPresenter.RemoveInstanceBorders(GetDescendant(index));
      RemoveDescendant(index);
    }

    /// <summary>
    /// Joins rows index and index+1 of a block by removing separator index. The upper row survives
    /// with the joined height, the lower row is deleted, and rows further down are renumbered one
    /// lower. The region changes, the deleted row and the renumbered rows go into one
    /// RemoveHorzSeparatorOperation, which is grouped with the text refresh into a single undo
    /// step.
    /// </summary>
    public void RemoveHorizontalSeparator(TableBorder tableBorder, int index)
    {
      _needRerecognition = App.DocumentEditor.RegionViewControl.CurrentPageBorder.CachedText.WordCount == 0;
      var tableRegion = (TableFieldRegion)Regions[tableBorder.RegionIndex];
      int topRowIndex = -1;
      int bottomRowIndex = -1;
      int pos = 0;
      var reindexedRows = new List<DocumentTableRow>();
      // pos counts every row of the table, so topRowIndex and bottomRowIndex are positions in
      // Descendants, while RowNumber is a row's number inside its block.
      foreach (DocumentTableRow row in Descendants)
      {
        if (row.TableBlockId == tableRegion.Id)
        {
          if (row.RowNumber == index)
            topRowIndex = pos;
          else if (row.RowNumber == index + 1)
            bottomRowIndex = pos;
          else if (row.RowNumber > index + 1)
          {
            reindexedRows.Add(row);
            row.RowNumber--;
          }
        }
        pos++;
      }
      bool bottomRowShifted = false;
      // If the block has a row below the separator but none above it, that lower row is renumbered
      // to index and kept instead, growing upward; bottomRowShifted records this.
      if (bottomRowIndex >= 0 && topRowIndex < 0)
      {
        var btmRow = (DocumentTableRow)GetDescendant(bottomRowIndex);
        reindexedRows.Add(btmRow);
        btmRow.RowNumber--;
        topRowIndex = bottomRowIndex;
        bottomRowIndex = -1;
        bottomRowShifted = true;
      }
      // The old position is saved for undo before the separator is taken out of the list.
      int separatorPos = tableRegion.HorzSeparators[index];
      tableRegion.HorzSeparators.RemoveAt(index);
      DocumentField rowToDelete = null;
      // The row is saved before removal so that undo can put it back.
      if (bottomRowIndex >= 0)
      {
        rowToDelete = GetDescendant(bottomRowIndex);
        RemoveRow(bottomRowIndex);
      }
      var changedCells = new List<DocumentField>();
      var oldRegions = new List<FieldRegion>();
      var newRegions = new List<FieldRegion>();
      if (topRowIndex >= 0)
      {
        var topRow = GetDescendant(topRowIndex);
        foreach (var cell in topRow.Descendants)
        {
          if (cell.Regions.Count > 0 && (IsFakeTable || cell.Regions[0].IsMatched))
          {
            Rect cellRect = Rect.Empty;
            // Fake-table cells are recomputed from the new row bounds and words; a cell whose
            // rectangle cannot be found is skipped and not recorded.
            if (IsFakeTable)
            {
              var topRowTmp = (DocumentTableRow)topRow;
              if (!CalcMatchedFakeCellRect(cell.Id, topRowTmp.TableBlockId, topRowTmp.RowNumber, out cellRect))
                continue;
            }

            changedCells.Add(cell);
            var oldRegion = cell.Regions[0];
            oldRegions.Add(oldRegion);
            // After the removal, HorzSeparators[index] is the separator that was below the removed
            // one. With separators [140, 180, 220] and index 1, the list becomes [140, 220] and
            // row 1 grows from 140 to 220. When index is now past the end, the block's bottom is
            // used.
            if (!IsFakeTable)
            {
              cellRect = oldRegion.Rectangles[0];
              if (!bottomRowShifted)
              {
                double bottom = index >= tableRegion.HorzSeparators.Count ? tableRegion.Rectangles[0].Bottom : tableRegion.HorzSeparators[index];
                cellRect.Height = bottom - cellRect.Top;
              }
              else
              {
                // A shifted row keeps its bottom and takes its top from the separator above index,
                // or from the block's top when index is 0.
                double top = index <= 0 ? tableRegion.Rectangles[0].Top : tableRegion.HorzSeparators[index - 1];
                cellRect.Height = cellRect.Bottom - top;
                cellRect.Y = top;
              }
            }
            cell.SetRegion(oldRegion.MatchRegion(new[] { cellRect }, tableBorder.PageId), 0);
            newRegions.Add(cell.Regions[0]);
          }
        }
      }
      var operations = new List<IUndoableOperation>();
      operations.Add(new RemoveHorzSeparatorOperation(
                     this,
                     index,
                     separatorPos,
                     bottomRowIndex,
                     rowToDelete,
                     reindexedRows,
                     changedCells,
                     oldRegions,
                     newRegions,
                     tableBorder));

      // No separator filter is given, so the text of every row in the block is refreshed.
      UpdateMatchedCellValues(tableBorder, updateCellRegionsOnly: false, operations: operations);
      App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
    }

    /// <summary>
    /// Joins Columns[index] and Columns[index+1] of a block by removing the separator between them.
    /// One column survives with the merged span, and the other is removed from the list. Cells of
    /// the survivor are widened, and matched cells of the removed column are unmatched. The change
    /// and the text refresh form one undo step.
    /// </summary>
    public void RemoveVerticalSeparator(TableBorder tableBorder, int index)
    {
      _needRerecognition = App.DocumentEditor.RegionViewControl.CurrentPageBorder.CachedText.WordCount == 0;
      var tableRegion = (TableFieldRegion)Regions[tableBorder.RegionIndex];
      Assertions.ArgumentValid(index >= 0 && index < tableRegion.Columns.Count - 1);
      int topColumnId = tableRegion.Columns[index].Id;
      int bottomColumnId = tableRegion.Columns[index + 1].Id;

      int remainingColumnIndex;
      Point defaultSpan;
      Point newSpan;
      int oldSeparatorIndex;
      TableColumn removedColumn;
      // When only the right column is matched, it survives and extends left. Its Id moves to
      // topColumnId and bottomColumnId becomes 0, so no cells are unmatched. Otherwise the left
      // column survives and extends right, and the right column's matched cells are unmatched.
      if (topColumnId <= 0 && bottomColumnId > 0)
      {
        topColumnId = bottomColumnId;
        bottomColumnId = 0;
        remainingColumnIndex = index + 1;
        // defaultSpan and newSpan hold the survivor's left and right x positions before and after
        // the merge, as a Point's X and Y, for the undo operation.
        defaultSpan = new Point(tableRegion.Columns[index + 1].LeftPos, tableRegion.Columns[index + 1].RightPos);
        tableRegion.Columns[index + 1].LeftPos = tableRegion.Columns[index].LeftPos;
        newSpan = new Point(tableRegion.Columns[index + 1].LeftPos, tableRegion.Columns[index + 1].RightPos);
        oldSeparatorIndex = index;
        removedColumn = tableRegion.Columns[index];
        tableRegion.Columns.RemoveAt(index);
      }
      else
      {
        remainingColumnIndex = index;
        defaultSpan = new Point(tableRegion.Columns[index].LeftPos, tableRegion.Columns[index].RightPos);
        tableRegion.Columns[index].RightPos = tableRegion.Columns[index + 1].RightPos;
        newSpan = new Point(tableRegion.Columns[index].LeftPos, tableRegion.Columns[index].RightPos);
        oldSeparatorIndex = index + 1;
        removedColumn = tableRegion.Columns[index + 1];
        // In both branches the survivor ends up at Columns[index], which the loop below reads for
        // the new cell span.
        tableRegion.Columns.RemoveAt(index + 1);
      }

      var changedCells = new List<DocumentField>();
      var oldRegions = new List<FieldRegion>();
      var newRegins = new List<FieldRegion>();
      // When neither column is matched, no cell changes.
      if (bottomColumnId > 0 || topColumnId > 0)
      {
        foreach (var tmpRow in Descendants)
        {
          DocumentTableRow row = (DocumentTableRow)tmpRow;
          if (row.TableBlockId != tableRegion.Id || row.RowNumber < 0)
            continue;
          foreach (var cell in row.Descendants)
          {
            // In a fake table, cells whose region is unmatched still pass this test and are
            // recomputed if they belong to the survivor.
            if (cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
              continue;
            if (cell.Id == bottomColumnId)
            {
              // Cells of the removed column are unmatched only if they were matched.
              if (!cell.Regions[0].IsMatched)
                continue;
              changedCells.Add(cell);
              var oldRegion = cell.Regions[0];
              oldRegions.Add(oldRegion);
              cell.SetRegion(oldRegion.UnmatchRegion(), 0);
              newRegins.Add(cell.Regions[0]);
            }
            else if (cell.Id == topColumnId)
            {
              changedCells.Add(cell);
              var oldRegion = cell.Regions[0];
              oldRegions.Add(oldRegion);
              var cellRect = Rect.Empty;
              if (!IsFakeTable)
              {
                cellRect = oldRegion.Rectangles[0];
                cellRect.X = tableRegion.Columns[index].LeftPos;
                cellRect.Width = tableRegion.Columns[index].RightPos - tableRegion.Columns[index].LeftPos;
              }
              else
              {
                var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out cellRect);
                Assertions.ArgumentValid(gotMatchedRect);
              }
              cell.SetRegion(oldRegion.MatchRegion(new[] { cellRect }, tableBorder.PageId), 0);
              newRegins.Add(cell.Regions[0]);
            }
          }
        }
      }
      var operations = new List<IUndoableOperation>();
      operations.Add(
        new RemoveVertSeparatorOperation(
          this,
          remainingColumnIndex,
          defaultSpan,
          newSpan,
          oldSeparatorIndex,
          removedColumn,
          changedCells,
          oldRegions,
          newRegins,
          tableBorder));

      UpdateMatchedCellValues(tableBorder, updateCellRegionsOnly: false, operations: operations);
      App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
    }

    /// <summary>
    /// Moves separator index of a block by offset and returns its clamped position. When
    /// isHorizontal is true, the separator is HorzSeparators[index]. Otherwise it is the right edge
    /// of Columns[index] and the left edge of Columns[index+1]. Cells on both sides are reshaped,
    /// or recomputed in a fake table.
    /// </summary>
    public int MoveSeparator(TableBorder tableBorder, bool isHorizontal, int index, double offset)
    {
      _needRerecognition = App.DocumentEditor.RegionViewControl.CurrentPageBorder.CachedText.WordCount == 0;
      var tableRegion = (TableFieldRegion)Regions[tableBorder.RegionIndex];
      if (isHorizontal)
      {
        // Moving up stops MinTableRowHeight below the previous separator or the block's top, and
        // moving down stops that far above the next one or the block's bottom. With top 100 and
        // separators [140, 180], moving index 0 by -30 gives max(120, 110) = 120. The result is
        // truncated to int.
        if (offset < 0)
        {
          const double minSeparatorHeight = MinTableRowHeight;
          double separatorMinY = (index == 0 ? tableRegion.Rectangles[0].Top : tableRegion.HorzSeparators[index - 1])
                    + minSeparatorHeight;
          tableRegion.HorzSeparators[index] = (int)Math.Max(separatorMinY, tableRegion.HorzSeparators[index] + offset);
        }
        else
        {
          const double minSeparatorHeight = MinTableRowHeight;
          double separatorMaxY = (index == tableRegion.HorzSeparators.Count - 1
                    ? tableRegion.Rectangles[0].Bottom
                    : tableRegion.HorzSeparators[index + 1]) - minSeparatorHeight;
          tableRegion.HorzSeparators[index] = (int)Math.Min(separatorMaxY, tableRegion.HorzSeparators[index] + offset);
        }
        foreach (var row in Descendants)
        {
          DocumentTableRow tableRow = (DocumentTableRow)row;
          if (tableRow.TableBlockId != tableRegion.Id)
            continue;
          if (tableRow.RowNumber != index && tableRow.RowNumber != index + 1)
            continue;
          foreach (var cell in tableRow.Descendants)
          {
            if (cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
              continue;
            var region = cell.Regions[0];
            var rect = Rect.Empty;
            if (!IsFakeTable)
            {
              rect = region.Rectangles[0];
              // The upper row's bottom follows the separator.
              if (tableRow.RowNumber == index)
              {
                rect.Height = tableRegion.HorzSeparators[index] - rect.Top;
              }
              else
              {
                // Height is taken from the old Bottom before Y moves, so the lower row's bottom
                // stays put while its top follows the separator.
                rect.Height = rect.Bottom - tableRegion.HorzSeparators[index];
                rect.Y = tableRegion.HorzSeparators[index];
              }
            }
            else
            {
              var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, tableRow.TableBlockId, tableRow.RowNumber, out rect);
              if (!gotMatchedRect)
                continue;
            }
            cell.SetRegion(region.MatchRegion(new[] { rect }, tableBorder.PageId), 0);
          }
        }
      }
      else
      {
        const double minSeparatorWidth = MinTableColumnWidth;
        // The new edge is clamped between MinTableColumnWidth right of the left column's LeftPos
        // and that far left of the right column's RightPos. With columns 0–100 and 100–200 and an
        // offset of 150, 250 clamps to 180, and both columns meet at 180.
        var separatorOffset = tableRegion.Columns[index].RightPos + offset;
        separatorOffset = Math.Max(tableRegion.Columns[index].LeftPos + minSeparatorWidth, Math.Min(tableRegion.Columns[index + 1].RightPos - minSeparatorWidth, separatorOffset));
        tableRegion.Columns[index].RightPos = (int)separatorOffset;
        tableRegion.Columns[index + 1].LeftPos = tableRegion.Columns[index].RightPos;
        // Cells are reshaped only if one of the two columns is matched. Every cell with one of
        // those Ids must have a region, and that region must be matched unless the table is fake.
        if (tableRegion.Columns[index].Id > 0 || tableRegion.Columns[index + 1].Id > 0)
        {
          foreach (var tmpRow in Descendants)
          {
            DocumentTableRow row = (DocumentTableRow)tmpRow;
            if (row.TableBlockId != tableRegion.Id || row.RowNumber < 0)
              continue;
            foreach (var cell in row.Descendants)
            {
              if (cell.Id != tableRegion.Columns[index].Id && cell.Id != tableRegion.Columns[index + 1].Id)
                continue;
              Assertions.ArgumentValid(cell.Regions.Count > 0 && (IsFakeTable || cell.Regions[0].IsMatched));
              var region = cell.Regions[0];
              var rect = Rect.Empty;
              if (!IsFakeTable)
              {
                rect = region.Rectangles[0];
                if (cell.Id == tableRegion.Columns[index].Id)
                {
                  rect.Width = tableRegion.Columns[index].RightPos - rect.Left;
                }
                else
                {
                  // Width is taken from the old Right before X moves, so the right column's right
                  // edge stays put.
                  rect.Width = rect.Right - tableRegion.Columns[index + 1].LeftPos;
                  rect.X = tableRegion.Columns[index + 1].LeftPos;
                }
              }
              else
              {
                var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out rect);
                Assertions.ArgumentValid(gotMatchedRect);
              }
              cell.SetRegion(region.MatchRegion(new[] { rect }, tableBorder.PageId), 0);
            }
          }
        }
      }

      // Returns the stored int position after clamping.
      return isHorizontal ? tableRegion.HorzSeparators[index] : tableRegion.Columns[index].RightPos;
    }

    /// <summary>
    /// Reacts to a change of the table block's own region. When the old or new region is missing or
    /// unmatched, only the base handling runs. A pure move, with the same width and height, shifts
    /// every cell of the block by the rounded offset. A resize updates only the cells along each
    /// edge that moved: the first row for the top, the last row for the bottom, and the first or
    /// last column for the left or right.
    /// </summary>
    protected override void OnRegionChanged(int regionIndex, FieldRegion oldRegion, FieldRegion newRegion)
    {
      if (oldRegion == null || newRegion == null || !oldRegion.IsMatched || !newRegion.IsMatched)
      {
        base.OnRegionChanged(regionIndex, oldRegion, newRegion);
        return;
      }

      _needRerecognition = App.DocumentEditor.RegionViewControl.CurrentPageBorder.CachedText.WordCount == 0;
      var tableRegion = (TableFieldRegion)Regions[regionIndex];
      var oldRect = oldRegion.Rectangles[0];
      var newRect = newRegion.Rectangles[0];
      if (oldRect.Width == newRect.Width && oldRect.Height == newRect.Height)
      {
        // Offsets are rounded to whole units, so a move of 12.6 to the right shifts cells by 13.
        int offsetX = (int)Math.Round(newRect.X - oldRect.X);
        int offsetY = (int)Math.Round(newRect.Y - oldRect.Y);
        foreach (var row in Descendants)
        {
          DocumentTableRow tableRow = (DocumentTableRow)row;
          if (tableRow.TableBlockId != tableRegion.Id)
            continue;
          foreach (var cell in tableRow.Descendants)
          {
            if (cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
              continue;
            var region = cell.Regions[0];
            var rect = Rect.Empty;
            if (!IsFakeTable)
            {
              rect = region.Rectangles[0];
              rect.X += offsetX;
              rect.Y += offsetY;
            }
            else
            {
              var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, tableRow.TableBlockId, tableRow.RowNumber, out rect);
              if (!gotMatchedRect)
                continue;
            }
            cell.SetRegion(region.MatchRegion(new[] { rect }, tableRegion.PageId), 0);
          }
        }
      }
      else
      {
        // Only row 0 touches the block's top; the break stops after the first such row.
        if (oldRect.Top != newRect.Top)
        {
          foreach (var tmpRow in Descendants)
          {
            DocumentTableRow row = (DocumentTableRow)tmpRow;
            if (row.TableBlockId != tableRegion.Id || row.RowNumber != 0)
              continue;
            foreach (var cell in row.Descendants)
            {
              if (cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
                continue;
              var region = cell.Regions[0];
              var rect = Rect.Empty;
              if (!IsFakeTable)
              {
                rect = region.Rectangles[0];
                rect.Height = rect.Bottom - newRect.Top;
                rect.Y = newRect.Top;
              }
              else
              {
                var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out rect);
                if (!gotMatchedRect)
                  continue;
              }
              cell.SetRegion(region.MatchRegion(new[] { rect }, tableRegion.PageId), 0);
            }
            break;
          }
        }
        if (oldRect.Bottom != newRect.Bottom)
        {
          foreach (var tmpRow in Descendants)
          {
            DocumentTableRow row = (DocumentTableRow)tmpRow;
            // The last row's number equals the separator count.
            if (row.TableBlockId != tableRegion.Id || row.RowNumber != tableRegion.HorzSeparators.Count)
              continue;
            foreach (var cell in row.Descendants)
            {
              if (cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
                continue;
              var region = cell.Regions[0];
              var rect = Rect.Empty;
              if (!IsFakeTable)
              {
                rect = region.Rectangles[0];
                rect.Height = newRect.Bottom - rect.Top;
              }
              else
              {
                var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out rect);
                if (!gotMatchedRect)
                  continue;
              }
              cell.SetRegion(region.MatchRegion(new[] { rect }, tableRegion.PageId), 0);
            }
            break;
          }
        }
        if (oldRect.Left != newRect.Left)
        {
          // The first column's LeftPos is updated even when it is unmatched, but its cells change
          // only when it is matched.
          var column = tableRegion.Columns[0];
          column.LeftPos = (int)newRect.Left;
          if (column.Id > 0)
          {
            foreach (var tmpRow in Descendants)
            {
              DocumentTableRow row = (DocumentTableRow)tmpRow;
              if (row.TableBlockId != tableRegion.Id)
                continue;
              foreach (var cell in row.Descendants)
              {
                if (cell.Id != column.Id || cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
                  continue;
                var region = cell.Regions[0];
                var rect = Rect.Empty;
                if (!IsFakeTable)
                {
                  rect = region.Rectangles[0];
                  rect.Width = rect.Right - newRect.Left;
                  rect.X = newRect.Left;
                }
                else
                {
                  var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out rect);
                  if (!gotMatchedRect)
                    continue;
                }
                cell.SetRegion(region.MatchRegion(new[] { rect }, tableRegion.PageId), 0);
              }
            }
          }
        }
        if (oldRect.Right != newRect.Right)
        {
          // Likewise, the last column's RightPos always follows the new right edge, and its cells
          // change only when it is matched.
          var column = tableRegion.Columns[tableRegion.Columns.Count - 1];
          column.RightPos = (int)newRect.Right;
          if (column.Id > 0)
          {
            foreach (var tmpRow in Descendants)
            {
              DocumentTableRow row = (DocumentTableRow)tmpRow;
              if (row.TableBlockId != tableRegion.Id)
                continue;
              foreach (var cell in row.Descendants)
              {
                if (cell.Id != column.Id || cell.Regions.Count == 0 || (!IsFakeTable && !cell.Regions[0].IsMatched))
                  continue;
                var region = cell.Regions[0];
                var rect = Rect.Empty;
                if (!IsFakeTable)
                {
                  rect = region.Rectangles[0];
                  rect.Width = newRect.Right - rect.Left;
                }
                else
                {
                  var gotMatchedRect = CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out rect);
                  if (!gotMatchedRect)
                    continue;
                }
                cell.SetRegion(region.MatchRegion(new[] { rect }, tableRegion.PageId), 0);
              }
            }
          }
        }
      }
      // The base handling runs after the cells have been updated.
      base.OnRegionChanged(regionIndex, oldRegion, newRegion);
    }

    /// <summary>
    /// True when the most recent edit that sets the flag found no cached words on the current page.
    /// </summary>
    public bool NeedRerecognition
    {
      get { return _needRerecognition; }
    }
  }
}
