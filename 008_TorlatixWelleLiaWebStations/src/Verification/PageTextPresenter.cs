using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Shapes;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Домен операций над текстом страницы.<br/>
    /// Осуществляет связь между областями слов и имеющимися областями на странице.
    /// </summary>
    public class PageTextPresenter {
        /// <summary>
        /// Разделитель при вычислении текста страницы.<br/>
        /// Используется для слов, расположенных на одной строке или не имеющих пересечений по вертикали
        /// </summary>
        public const string HorizontalWordSeparator = " ";

        /// <summary>
        /// Разделитель при вычислении текста страницы.<br/>
        /// Используется для слов, расположенных на разных строках
        /// </summary>
        public static readonly string VerticalWordSeparator = new string('\u2028', 1);

        /// <summary>
        /// Минимальная площадь слова относительно его целой площади, для включения его в область поиска слов
        /// </summary>
        public const double MinWordAreaPartToBeIncluded = 0.75;

        /// <summary>
        /// Compares two instance of <see cref="PageWordControl"/> by their position in page.
        /// </summary>
        /// <param name="word1">First word.</param>
        /// <param name="word2">Second word.</param>
        /// <returns>
        /// Value less than zero if the first word precedes the second one;<br/>
        /// Value greater than zero otherwise.
        /// </returns>
        public static int CompareWordsByCoordinates(PageWordControl word1, PageWordControl word2) {
            // A word lying wholly above the other comes first. If their vertical extents overlap,
            // they count as one line and are ordered by Left. Zero is never returned, so equal
            // Left values give 1.
            Rect rect1 = word1.Word.CircumscribedRectangle;
            Rect rect2 = word2.Word.CircumscribedRectangle;
            if (rect1.Bottom < rect2.Top)
                return -1;
            if (rect2.Bottom < rect1.Top)
                return 1;
            if (rect1.Left < rect2.Left)
                return -1;
            return 1;
        }

        // Регион для просмотра страницы
        private RegionView _regionView;

        // Контролы, представляющие слова на странице
        private PageWordControl[] _wordControls = new PageWordControl[0];

        // Коллекция областей, для которых может быть предложен сопоставимый текст страницы
        // В коллекции могут быть дубликаты при наличии вложенных полей одного типа 
        private List<IRegionBorder> _regionsForMatch = new List<IRegionBorder>();

        /// <summary>
        /// Создание экземпляра домена операций над текстом страницы
        /// </summary>
        /// <param name="regionView">Регион для просмотра страницы</param>
        public PageTextPresenter(RegionView regionView) {
            Assertions.ArgumentNotNull(regionView != null);
            _regionView = regionView;
        }

        /// <summary>
        /// Создать графическое представление текста страницы
        /// </summary>
        /// <param name="currentPage">Текущая страница</param>
        public void CreatePageText(PageBorder currentPage) {
            // Both collections are reset first, so a page with no text leaves no word state from
            // the previous page.
            _regionsForMatch.Clear();
            _wordControls = new PageWordControl[0];
            if (currentPage.CachedText == null || currentPage.CachedText.WordCount == 0) {
                return;
            }

            double currentZoom = _regionView.CurrentZoom;

            // The array is sized from WordCount, so Words must yield exactly that many items.
            _wordControls = new PageWordControl[currentPage.CachedText.WordCount];
            int wordIndex = 0;
            foreach (PageWord word in currentPage.CachedText.Words) {
                var newControl = new PageWordControl(word, _regionView);
                newControl.AddToCanvas(_regionView.PageCanvas, currentZoom);
                _wordControls[wordIndex] = newControl;
                wordIndex++;
            }
        }

        /// <summary>
        /// Снять выделение со всех слов
        /// </summary>
        public void DeselectAllWords() {
            foreach (PageWordControl pageWord in _wordControls) {
                pageWord.Deselect();
            }
        }

        /// <summary>
        /// Найти области для сопоставления
        /// </summary>
        /// <param name="rect">Прямоугольник слов, для которых ищутся области</param>
        /// <param name="pageID">Идентификатор страницы, на которой ищется область</param>
        /// <param name="regionsForMatch"> кооллекция, в которую сохраняются найденные области</param>
        public static void FindRegionsForMatch(Rect rect, int pageID, ICollection<IRegionBorder> regionsForMatch) {
            // The scan stops at the first field found on the page. A repetitive field first visits
            // all of its children on that page before stopping.
            foreach (DocumentField field in App.DocumentEditor.Document.Root.Descendants) {
                if (field.TemplateField.IsRepetetive) {
                    bool foundChildBelongingToCurrentPage = false;
                    foreach (DocumentField child in field.Descendants) {
                        if (child.Section.PageIds.Contains(pageID)) {
                            findChildRegionsForMatch(child, rect, pageID, regionsForMatch);
                            foundChildBelongingToCurrentPage = true;
                        }
                    }
                    if (foundChildBelongingToCurrentPage)
                        break;
                }
                else {
                    if (field.Section.PageIds.Contains(pageID)) {
                        findChildRegionsForMatch(field, rect, pageID, regionsForMatch);
                        break;
                    }
                }
            }
        }

        // Рекурсивный поиск областей для сопоставления
        private static void findChildRegionsForMatch(DocumentField parent, Rect rect, int pageID, ICollection<IRegionBorder> regionsForMatch) {
            foreach (DocumentField child in parent.Descendants) {

                if (!child.IsVisible) {
                    continue;
                }

                bool processChildren = false;
                
                // Descend through containers that own no regions and are not fake tables, and
                // through rows of fake tables.
                if (child.TemplateField.MaxRegionsCount == 0 && !child.IsFakeTable  
                    || (child is DocumentTableRow && child.Parent.IsFakeTable)) {

                    if (child is DocumentTableRow && child.Parent.IsFakeTable) {
                        // Поиск строч фейковых таблиц
                        var row = (DocumentTableRow) child;
                        if (!string.IsNullOrEmpty(row.TableBlockId)
                            && row.RowNumber >= 0
                            && App.DocumentEditor.RegionViewControl.FieldBorderMapping.ContainsKey(row.Parent)) {

                            TableBorder tableBorder = null;
                            foreach (IRegionBorder border in App.DocumentEditor.RegionViewControl.FieldBorderMapping[row.Parent]) {
                                if (border.IsMatched && border.RegionId == row.TableBlockId && border.PageId == pageID) {
                                    tableBorder = border as TableBorder;
                                    break;
                                }
                            }

                            if (tableBorder != null) {
                                TableFieldRegion tableRegion = (TableFieldRegion) row.Parent.Regions[tableBorder.RegionIndex];
                                // The word rectangle must lie inside the table rectangle grown by
                                // 1 unit.
                                if (rect.IsInside(tableRegion.Rectangles[0].Inflate(1))) {
                                    // Ячейки таблицы
                                    double left = tableRegion.Rectangles[0].Left;
                                    double right = tableRegion.Rectangles[0].Right;

                                    // Row n spans separator n-1 to separator n. The first row
                                    // starts at the table top and the last ends at the table
                                    // bottom. With 2 separators there are 3 rows, and row 1 spans
                                    // HorzSeparators[0] to HorzSeparators[1].
                                    double top = row.RowNumber == 0 ? tableRegion.Rectangles[0].Top : tableRegion.HorzSeparators[row.RowNumber - 1];
                                    double bottom = row.RowNumber == tableRegion.HorzSeparators.Count ? tableRegion.Rectangles[0].Bottom : tableRegion.HorzSeparators[row.RowNumber];

                                    var cellRect = new Rect(new Point(left, top), new Point(right, bottom));
                                    cellRect.Intersect(rect);
                                    // The row's children are searched only if the row band
                                    // actually overlaps the word.
                                    processChildren = !cellRect.IsEmpty;
                                }
                            }
                        }
                    }
                    else {
                        processChildren = true;
                    }
                }
                else if (App.DocumentEditor.RegionViewControl.FieldBorderMapping.ContainsKey(child)) {
                    bool foundNotMatchedRegion = false;
                    foreach (IRegionBorder border in App.DocumentEditor.RegionViewControl.FieldBorderMapping[child]) {
                        if (!border.IsMatched) {
                            // Only the first unmatched border of a field is offered, so each field
                            // appears at most once.
                            if (!foundNotMatchedRegion) {
                                regionsForMatch.Add(border);
                                foundNotMatchedRegion = true;
                            }
                        }
                        else if (!processChildren && pageID == border.PageId
                            && FieldRegionHelper.IsRectangleInsideRegion(rect.Inflate(1), border)) {
                            processChildren = true;
                        }

                        // Stop once an unmatched border is found and descent has been decided,
                        // since further borders change neither.
                        if (foundNotMatchedRegion) {
                            if (processChildren) {
                                break;
                            }
                        }
                    }
                }

                // Fake tables are always searched into, whatever the checks above decided.
                if (processChildren || child.IsFakeTable)
                    findChildRegionsForMatch(child, rect, pageID, regionsForMatch);
            }
        }

        /// <summary>
        /// Фильтровать область для сопостовления.<br/>
        /// Если фильтруемое, конечное поле состоит из двух областей, выбирается сначала незаполненная область
        /// </summary>
        /// <param name="regionsForMatch">Коллекция областей</param>
        /// <param name="field">Поле, рассматриваемое для сопоставления со словом</param>
        public static void FilterFieldRegion(ICollection<IRegionBorder> regionsForMatch, DocumentField field) {
            IRegionBorder matchingField = null;
            
            foreach (IRegionBorder region in regionsForMatch) {
                if (region.Field == field) {
                    matchingField = region;
                    break;
                }
            }

            // If several unmatched borders exist, the last one in the mapping wins.
            if (matchingField == null && field != null && field.IsCell && field.Parent.Parent.IsFakeTable && App.DocumentEditor.RegionViewControl.FieldBorderMapping.ContainsKey(field)) { 
                // Выбираем ячейку незаполненной строки таблицы
                foreach (IRegionBorder border in App.DocumentEditor.RegionViewControl.FieldBorderMapping[field]) {
                    if (!border.IsMatched) {
                        matchingField = border;
                    }
                }
            }

            // Если поле прямо не подходит для присоединения, выбираем фейковую таблицу или ячейку строки фейковой таблицы соответствующего типа
            if (matchingField != null && !matchingField.Field.IsFakeTable) {
                regionsForMatch.Clear();
                regionsForMatch.Add(matchingField);
                return;
            }

            var fakeTablesRegionsForMatch = new List<IRegionBorder>();
            var cellsForMatchOfCurrentField = new List<IRegionBorder>();

            foreach (IRegionBorder region in regionsForMatch) {
                if (region.Field.IsCell && region.Field.Parent.Parent.IsFakeTable) {
                    fakeTablesRegionsForMatch.Add(region);

                    // A cell counts as the current field's cell only if it is in the same fake
                    // table and has the same field id.
                    if (field != null && field.IsCell && field.Parent.Parent == region.Field.Parent.Parent && field.Id == region.Field.Id) {
                        cellsForMatchOfCurrentField.Add(region);
                    }    
                }
            }

            // Cells of the active field are preferred. Otherwise all fake-table cells are kept.
            // Non-cell candidates are dropped in both cases.
            if (!fakeTablesRegionsForMatch.IsEmpty()) {
                // Предпочтение отдаём ячейкам фейковых таблиц
                regionsForMatch.Clear();

                if (!cellsForMatchOfCurrentField.IsEmpty()) {
                    foreach (var cell in cellsForMatchOfCurrentField) {
                        regionsForMatch.Add(cell);
                    }
                }
                else {
                    foreach (var cell in fakeTablesRegionsForMatch) {
                        regionsForMatch.Add(cell);
                    }
                }
            }
            else if (matchingField != null) {
                regionsForMatch.Clear();
                regionsForMatch.Add(matchingField);
            }
        }

        /// <summary>
        /// Проверить, можно ли прикрепить слово к области
        /// </summary>
        /// <param name="region">Область</param>
        /// <param name="wordRectangle">Прямоугольник прикрепляемого слова</param>
        /// <returns>true - можно прикрепить, false - нельзя прикрепить</returns>
        public static bool CanMatchRegionWithWord(IRegionBorder region, Rect wordRectangle) {
            if (region == null || region.IsMatched) {
                return false;
            }
            IRegionBorder matchedAncestor = RegionBorderPresenter.FindMatchedAncestor(region);
            // With a matched ancestor, the word rectangle grown by 1 must fit inside the
            // ancestor's region.
            return matchedAncestor == null || FieldRegionHelper.IsRectangleInsideRegion(wordRectangle.Inflate(1), matchedAncestor);
        }

        /// <summary>
        /// Метод вызывается при наведении курсора мыши на слово.
        /// </summary>
        /// <param name="word">Слово</param>
        /// <param name="e">Аргументы события</param>
        public void MouseEnterWord(PageWordControl word, MouseEventArgs e) {
            // Cleared before every early return, so a release after an early return never offers
            // stale candidates.
            _regionsForMatch.Clear();
            if (!App.CanModifyDocumentLayout) {
                return;
            }

            if (_regionView.RegionCreator.IsCreating) {
                return;
            }

            // Over a table or a data field no candidates are suggested, and _regionsForMatch stays
            // empty.
            IRegionBorder currentBorder = findTopRegionBorderAtCursor(e, false);
            if (currentBorder != null) {
                if (currentBorder is TableBorder || currentBorder.Field is DocumentDataField) {
                    return; // Курсор мыши над таблицей
                }
            }

            int pageId = _regionView.CurrentPageBorder.PageId;
            FindRegionsForMatch(word.Word.CircumscribedRectangle, pageId, _regionsForMatch);
            FilterFieldRegion(_regionsForMatch, App.DocumentEditor.ActiveField);

            if (_regionsForMatch.Count > 0) {
                word.Select();
                showToolTip(_regionsForMatch);
            }
            else {
                hideToolTip();
            }
        }

        /// <summary>
        /// Метод вызывается при уходе курсора мыши с слова.
        /// </summary>
        /// <param name="word">Слово</param>
        public void MouseLeftWord(PageWordControl word) {
            if (!_regionView.RegionCreator.IsCreating) {
                word.Deselect();
                _regionsForMatch.Clear();
                hideToolTip();
            }
        }

        /// <summary>
        /// Метод вызывается при нажатии кнопки мыши над словом
        /// </summary>
        /// <param name="word">Слово</param>
        /// <param name="e">Аргументы</param>
        public void WordClicked(PageWordControl word, MouseButtonEventArgs e) {
            hideToolTip();
            if (App.CanModifyDocumentLayout) {
                var currentPageID = _regionView.CurrentPageBorder.PageId;
                var unmatchedFieldsExist = hasUnmatchedTextFields(currentPageID, _regionView.CurrentPageBorder);
                // When the current page has no unmatched text fields, the other pages of the same
                // section are also checked before a drag is allowed to start.
                if (!unmatchedFieldsExist && _regionView.CurrentPageBorder.Section != null) {
                    // проверяем все остальные страницы этой секции
                    foreach (int pageId in _regionView.CurrentPageBorder.Section.PageIds) {
                        if (pageId != currentPageID) {
                            if (hasUnmatchedTextFields(pageId, _regionView.PageBorders[pageId])) {
                                unmatchedFieldsExist = true;
                                break;
                            }
                        }
                    }
                }
                if (unmatchedFieldsExist) {
                    e.Handled = true;
                    // A drag starts only when some text field can still receive the selection.
                    // Otherwise the click passes on.
                    _regionView.RegionCreator.StartCreating(e, true);
                }
            }
        }

        /// <summary>
        /// Метод вызывается при отпускании кнопки мыши над словом
        /// </summary>
        /// <param name="word">Слово</param>
        /// <param name="e">Аргументы</param>
        public void WordReleased(PageWordControl word, MouseButtonEventArgs e) {
            // Rect.Empty fails IsRectangleValid, so a plain click without a drag goes to matching
            // or activation.
            Rect coords = Rect.Empty;   // Слова надо брать только из выделенного прямоугольника, если он был выделен
            if (_regionView.RegionCreator.IsCreating) {
                // The selection is converted from canvas to page units by dividing by the zoom: at
                // zoom 2, a 200-pixel width becomes 100.
                coords = _regionView.GetSelectionCoordinates().Zoom(1 / _regionView.CurrentZoom);
            }
           
            if (!RegionBorder.IsRectangleValid(coords)) {
                _regionView.RegionCreator.CancelCreating();
                e.Handled = true;
                // Candidates are the ones gathered in MouseEnterWord. The popup target uses the
                // word rectangle grown by 2.
                if (App.CanModifyDocumentLayout && _regionsForMatch.Count > 0) {
                    _regionView.RegionCreator.ChooseFieldToMatch(
                        _regionsForMatch,
                        e.GetPosition(App.ControlTreeRoot.CurrentPage),
                        word.Word.Text,
                        word.Word.CircumscribedRectangle.Inflate(2));
                }
                else {
                    IRegionBorder targetBorder = findTopRegionBorderAtCursor(e, true);
                    if (targetBorder != null) {
                        _regionView.ActiveRegion = targetBorder;
                    }
                }
            }
        }

        /// <summary>
        /// Создать текст из слов, включенных в заданный прямоугольник.
        /// </summary>
        /// <param name="coordinates">Заданный прямоугольник</param>
        /// <returns>Текст из слов, включенных в заданный прямоугольник.</returns>
        public string MakeTextOfWordsInRectangle(Rect coordinates) {
            // The hit test needs host coordinates, so the shifted rectangle is used for it. The
            // containment check uses the unshifted one because it compares against canvas
            // positions.
            Rect shiftedCoordinates = coordinates.Shift(_regionView.GetCanvasOffset());
            var resultWords = new List<PageWordControl>();

            foreach (UIElement element in VisualTreeHelper.FindElementsInHostCoordinates(
                shiftedCoordinates,
                _regionView.PageCanvas)) {
                var word = element as PageWordControl;
                if (word != null && isWordInsideRectangle(word, coordinates)) {
                    resultWords.Add(word);
                }
            }
            return MakeTextOfWordArray(resultWords.ToArray());
        }

        /// <summary>
        /// Создать текст из слов, включенных в область
        /// </summary>
        /// <param name="region">Область</param>
        /// <param name="zoom">Масштаб текущей страницы</param>
        /// <returns>Текст из слов, включенных в область</returns>
        public string MakeTextOfWordsInRegion(IRegionBorder region, double zoom) {
            // The region is scaled to the page zoom and then shifted, so the hit test runs in host
            // coordinates.
            Rect shiftedCoordinates = region.CommonRectangle.Zoom(zoom).Shift(_regionView.GetCanvasOffset());
            var resultWords = new List<PageWordControl>();

            foreach (UIElement element in VisualTreeHelper.FindElementsInHostCoordinates(
                shiftedCoordinates,
                _regionView.PageCanvas)) {
                var word = element as PageWordControl;
                if (word != null && isWordInsideRegion(word, region)) {
                    resultWords.Add(word);
                }
            }
            return MakeTextOfWordArray(resultWords.ToArray());
        }

        /// <summary>
        /// Создать текст из заданной группы слов
        /// </summary>
        /// <param name="words">группа слов</param>
        /// <returns>Текст из заданной группы слов</returns>
        public static string MakeTextOfWordArray(PageWordControl[] words) {
            if (words == null || words.Length == 0) {
                return string.Empty;
            }
            // Sorting puts the words in reading order: top to bottom by line, then left to right
            // within a line.
            Array.Sort(words, CompareWordsByCoordinates);

            string result = string.Empty;
            double prevLineBottom = 0;
            foreach (PageWordControl word in words) {
                // An empty result marks the first word, so a leading word with empty text leaves
                // the next word still treated as first.
                if (string.IsNullOrEmpty(result)) {
                    prevLineBottom = word.Word.CircumscribedRectangle.Bottom;
                    result = word.Word.Text;
                }
                else {
                    // A word whose top is at or above the current line's bottom joins that line.
                    // The line bottom grows to the lowest word on it, so uneven baselines stay on
                    // one line.
                    if (word.Word.CircumscribedRectangle.Top <= prevLineBottom) {
                        result += " " + word.Word.Text;
                        prevLineBottom = Math.Max(prevLineBottom, word.Word.CircumscribedRectangle.Bottom);
                    }
                    else {
                        // A new line is joined with the Unicode line separator rather than a
                        // newline.
                        result += VerticalWordSeparator + word.Word.Text;
                        prevLineBottom = word.Word.CircumscribedRectangle.Bottom;
                    }
                }
            }

            return result;
        }

        // Найти область с верхней позицией в z-последовательности
        private IRegionBorder findTopRegionBorderAtCursor(MouseEventArgs e, bool selectCells) {
            Point position = e.GetPosition(App.ControlTreeRoot.CurrentPage);

            foreach (UIElement element in VisualTreeHelper.FindElementsInHostCoordinates(
                position,
                _regionView.PageCanvas)) {
                var borderControl = element as IRegionBorder;
                if (borderControl != null) {
                    return borderControl;
                }

                var shapeElement = element as Polygon;
                if (shapeElement != null) {
                    var border = shapeElement.Tag as IRegionBorder;
                    if (border != null) {
                        return border;
                    }
                }

                var cell = element as Border;
                if (cell != null) {
                    var field = cell.Tag as DocumentField;
                    // Clicking a cell makes its field active and returns null, so the caller
                    // leaves the active region unchanged.
                    if (selectCells && field != null) {
                        App.DocumentEditor.ActiveField = field;
                        // The first matching element wins, since FindElementsInHostCoordinates
                        // returns the topmost elements first.
                        return null;
                    }
                }
            }

            return null;
        }

        // Проверить, есть ли у родителя дочерние текстовые поля, которые можно присоединить к тексту страницы
        private bool hasUnmatchedTextFields(int pageID, IRegionBorder parent) {
            foreach (IRegionBorder border in parent.ChildBorders) {
                if (!border.IsMatched && border.Field is DocumentTextField) {
                    return true;
                }

                // Only matched borders or fake tables are searched into, and only when the parent
                // is on the given page.
                if ((border.IsMatched || border.Field.IsFakeTable) && pageID == parent.PageId && hasUnmatchedTextFields(pageID, border)) {
                    return true;
                }
            }

            return false;
        }

        // Показать подсказку
        private void showToolTip(IList<IRegionBorder> regions) {
            if (regions.Count == 1) {
                _regionView.ShowHintToolTip(string.Format(Resources.StrRes.MatchFieldToolTip, regions[0].Field.DisplayName));
            } else {
                _regionView.ShowHintToolTip(Resources.StrRes.MatchFieldsToolTip);
            }
        }

        // Прячет подсказку
        private void hideToolTip() {
            _regionView.HideHintToolTip();
        }

        // Проверить, полностью ли слово лежит в пределах заданного прямоугольника
        private bool isWordInsideRectangle(PageWordControl word, Rect coordinates) {
            // This uses the control's canvas position and size, so the rectangle must be in zoomed
            // canvas units.
            var extendedRect = new Rect(
                Canvas.GetLeft(word), Canvas.GetTop(word), word.Width, word.Height);
            return extendedRect.IsInside(coordinates);
        }

        // Проверить, полностью ли слово лежит в пределах области
        private bool isWordInsideRegion(PageWordControl word, IRegionBorder region) {
            Rect wordRect = word.Word.CircumscribedRectangle;
            double intersectingArea = 0;

            foreach (Rect rect in region.Rectangles) {
                Rect intersection = wordRect.ClipWith(rect);
                if (!intersection.IsEmpty) {
                    // Area is summed over every rectangle of the region, so overlapping rectangles
                    // count the shared part twice.
                    intersectingArea += wordRect.ClipWith(rect).GetArea();
                }
            }
            // At least 99% of the word's area must be covered. A word with zero area gives NaN,
            // which compares false, so it is excluded.
            return intersectingArea / wordRect.GetArea() >= 0.99;
        }
    }
}
