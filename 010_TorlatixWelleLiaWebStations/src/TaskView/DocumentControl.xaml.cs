/*
 * Shows one assembled document in the task view: a header with index, template name, change marker
 * and error counts above a panel of page thumbnails. It keeps its ordered page list in step with
 * that panel. The ThumbnailPage passed in supplies the template catalogue, the presenter that owns
 * selection, and the DeletedPages set that pages move into and out of as they are removed,
 * inserted or added. Assigning DocumentXml fills page information and error displays, and
 * ShowControl then builds the header and thumbnails. Picking a template with no cached body starts
 * a chained load of template, invoice settings, localization and form layout, and a generation
 * counter drops replies that belong to an earlier pick.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.IsolatedStorage;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Xml.Linq;

using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Localization = Torlatix.WelleLia.WebStations.Verification.StrRes;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public partial class DocumentControl : UserControl
    {
        #region Данные

		public const int Version = 0;
        /// <summary>
        /// Document id given to the constructor; CreateNewDocument passes 0, and rightButtonClicked
        /// shows the properties menu only for a non-zero id.
        /// </summary>
        private int _id;
        /// <summary>
        /// Unsaved-change flag, written through IsChanged; while it is set, openThisDocument
        /// refuses to open the editor and the context menu is not shown.
        /// </summary>
        private bool _isChanged;
        /// <summary>
        /// Ordered pages of this document; every method here that inserts or removes a page does
        /// the same to PageThumbnailPanel.Children, so insertPage can use one index for both.
        /// </summary>
        private List<PageControl> _pages;
		/// <summary>
		/// Combination of TaskElementState flags; the State setter accepts Normal, Active, Selected
		/// and Active|Selected.
		/// </summary>
		private TaskElementState _state;
        private ThumbnailPage _thumbnailPage;
        /// <summary>
        /// -1 means no user pick, so the header's template applies; 0 shows the
        /// unprocessed-template label and loads nothing; a positive value is a picked template id
        /// and drives the whole template load chain.
        /// </summary>
        private int _changedTemplateId = -1;
		/// <summary>
		/// May be null, for example in a control made by CreateNewDocument; most getters check for
		/// that, but ShowControl, createDocumentErrors and openThisDocument dereference it
		/// directly.
		/// </summary>
		private VerificationDocument _documentXml;
        /// <summary>
        /// Set when this document is opened in the editor so templateToolTipOpened can keep the
        /// template tooltip closed; cleared by UpdateThumbnailPage.
        /// </summary>
        private bool _isInEditor;
        /// <summary>
        /// Template being assembled across the asynchronous load chain; templateLoaded creates it,
        /// the later steps add to it, and formLayoutXmlLoaded hands it to the catalogue and clears
        /// it.
        /// </summary>
        private DocumentTemplate _curTemplate;
        /// <summary>
        /// Bumped on every real template change; each load callback compares the value it captured
        /// with the current one and ignores its reply when they differ.
        /// </summary>
        private int _templateLoadGeneration;

        #endregion Данные

        #region Конструкторы и создание

        /// <summary>
        /// Takes ownership of the pages by pointing each page's Document back at this control, but
        /// does not put them into PageThumbnailPanel; ShowControl or CreateNewDocument does that
        /// later.
        /// </summary>
        public DocumentControl(int id, List<PageControl> pages, ThumbnailPage thumbnailPage)
        {
            // Требуется вызов для конструктора Designer'а.
            InitializeComponent();

			// Создание стиля
			FocusBorder.Style = App.GetXamlStyle("NormalDocumentBorderStyle");

            _id = id;
            Assertions.ArgumentNotNull(pages != null);
            _pages = pages;
            foreach (PageControl page in _pages)
            {
                page.Document = this;
            }
            Assertions.ArgumentNotNull(thumbnailPage != null);
            _thumbnailPage = thumbnailPage;

			// Подписка на события
			MouseLeftButtonDown += documentClicked;
			// Registered with handledEventsToo set to true because the CheckBox marks its own
			// mouse-up as handled; by the time this handler runs, IsChecked already holds the
			// toggled value.
			SelectionCheckBox.AddHandler(MouseLeftButtonUpEvent, new MouseButtonEventHandler(selectionCheckBoxClicked), true);
			// The double-click and right-click handlers are attached in Loaded and detached in
			// Unloaded, so the application-wide ControlTreeRoot event holds this control only
			// while it is on screen.
			Loaded += documentControlLoaded;
			Unloaded += documentControlUnloaded;
        }

		#endregion Конструкторы и создание

		#region Данные только для чтения

		public int Id
        {
            get { return _id; }
        }

        public int CurrentTemplateId
        {
            get
            {
                // A user pick wins over the header. Example: header template 7 with no pick gives
                // 7; after picking 12 it gives 12; with no XML and no pick it gives 0.
                if (_changedTemplateId >= 0)
                {
                    return _changedTemplateId;
                }
                return (_documentXml != null ? _documentXml.Header.TemplateId : 0);
            }
        }

		/// <summary>
		/// Проверяет документ на то, что он не имеет шаблон или имеет последнюю версию вида
		/// </summary>
        public bool IsLastTemplateVersion
        {
            get
            {
                if (_changedTemplateId >= 0)
                {
                    // Шаблон определен пользователем, вида будет такой же, как и шаблон.
                    return true;
                }
                // No comparison is possible without XML or when the header's template is missing
                // from the catalogue, and both cases count as the latest version.
                if (_documentXml == null ||
                    !_thumbnailPage.Templates.TemplateIds.Contains(_documentXml.Header.TemplateId))
                {
                    return true;
                }
                // Example: header version 3 against catalogue latest version 4 gives false, and
                // getNewerVersionSuffix then adds its suffix to the template name.
                return _thumbnailPage.Templates.GetTemplateLatestVersion(_documentXml.Header.TemplateId) == _documentXml.Header.TemplateVersion;
            }
        }

        public int ChangedTemplateId
        {
            get { return _changedTemplateId; }
            set
            {
                int templateId = value;
                // Picking the template the document already has is stored as -1, so choosing it
                // again cancels the pick instead of recording a change. Example: header template 5
                // and value 5 stores -1.
                if (_documentXml != null && _documentXml.Header.TemplateId == templateId)
                {
                    templateId = -1;
                }
                // An unchanged value does nothing: no generation bump, no label update and no
                // reload.
                if (_changedTemplateId != templateId)
                {
                    _changedTemplateId = templateId;
                    // Bumping the generation before any new load begins makes callbacks still
                    // pending for the previous pick discard their replies.
                    ++_templateLoadGeneration;
                    // The unprocessed label appears when there is no XML, when 0 was picked, or
                    // when the pick was cancelled to a negative value and the document itself is
                    // unprocessed.
                    bool isUnprocessed = (_documentXml == null ||  _changedTemplateId == 0 || (_documentXml.IsUnprocessed && _changedTemplateId < 0));
                    TemplateNameTextBlock.Text = (isUnprocessed ? Localization.UnprocessedTemplate : _thumbnailPage.Templates.GetTemplateName(CurrentTemplateId) + getNewerVersionSuffix());
                    ToolTipTextBlock.Text = TemplateNameTextBlock.Text;
                    setTemplateNameStyle();
                    IsChanged = true;
                    // Loads only when the catalogue has no body for the picked id; for -1 or 0
                    // loadCurrentTemplate returns at once without showing the waiting window.
                    if (_thumbnailPage.Templates.GetTemplateBody(_changedTemplateId) == null)
                    {
                        loadCurrentTemplate();
                    }
                }
            }
        }

		public VerificationDocument DocumentXml
		{
            set
            {
                // Page information, then error text, then counters are rebuilt from the new value;
                // fillPageInformations and createDocumentErrors dereference it without a null
                // check.
                _documentXml = value;
                fillPageInformations();
                createDocumentErrors();
                updateErrorCount();
            }
            get { return _documentXml; }
        }

		public bool IsEmpty
        {
            get
            {
                return _pages.IsEmpty();
            }
        }

		public PageControl FirstPage
        {
            get
            {
                // LINQ First throws on an empty list, so callers must check IsEmpty before using
                // FirstPage or LastPage.
                return _pages.First();
            }
        }

		public PageControl LastPage
        {
            get
            {
                return _pages.Last();
            }
        }

        public IEnumerable<PageControl> Pages
        {
            get
            {
                // Returns the live list rather than a copy, so adding or removing pages while a
                // caller enumerates it breaks that enumeration.
                return _pages;
            }
        }

        public void GroupPagesIntoSection(List<PageControl> pages)
        {
            _thumbnailPage.GroupPagesIntoSection(pages);
        }

		public bool IsChanged
        {
            get { return _isChanged; }
            set
            {
                _isChanged = value;
                // While changed, the marker is visible and setTemplateNameStyle drops the
                // underline and hand cursor from the template name.
                ChangedTextBlock.Visibility = (_isChanged ? Visibility.Visible : Visibility.Collapsed);
                setTemplateNameStyle();
                if (_documentXml != null)
                {
                    _documentXml.IsDocumentEditorForbidden = _isChanged;  // для того чтобы нельзя было назначить команду
                }
            }
        }

		public TaskElementState State
		{
			get
			{
				return _state;
			}

			set
			{
				// Restyling happens only on an actual change, so setting the current state again
				// leaves the checkbox as it is.
				if (_state != value)
				{
					_state = value;

					// Обновим задний фон
					switch (_state)
					{
						// Each flag combination picks its own border style; every state except
						// Normal ticks the checkbox and uses the selected title colours, and any
						// other combination fails the assertion.
						case TaskElementState.Normal:
							FocusBorder.Style = App.GetXamlStyle("NormalDocumentBorderStyle");
                            SelectionCheckBox.IsChecked = false;
                            setTitleStyle(false);
							break;

						case TaskElementState.Active:
							FocusBorder.Style = App.GetXamlStyle("ActiveDocumentBorderStyle");
                            SelectionCheckBox.IsChecked = true;
                            setTitleStyle(true);
							break;

						case TaskElementState.Selected:
							FocusBorder.Style = App.GetXamlStyle("SelectedDocumentBorderStyle");
                            SelectionCheckBox.IsChecked = true;
                            setTitleStyle(true);
							break;

						case TaskElementState.Active | TaskElementState.Selected:
							FocusBorder.Style = App.GetXamlStyle("ActiveSelectedDocumentBorderStyle");
                            SelectionCheckBox.IsChecked = true;
                            setTitleStyle(true);
							break;

						default:
							Assertions.ArgumentValid(false);
							break;
					}

				}
			}
		}

		public bool HasAssemblingErrors
		{
			get { return _documentXml != null && _documentXml.AssemblingErrors != null && _documentXml.AssemblingErrors.HasErrors; }
		}

		#endregion Данные только для чтения

		#region Данные методы

        public void ShowControl()
        {
            UpdateDocumentIndex();
            // Reads _documentXml directly, so DocumentXml must be assigned first; the name comes
            // from the header's template, not from a user pick.
            TemplateNameTextBlock.Text = (_documentXml.IsUnprocessed ? Localization.UnprocessedTemplate : _thumbnailPage.Templates.GetTemplateName(_documentXml.Header.TemplateId) + getNewerVersionSuffix());
            ToolTipTextBlock.Text = TemplateNameTextBlock.Text;
            setTitleStyle(false);
            setTemplateNameStyle();
            createDocumentErrors();
            // Rebuilds the panel from the page list and creates each thumbnail image.
            createPageThumbnails();
        }

		/// <summary>
		/// Снять выделение со всей этой контрольки и ее страниц
		/// </summary>
		public void DeselectAll()
		{
            State = State.Deselect();
			foreach (PageControl page in _pages)
			{
                page.State = page.State.Deselect();
			}
		}

		/// <summary>
		/// Обновить текущее состояние на основе состояния страниц, и наоборот
		/// </summary>
		public void UpdateSelection()
		{
			bool hasSelected = false;
			// The presenter's SelectedPages set decides: each page copies its own membership, and
			// the document counts as selected when at least one of its pages is.
			foreach (PageControl page in _pages)
			{
                if (_thumbnailPage.Presenter.SelectedPages.Contains(page))
                {

                    page.State = page.State.Select();
					hasSelected = true;
				}
				else
				{
                    page.State = page.State.Deselect();
				}
			}

			if (hasSelected)
			{
                State = State.Select();
			}
			else
			{
                State = State.Deselect();
			}
		}

        public PageControl FindAdjacentPage(PageControl page, bool toRight)
        {
            // Steps one place within this document only and returns null at either end. Example:
            // with 3 pages, moving right from index 2 gives 3, which is not below Count, so null.
            Assertions.ArgumentNotNull(page != null);

            int currentIndex = _pages.IndexOf(page);
            Assertions.ArgumentValid(currentIndex != -1);

            currentIndex += (toRight ? 1 : -1);
            if (currentIndex < 0 || currentIndex >= _pages.Count)
            {
                return null;
            }
            return _pages[currentIndex];
        }

        public PageControl FindColumnInFirstRow(int columnToFind)
        {
            // Works through the first visual row of the wrap panel. Column 0 on a later page means
            // a new row has begun, so the page before it ends row one and is returned when the row
            // is shorter than the wanted column. Example: columns 0,1,2,0,1 and columnToFind 4
            // reach index 3 with column 0 and return the page at index 2. With no wrap at all,
            // LastPage is returned. Index 0 is read directly, so an empty document throws.
            if (columnToFind == 0) // колонка для вставки слева от первого
            {
                return _pages[0];
            }
            for (int currentIndex = 1; currentIndex < _pages.Count; ++currentIndex) // начиная со страницы 2, ибо страницу 1 тривиально проверили выше и ниже
            {
                int currentColumn = WrapPanel.GetChildColumn(_pages[currentIndex]);
                if (currentColumn == columnToFind)
                {
                    return _pages[currentIndex];
                }
				if (currentColumn == 0) // следующие страницы строковые страницы документа, найденную колонку не обнаружили
				{
					return _pages[currentIndex - 1];
				}
            }
            return LastPage;
        }

        public PageControl FindColumnInLastRow(int columnToFind)
        {
            // Walks back from the last page through the last visual row and stops at that row's
            // column 0. Example: columns 0,1,2,0,1 and columnToFind 2 check index 4 (column 1) and
            // index 3 (column 0), then break and return LastPage.
            for (int currentIndex = _pages.Count-1; currentIndex >= 0; --currentIndex)
            {
                int currentColumn = WrapPanel.GetChildColumn(_pages[currentIndex]);
                if (currentColumn == columnToFind)
                {
                    return _pages[currentIndex];
                }
                if (currentColumn == 0) // предыдущие страницы строковые страницы документа, найденную колонку не обнаружили
                {
                    break;
                }
            }
            return LastPage;
        }

        public void DeletePage(PageControl page)
        {
            // A page that is not in this document makes Remove return false and fails the
            // assertion.
            Assertions.ArgumentValid(_pages.Remove(page));
            PageThumbnailPanel.Children.Remove(page);
            page.Document = null;
            // Parked in DeletedPages; insertPage, AddPage and AddPages take a page back out of
            // that set when it returns to a document.
            _thumbnailPage.DeletedPages.Add(page);
            if (!_pages.IsEmpty()) // иначе точки вставки управляются верхнем уровнем иерархии контролов
            {
                _pages[0].IsLeftInsertPointEnabled = true; // эта страница может оказаться первой
                                                           // в следующей операции перемещения не удасться установить присланную точку вставки, 
                                                           // что было бы логично, и больше похоже на предыдущее поведение
            }
            IsChanged = true;
        }

        /// <summary>
        /// Detaches every page into DeletedPages and empties both list and panel, but leaves
        /// IsChanged alone; afterwards FirstPage and LastPage throw.
        /// </summary>
        public void DeleteAllPages()
        {
            foreach (PageControl page in _pages)
            {
                page.Document = null;
                _thumbnailPage.DeletedPages.Add(page);
            }
            PageThumbnailPanel.Children.Clear();
            _pages.Clear();
        }

        public void InsertPages(IEnumerable<PageControl> pagesToInsert, PageControl placeToInsert,
                                           bool shouldInsertAfter, List<IUndoablePageOperation> operations)
        {
            // The insertion slot is set by placeToInsert's position, plus one when inserting after
            // it.
            int insertIndex = _pages.IndexOf(placeToInsert);
            Assertions.ArgumentValid(insertIndex != -1);
            if (shouldInsertAfter)
            {
                ++insertIndex;
            }
            foreach (PageControl page in pagesToInsert)
            {
                // The undo record takes the document's and the page's IsChanged values before
                // either flag is set to true below. Indexes advance so the pages keep their given
                // order: inserting A and B after the page at index 1 puts them at 2 and 3.
                operations.Add(new InsertPageOperation(page, this, insertIndex, placeToInsert, IsChanged, page.IsChanged));
                insertPage(page, insertIndex);
                page.IsChanged = true;
                ++insertIndex;
            }
            // Insert points are refreshed once after the whole batch, leaving the left insert
            // point on index 0 only.
            updateInsertPoints();
            IsChanged = true;
        }

        public int IndexOfPage(PageControl page)
        {
            return _pages.IndexOf(page);
        }

        /// <summary>
        /// Unlike InsertPages, records no undo operation and does not mark the document or the page
        /// as changed.
        /// </summary>
        public void InsertPage(PageControl pageToInsert, int insertIndex)
        {
            insertPage(pageToInsert, insertIndex);
            updateInsertPoints();
        }

        public List<PageControl> DeletePagesAfter(PageControl breakPage)
        {
            int endPageIndex = _pages.IndexOf(breakPage);
            Assertions.ArgumentValid(endPageIndex != -1);

            List<PageControl> deletedPages = new List<PageControl>();
            // Walks from the end backwards and prepends each page, so the result keeps document
            // order. Example: 5 pages with breakPage at index 1 removes indexes 4, 3 and 2 and
            // returns them as [2, 3, 4]. These pages are detached but not added to DeletedPages.
            for (int currentIndex = _pages.Count - 1; currentIndex > endPageIndex; --currentIndex)
            {
                PageControl page = _pages[currentIndex];
                deletedPages.Insert(0, page);
                _pages.RemoveAt(currentIndex);
                PageThumbnailPanel.Children.Remove(page);
                page.Document = null;
            }

            IsChanged = true;
            return deletedPages;
        }

        public void AddPages(IEnumerable<PageControl> pages)
        {
            foreach (PageControl page in pages)
            {
                page.Document = this;
                PageThumbnailPanel.Children.Add(page);
                _thumbnailPage.DeletedPages.Remove(page);
            }
            // Pages are appended at the end after the loop has attached each one and removed it
            // from DeletedPages.
            _pages.AddRange(pages);
            updateInsertPoints();
        }

        public void AddPage(PageControl page)
        {
            Assertions.ArgumentNotNull(page != null);
            page.Document = this;
            _pages.Add(page);
            PageThumbnailPanel.Children.Add(page);
            _thumbnailPage.DeletedPages.Remove(page);
            updateInsertPoints();
        }

        public static DocumentControl CreateNewDocument(int templateId, List<PageControl> pages, ThumbnailPage thumbnailPage)
        {
            // Id 0 means the new document gets no properties menu on right-click.
            DocumentControl result = new DocumentControl(0, pages, thumbnailPage);
            result._changedTemplateId = -1; // чтобы ChangedTemplateId сработало
            // With no XML there is no header id to compare against, so the value is kept, the
            // document is marked changed and the template load may start.
            result.ChangedTemplateId = templateId;
            // Unlike createPageThumbnails, this fills the panel without calling
            // CreateThumbnailImage on the pages.
            result.PageThumbnailPanel.Children.Clear();
            for (int i = 0; i < result._pages.Count; ++i)
            {
                result._pages[i].IsLeftInsertPointEnabled = (i == 0);
                result.PageThumbnailPanel.Children.Add(result._pages[i]);
            }
            return result;
        }
        public void UpdateDocumentIndex()
        {
            // Shown 1-based; a control missing from App.DocumentControls gets IndexOf -1 and
            // therefore shows 0.
            int index = App.DocumentControls.IndexOf(this);
            IndexTextBlock.Text = string.Format(Localization.DocumentIndexFormat, index + 1);
        }

        public void UpdateThumbnailPage(ThumbnailPage thumbnailPage)
        {
            Assertions.ArgumentNotNull(thumbnailPage != null);

            // Rebinds to another thumbnail page, resets this document and each page to Normal, and
            // forgets that the editor was open.
            _thumbnailPage = thumbnailPage;
            
            State = TaskElementState.Normal;
            _isInEditor = false;

            foreach (PageControl page in _pages)
            {
                page.UpdateThumbnailPage(_thumbnailPage);
                page.State = TaskElementState.Normal;
            }
        }

        public ThumbnailPage ThumbnailPage
        {
            get
            {
                return _thumbnailPage;
            }
        }

		#endregion Данные методы

		#region Методы

        #region Обработчики

		private void documentControlLoaded(object sender, RoutedEventArgs e)
		{
			App.ControlTreeRoot.MouseLeftButtonDoubleClick += documentDoubleClicked;
			MouseRightButtonDown += rightButtonClicked;
		}

		private void documentControlUnloaded(object sender, RoutedEventArgs e)
		{
			App.ControlTreeRoot.MouseLeftButtonDoubleClick -= documentDoubleClicked;
			MouseRightButtonDown -= rightButtonClicked;
		}

        #endregion Обработчики

        private void createDocumentErrors()
		{
            // Error text is built from scratch on every call so that text from an earlier document
            // does not remain.
            AssemblingErrorsTextBlock.Text = string.Empty;
            AssemblingErrorsTextBlock.Visibility = Visibility.Collapsed;
            bool isErrors = false;

            // Assembling errors are skipped for unprocessed documents, but processing errors and
            // warnings from the header are still appended below.
            if (!_documentXml.IsUnprocessed &&
                _documentXml.AssemblingErrors != null && _documentXml.AssemblingErrors.HasErrors)
			{
                bool hasKeyFieldErrors = false;
                bool hasOrderErrors = false;

                // Errors fall into two groups: key-field mismatches, and section-order problems
                // (missing required item, rubbish item, rule error); any other type fails the
                // assertion.
                foreach (AssemblingError error in _documentXml.AssemblingErrors)
                {
                    switch (error.Type)
                    {
                        case AssemblingErrorType.KeyFieldMismatch:
                            hasKeyFieldErrors = true;
                            break;

                        case AssemblingErrorType.RequiredItemNotFound:
                        case AssemblingErrorType.RubbishItemFound:
                        case AssemblingErrorType.RuleError:
                            hasOrderErrors = true;
                            break;

                        default:
                            Assertions.ArgumentValid(false);
                            break;
                    }
                }
                // Example: only order errors give the correct section order text; both groups give
                // that text, a new line, then the key-field message.
                if (hasKeyFieldErrors && hasOrderErrors)
                {
                    AssemblingErrorsTextBlock.Text += createRightPageOrder();
                    AssemblingErrorsTextBlock.Text += Environment.NewLine;
                    AssemblingErrorsTextBlock.Text += Localization.KeyFieldMismatch;
                }
                else if (hasKeyFieldErrors)
                {
                    AssemblingErrorsTextBlock.Text += Localization.KeyFieldMismatch;
                }
                else
                {
                    AssemblingErrorsTextBlock.Text += createRightPageOrder();
                }
                isErrors = hasKeyFieldErrors || hasOrderErrors;
            }
            bool hasErrors = !string.IsNullOrEmpty(_documentXml.Header.ProcessingErrors);
            bool hasWarnings = !string.IsNullOrEmpty(_documentXml.Header.ProcessingWarnings);
            // The text block becomes visible for assembling errors, for processing errors or for
            // warnings, whichever are present.
            isErrors |= hasErrors | hasWarnings;
            if (hasErrors)
            {
                AssemblingErrorsTextBlock.Text += Environment.NewLine + _documentXml.Header.ProcessingErrors;
            }
            if (hasWarnings)
            {
                AssemblingErrorsTextBlock.Text += Environment.NewLine + _documentXml.Header.ProcessingWarnings;
            }

            AssemblingErrorsTextBlock.Visibility = isErrors ? Visibility.Visible : Visibility.Collapsed;
		}

        private string createRightPageOrder()
        {
            // Example: sections A and B with 2 to 2 annexes give the order prefix, A, the
            // separator, B, then the several-annexes text with 2. A maximum of 1 always takes the
            // one-annex text, whatever the minimum is.
            string result = Localization.CorrectSectionOrder;
            result += string.Join(Localization.SectionNameSeparator,
                                         _documentXml.Template.Sections.Select(section => section.Name));
            if (_documentXml.Template.MaxAnnexCount == 1)
            {
                result += Localization.OneAnnex;
            }
            else if (_documentXml.Template.MinAnnexCount == _documentXml.Template.MaxAnnexCount)
            {
                result += string.Format(Localization.SeveralAnnexes, _documentXml.Template.MinAnnexCount);
            }
            else
            {
                result += string.Format(Localization.IntervalOfAnnexes,
                                                _documentXml.Template.MinAnnexCount, _documentXml.Template.MaxAnnexCount);
            }
            return result;
        }

		private void createPageThumbnails()
		{
            PageThumbnailPanel.Children.Clear();
            for (int i = 0; i < _pages.Count; ++i)
            {
                // Only the first page gets a left insert point; the rest insert to their right.
                _pages[i].IsLeftInsertPointEnabled = (i == 0);
                _pages[i].CreateThumbnailImage();
                PageThumbnailPanel.Children.Add(_pages[i]);
            }
        }

        private void documentClicked(object sender, MouseButtonEventArgs e)
        {
            // A click while documents are being split only ends split mode and does nothing else.
            if (_thumbnailPage.Presenter.IsSplittingDocuments)
            {
                _thumbnailPage.Presenter.IsSplittingDocuments = false;
                return;
            }

            // Shift extends the selection from the active page to this document's last page;
            // Control toggles this document; a plain click makes its first page active.
            if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
            {
                _thumbnailPage.Presenter.SetSelectionFromActivePageTo(LastPage);
            }
            else if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control))
            {
                // Here the checkbox has not been toggled yet, so its state is read before the
                // click. The ! applies to the nullable value, so an indeterminate (null) box gives
                // null, then false, and goes to the deselect branch.
                if (!SelectionCheckBox.IsChecked ?? false)
                {
                    _thumbnailPage.Presenter.AddDocumentToSelectionAndMakeActive(this);
                }
                else if (!_thumbnailPage.Presenter.DeselectDocument(this))
                {
                    // The presenter may refuse to deselect, in which case the tick is put back.
                    SelectionCheckBox.IsChecked = true;
                }
            }
            else
            {
                _thumbnailPage.Presenter.MakeFirstPageOfDocumentActive(this);
            }
        }

        private void openThisDocument()
        {
            // Unsaved changes block opening; otherwise the id is stored as the last document and
            // the editor opens by the XML's document id with focus on the first field.
            if (_isChanged)
            {
                return;
            }
            TemplateToolTip.IsOpen = false;
            _isInEditor = true;
            App.LastDocumentId = _id;
            App.InitialFocusMode = OpenDocumentMode.FocusFirstField;
            App.OpenDocumentEditor(_documentXml.Information.DocumentId);
        }

        private void documentDoubleClicked(object sender, MouseButtonEventArgs e)
        {
            // The double-click handler sits on the application root and every loaded document
            // subscribes, so each control acts only when the click came from inside itself.
            if (VisualRootHelper.IsDescendant(this, e.OriginalSource as FrameworkElement))
            {
                openThisDocument();
            }
        }

        private void editorClicked(object sender, MouseButtonEventArgs e)
        {
            openThisDocument();
        }

        private void templateComboDropDownOpened(object sender, EventArgs e)
        {
            // Opening the template list makes this document active first, unless it already is.
            if (_thumbnailPage.Presenter.ActiveDocument != this)
            {
                _thumbnailPage.Presenter.MakeFirstPageOfDocumentActive(this);
            }
        }

        private void insertPage(PageControl page, int index)
        {
            // Fails on a page already in this document. The same index is used in list and panel,
            // which relies on the two staying in step.
            Assertions.ArgumentValid(!_pages.Contains(page));
            page.Document = this;
            _thumbnailPage.DeletedPages.Remove(page);
            _pages.Insert(index, page);
            PageThumbnailPanel.Children.Insert(index, page);
        }

        private void updateInsertPoints()
        {
            for (int i = 0; i < _pages.Count; ++i)
            {
                _pages[i].IsLeftInsertPointEnabled = (i == 0);
            }
        }

        private void fillPageInformations()
        {
            // Key-field state is shared by the whole document: every page is Mismatch when the
            // document has any key-field mismatch, otherwise Match; with no assembling-error data,
            // pages keep their earlier state.
            foreach (PageControl page in _pages)
            {
                page.FillPageInformation(_documentXml.GetPageInformation(page.Id));
                if (_documentXml.AssemblingErrors != null)
                {
                    page.PageKeyFieldState = _documentXml.AssemblingErrors.HasKeyFieldMismatch
                                             ? PageKeyFieldState.Mismatch
                                             : PageKeyFieldState.Match;
                }
            }
        }

        private void setTemplateNameStyle()
        {
            TemplateNameTextBlock.TextDecorations = (_isChanged ? null : TextDecorations.Underline);
            TemplateNameTextBlock.Cursor = (_isChanged ? Cursors.Arrow : Cursors.Hand);
        }

        private void setTitleStyle(bool isSelected)
        {
            IndexTextBlock.Style = App.GetXamlStyle(isSelected ? "SelectedTitleStyle" : "NormalTitleStyle");
            TemplateNameTextBlock.Style = App.GetXamlStyle(isSelected ? "SelectedTitleStyle" : "NormalTitleStyle");
            ChangedTextBlock.Style = App.GetXamlStyle(isSelected ? "SelectedTitleStyle" : "NormalTitleStyle");

            AssemblingErrorsTextBlock.Foreground = App.GetXamlBrush(isSelected ? "IncorrectSelectedKeyField" : "IncorrectKeyField");

            AssemblingErrorTextBlock.Foreground = App.GetXamlBrush(isSelected ? "SelectedErrorCount" : "NormalErrorCount");
            RuleErrorTextBlock.Foreground = App.GetXamlBrush(isSelected ? "SelectedErrorCount" : "NormalErrorCount");
            FormatErrorTextBlock.Foreground = App.GetXamlBrush(isSelected ? "SelectedErrorCount" : "NormalErrorCount");
            UncertaintyTextBlock.Foreground = App.GetXamlBrush(isSelected ? "SelectedErrorCount" : "NormalErrorCount");

            foreach (PageControl page in _pages)
            {
                page.SetTextForeground(isSelected);
            }
        }

        #region Checkbox

        private void selectionCheckBoxClicked(object sender, MouseButtonEventArgs e)
        {
            // This handler runs after the toggle, so a ticked box means the user has just selected
            // the document; if the presenter refuses to deselect, the tick is restored.
            if (SelectionCheckBox.IsChecked ?? false)
            {
                _thumbnailPage.Presenter.AddDocumentToSelectionAndMakeActive(this);
            }
            else if (!_thumbnailPage.Presenter.DeselectDocument(this))
            {
                SelectionCheckBox.IsChecked = true;
            }
        }

        #endregion Checkbox

        void templateToolTipOpened(object sender, RoutedEventArgs e)
        {
            // While the document is open in the editor, the tooltip is closed as soon as it opens.
            if (_isInEditor)
            {
                TemplateToolTip.IsOpen = false;
            }
        }

        #region Загрузка текущего шаблона

        #region Шаблон

        private void loadCurrentTemplate()
        {
            // Step one of a chain: template, invoice settings, localization, form layout, then
            // registration in the catalogue. Nothing loads for ids of 0 or below.
            if (_changedTemplateId <= 0)
            {
                return;
            }
            // The waiting window shown here is hidden in templateLoaded, or in the callback below
            // when the reply is stale.
            App.ShowWaitingWindow(Localization.LoadingTemplate);
            XDocument templateXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.TemplateDirectory);
            // When the file is cached locally, the chain continues synchronously with a null
            // sender.
            if (templateXml != null)
            {
                templateLoaded(null, new XmlFileLoadedEventArgs(templateXml, null)); // уже загружен
                return;
            }

            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadTemplate(
                App.GeneralInformation.FileServiceUri,
                App.GeneralInformation.SessionId,
                App.GeneralInformation.ProjectId,
                _changedTemplateId,
                _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId));
            FileServiceRequest request = new FileServiceRequest(args);
            // Captured before the request starts; if another template is picked before the reply
            // arrives, the reply is dropped and only the waiting window closes.
            int generation = _templateLoadGeneration;
            request.TemplateLoaded += (s, a) =>
            {
                if (generation == _templateLoadGeneration)
                {
                    templateLoaded(s, a);
                }
                else
                {
                    App.HideWaitingWindow();
                }
            };
            request.DoRequest();
        }

        private XDocument loadTemplateXmlFromIsolatedStorage(string rootDir)
        {
            try
            {
                using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    // The path is root directory, database GUID, then a name built from project
                    // id, picked template id and latest catalogue version, so another database or
                    // a new version misses the cache. Localization and layout use the same file
                    // name under their own root directories.
                    string isolatedStorageFileName = combinePath(
                        rootDir,
                        App.GeneralInformation.DatabaseGuid.ToString(),
                        string.Format(NonLocalizedStrings.TemplateNameFormat,
                        App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId)));
                    if (!isolatedStorage.FileExists(isolatedStorageFileName))
                    {
                        return null;
                    }
                    using (IsolatedStorageFileStream fileStream = isolatedStorage.OpenFile(isolatedStorageFileName, FileMode.Open, FileAccess.Read))
                    using (StreamReader streamReader = new StreamReader(fileStream))
                    {
                        return XDocument.Load(streamReader);
                    }
                }
            }
            catch (Exception e)
            {
                // Any storage or XML parse failure is logged and treated as a cache miss, which
                // sends the caller to the file service.
                ApplicationLogger.WriteExceptionToLog(e);
                return null;
            }
        }

        private static string combinePath(string part1, string part2)
        {
            return string.Format(NonLocalizedStrings.Path2Format, part1, part2);
        }

        private static string combinePath(string part1, string part2, string part3)
        {
            return string.Format(NonLocalizedStrings.Path3Format, part1, part2, part3);
        }

        private void templateLoaded(object sender, XmlFileLoadedEventArgs e)
        {
            App.HideWaitingWindow();
            // On failure nothing further is loaded and no body reaches the catalogue. On success
            // the XML is cached, parsed into _curTemplate at the latest catalogue version, and the
            // chain moves on; a parse exception is logged and ends the chain.
            if (e.IsSuccessful)
            {
                try
                {
                    saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.TemplateDirectory);

                    TemplateXmlParser parser = new TemplateXmlParser(e.FileXml);
                    _curTemplate = new DocumentTemplate(_changedTemplateId,
                                                        _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId),
                                                        parser.GetTemplateName(), parser.GetMinAnnexCount(),
                                                        parser.GetMaxAnnexCount(), parser.CreateTemplateSections(),
                                                        parser.CreateTemplateFont(false),
                                                        parser.CreateTemplateFont(true),
                                                        parser.GetIdForDBCaches(),
                                                        parser.GetVersionForDBCaches());
                    loadInvoiceSettings();
                }
                catch (Exception ex)
                {
                    ApplicationLogger.WriteExceptionToLog(ex);
                }
            }
        }
        public void loadInvoiceSettings()
        {

            // Invoice settings are not read from or saved to isolated storage; they are always
            // requested, with version argument 0.
            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadInvoiceSettings(
                       App.GeneralInformation.FileServiceUri,
                       App.GeneralInformation.SessionId,
                       App.GeneralInformation.ProjectId,
                       _changedTemplateId,
                       0);
            FileServiceRequest request = new FileServiceRequest(args);
            int generation = _templateLoadGeneration;
            // A stale reply is ignored silently; the waiting window was already hidden in
            // templateLoaded.
            request.InvoiceSettingsLoaded += (s, a) => { if (generation == _templateLoadGeneration) invoiceSettingsLoaded(s, a); };
            request.DoRequest();
        }
        private void invoiceSettingsLoaded(object sender, XmlFileLoadedEventArgs e)
        {
            // The chain goes on to localization whether or not settings arrived.
            if (e.IsSuccessful && e.FileXml != null)
            {
                _curTemplate.InvoiceSettings = e.FileXml;
            }
            loadLocalization();
        }
       
        #endregion Шаблон

        #region Локализация

        private void loadLocalization()
        {
            // The cache directory gets the two-letter UI language as a suffix, so each interface
            // language keeps its own cached file.
            XDocument templateXml = loadTemplateXmlFromIsolatedStorage(
                NonLocalizedStrings.LocalizationDirectory + "_" +
                Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName);
            if (templateXml != null)
            {
                localizationXmlLoaded(null, new XmlFileLoadedEventArgs(templateXml, null)); // уже загружен
                return;
            }
            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadLocalization(
                        App.GeneralInformation.FileServiceUri,
                        App.GeneralInformation.SessionId,
                        App.GeneralInformation.ProjectId,
                        _changedTemplateId,
                        _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId));
            FileServiceRequest request = new FileServiceRequest(args);
            int generation = _templateLoadGeneration;
            request.TemplateLoaded += (s, a) => { if (generation == _templateLoadGeneration) localizationXmlLoaded(s, a); };
            request.DoRequest();
        }

        private void localizationXmlLoaded(object sender, XmlFileLoadedEventArgs e)
        {
            // Failures in applying or caching the localization are swallowed, and the chain
            // reaches form layout in every case.
            if (e.IsSuccessful && e.FileXml != null)
            {
                try
                {
                    _curTemplate.SetLocalization(e.FileXml);
                    saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.LocalizationDirectory + "_" +
                        Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName);
                }
                catch (Exception)
                {
                }
            }
            loadFormLayout();
        }

        #endregion Локализация

        #region Расположение элементов

        private void loadFormLayout()
        {
            // With custom layout turned off, the final step runs at once with null XML, so the
            // template is registered without a layout.
            if (!App.GeneralInformation.ShouldUseCustomFormLayout)
            {
                formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(null, null));
                return;
            }

            XDocument templateXml = loadTemplateXmlFromIsolatedStorage(NonLocalizedStrings.FormLayoutDirectory);
            if (templateXml != null)
            {
                formLayoutXmlLoaded(null, new XmlFileLoadedEventArgs(templateXml, null)); // уже загружен
                return;
            }
            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadFormLayout(
                                                    App.GeneralInformation.FileServiceUri,
                                                    App.GeneralInformation.SessionId,
                                                    App.GeneralInformation.ProjectId,
                                                    _changedTemplateId,
                                                    _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId));
            FileServiceRequest request = new FileServiceRequest(args);
            int generation = _templateLoadGeneration;
            request.TemplateLoaded += (s, a) => { if (generation == _templateLoadGeneration) formLayoutXmlLoaded(s, a); };
            request.DoRequest();
        }

        private void formLayoutXmlLoaded(object sender, XmlFileLoadedEventArgs e)
        {
            // Layout errors are swallowed like localization errors; the template is registered in
            // every case.
            if (e.IsSuccessful && e.FileXml != null)
            {
                try
                {
                    _curTemplate.FormLayoutXml = e.FileXml;
                    saveTemplateXmlToIsolatedStorage(e.FileXml, NonLocalizedStrings.FormLayoutDirectory);
                }
                catch (Exception)
                {
                }
            }
            // Registering the body means a later ChangedTemplateId change to this id finds it and
            // skips the whole chain.
            _thumbnailPage.Templates.AddTemplateBody(_curTemplate);
            _thumbnailPage.SetSectionButtonIsEnabled();
            _curTemplate = null; // чтобы не испортить template слудующей страницей
        }

        #endregion Расположение элементов

        private void saveTemplateXmlToIsolatedStorage(XDocument templateXml, string rootDir)
        {
            try
            {
                // Makes sure the root directory exists, clears other databases' cache when this
                // database's folder is missing, then writes the file; failures are logged and not
                // rethrown.
                using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication())
                {
                    createRootTemplateDirectory(isolatedStorage, rootDir);
                    deleteUnnecessaryTemplates(isolatedStorage, rootDir);
                    createTemplateXmlFile(isolatedStorage, templateXml, rootDir);
                }
            }
            catch (Exception e)
            {
                ApplicationLogger.WriteExceptionToLog(e);
            }
        }

        private static void createRootTemplateDirectory(IsolatedStorageFile isolatedStorage, string rootDir)
        {
            if (!isolatedStorage.DirectoryExists(rootDir))
            {
                isolatedStorage.CreateDirectory(rootDir);
            }
        }

        private static void deleteUnnecessaryTemplates(IsolatedStorageFile isolatedStorage, string rootDir)
        {
            string dbDir = combinePath(rootDir, App.GeneralInformation.DatabaseGuid.ToString());
            // The purge runs only when this database's folder does not exist yet under rootDir.
            if (!isolatedStorage.DirectoryExists(dbDir))
            {
                // Все шаблоны не из этой БД удаляем
                string[] databaseDirectoryNames = isolatedStorage.GetDirectoryNames(combinePath(rootDir, "*"));
                foreach (string dbDirName in databaseDirectoryNames)
                {
                    string fullDirectoryName = combinePath(rootDir, dbDirName);
                    string[] fileNames = isolatedStorage.GetFileNames(combinePath(fullDirectoryName, "*"));
                    // Files are deleted first because isolated storage only deletes empty
                    // directories.
                    foreach (string fileName in fileNames)
                    {
                        string fullFileName = combinePath(fullDirectoryName, fileName);
                        isolatedStorage.DeleteFile(fullFileName);
                    }
                        isolatedStorage.DeleteDirectory(fullDirectoryName);
                }
                isolatedStorage.CreateDirectory(dbDir);
            }
        }

        private void createTemplateXmlFile(IsolatedStorageFile isolatedStorage, XDocument templateXml, string rootDir)
        {
            string isolatedStorageFileName = combinePath(rootDir,
                        App.GeneralInformation.DatabaseGuid.ToString(),
                        string.Format(NonLocalizedStrings.TemplateNameFormat,
                        App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion(_changedTemplateId)));
            // An existing file is never overwritten, so for a given template id and version the
            // first saved content is kept.
            if (!isolatedStorage.FileExists(isolatedStorageFileName))
            {
                using (IsolatedStorageFileStream fileStream = isolatedStorage.CreateFile(isolatedStorageFileName))
                using (StreamWriter streamWriter = new StreamWriter(fileStream))
                {
                    templateXml.Save(streamWriter);
                }
            }
        }

        #endregion

		#endregion Методы

        #region Ошибки и предупреждения для отображения над документом

        private void updateErrorCount()
        {
            if (_documentXml == null)
            {
                return;
            }
            // With no XML the counters keep whatever they showed before.
            DocumentErrorCount errorCount = _documentXml.CalculateErrorCount();
            setErrorCount(errorCount.AssemblingErrorCount, AssemblingErrorImage, AssemblingErrorTextBlock);
            // The rule icon shows errors in preference to warnings; when both are zero it keeps
            // its old image but setErrorCount hides it.
            if (errorCount.RuleErrorCount > 0)
            {
                RuleErrorImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri("../Images/RuleError.png", UriKind.Relative));
            }
            else if (errorCount.RuleWarningCount > 0)
            {
                RuleErrorImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri("../Images/RuleWarning.png", UriKind.Relative));
            }
            setErrorCount(errorCount.RuleErrorCount + errorCount.RuleWarningCount, RuleErrorImage, RuleErrorTextBlock);
            // Format errors and warnings share one counter, and so do uncertain fields and
            // uncertain characters.
            setErrorCount(errorCount.FormatErrorCount + errorCount.FormatWarningCount, FormatErrorImage, FormatErrorTextBlock);
            setErrorCount(errorCount.UnmatchedErrorCount, UnmatchedErrorImage, UnmatchedErrorTextBlock);
            setErrorCount(errorCount.UncertainFieldCount + errorCount.UncertainCharacterCount, UncertaintyImage, UncertaintyTextBlock);
        }

        private static void setErrorCount(int errorCount, Image errorImage, TextBlock errorTextBlock)
        {
            // A count of zero hides both the icon and the number; the text is updated either way.
            errorImage.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Text = errorCount.ToString();
        }
        
        #endregion Ошибки и предупреждения для отображения над документом

        #region Новая версия шаблона

        private string getNewerVersionSuffix()
        {
            // The suffix appears only with no user pick, with XML present, and with the header's
            // template found in the catalogue. Example: header version 3 against latest 4 adds the
            // suffix; equal versions add nothing.
            if (_changedTemplateId >= 0 || _documentXml == null ||
                !_thumbnailPage.Templates.TemplateIds.Contains(_documentXml.Header.TemplateId))
            {
                return string.Empty;
            }
            if (_thumbnailPage.Templates.GetTemplateLatestVersion(_documentXml.Header.TemplateId) !=
                _documentXml.Header.TemplateVersion)
            {
                return Localization.NewerVersionSuffix;
            }
            return string.Empty;
        }

        #endregion Новая версия шаблона

        #region Когда вызывается контекстное меню.

        private void rightButtonClicked(object sender, MouseButtonEventArgs e)
        {
            // Right-click always activates this document and marks the event handled, but shows
            // the properties menu only for a non-zero id with no unsaved changes.
            _thumbnailPage.Presenter.MakeFirstPageOfDocumentActive(this);
            if (_id != 0 && !IsChanged)
            {
                Popup popup = new Popup();
                popup.Child = new PropertiesMenu(_id, 0, true, null);
                App.ControlTreeRoot.ShowPopupMenu(popup, e.GetPosition(App.ControlTreeRoot.CurrentPage),
                                                  PopupPlacement.Auto, false);
            }
            e.Handled = true;
        }

        #endregion
    }
}
