/*
 * Shows one page thumbnail in a document strip: the page image, its section name and its key field
 * value. It also turns mouse input into selection, drag-and-drop and document-splitting commands
 * on the shared presenter, which it reaches through the ThumbnailPage. Assigning Document derives
 * the key field color state, and FillPageInformation sets the names. The image is fetched
 * asynchronously from the file service and swapped in by a callback. Click, move and release
 * handlers share the button-down flag and the recorded click point, so a press on a selected page
 * can become either a drag or, on release, a single selection. KeyFieldValueConverter formats key
 * field values for one-way bindings.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using PathGeometry = System.Windows.Media.PathGeometry;
using Ellipse = System.Windows.Shapes.Ellipse;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using System.Windows.Data;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public partial class PageControl: UserControl
    {
        #region Fields

        #region Private fields

        /// <summary>
        /// Page identifier; it is used in file service requests, page information lookups and the
        /// properties menu.
        /// </summary>
        private int _id;
        private int _version;
        private bool _hasColorImage;
        /// <summary>
        /// Rotation applied so far. Each rotate method advances it and also redraws the thumbnail
        /// already on screen, so the displayed image and this value change together.
        /// </summary>
        private DocumentPageRotation _rotation;
        private bool _isChanged;
        private string _sectionName = String.Empty;
        /// <summary>
        /// Section name recorded by FillPageInformation. DisplaySectionName compares the current
        /// name with it to decide whether to append the instance number.
        /// </summary>
        private string _initialSectionName = String.Empty;
        private int _initialInstanceId;
        private int _pageImageResolution;
        private DocumentControl _document;
        private TaskElementState _state;
        private ThumbnailPage _thumbnailPage;
        /// <summary>
        /// Stays false until a thumbnail download succeeds. Until then, every left click starts a
        /// new load.
        /// </summary>
        private bool _isImageLoaded;
        /// <summary>
        /// Set on a left press and cleared on release or when the pointer leaves. Mouse moves only
        /// check for a drag start while it is set.
        /// </summary>
        private bool _isLeftMouseButtonDown;
        /// <summary>
        /// Press position relative to this control. A drag starts only once the pointer has moved
        /// far enough from it.
        /// </summary>
        private Point _clickCoordinates;
        private PageKeyFieldState _pageKeyFieldState;

        #endregion

        #endregion
        
        public PageControl(int id, int version, ThumbnailPage thumbnailPage)
        {
            // The named parts (borders, text blocks, insert points) exist only after
            // InitializeComponent, so every later line here depends on it running first.
            InitializeComponent();

            ActiveBorder.Style = App.GetXamlStyle("InactivePageBorderStyle");
            SelectedBorder.Style = App.GetXamlStyle("NonSelectedPageBorderStyle");

            // Colors the key field text for an unselected page before any document is assigned.
            setKeyFieldState(PageKeyFieldState.Unknown, false);
            LeftInsertPoint.Initialize(this, false);
            RightInsertPoint.Initialize(this, true);

            _id = id;
            _version = version;

            // Every mouse handler reaches the presenter through this page object, so it must be
            // present from construction on.
            Assertions.ArgumentNotNull(thumbnailPage != null);
            _thumbnailPage = thumbnailPage;

            MouseLeftButtonDown += pageClicked;
            MouseLeftButtonUp += mouseReleased;
            MouseRightButtonDown += rightButtonClicked;
            MouseEnter += mouseIsOver;
            MouseMove += mouseMoved;
            MouseLeave += mouseLeft;
        }

        #region Public properties

        public int Id
        {
            get
            {
                return _id;
            }
        }

        public int Version
        {
            get
            {
                return _version;
            }
        }

        public bool HasColorImage
        {
            get
            {
                return _hasColorImage;
            }
        }

        public DocumentPageRotation Rotation
        {
            get
            {
                return _rotation;
            }
        }

        /// <summary>
        /// Setting the flag rebuilds the caption with the changed-format string around the display
        /// name. Assigning the same value again leaves the text untouched.
        /// </summary>
        public bool IsChanged
        {
            get
            {
                return _isChanged;
            }

            set
            {
                if (_isChanged != value)
                {
                    _isChanged = value;
                    PageNameTextBlock.Text = _isChanged ?
                        String.Format(Verification.Resources.StrRes.ChangedFormat, DisplaySectionName) :
                        DisplaySectionName;
                }
            }
        }

        public string SectionName
        {
            get
            {
                return _sectionName;
            }

            // Unlike IsChanged, this setter always rebuilds the caption, even when the name is
            // unchanged.
            set
            {
                _sectionName = value;
                PageNameTextBlock.Text = _isChanged ?
                    String.Format(Verification.Resources.StrRes.ChangedFormat, DisplaySectionName) :
                    DisplaySectionName;
            }
        }

        public string InitialSectionName
        {
            get
            {
                return _initialSectionName;
            }
        }

        /// <summary>
        /// Translates a section name through the current template's localization table. If there is
        /// no document, the template id is unknown, the template body or its table is missing, or
        /// no section with that name has a non-empty key, the name comes back unchanged. Only the
        /// first matching section is used, and a key absent from the table also leaves the name as
        /// it was.
        /// </summary>
        public static string GetLocalizedSectionName(DocumentControl documentCtrl, string sectionName)
        {
            if (documentCtrl != null && documentCtrl.ThumbnailPage.Templates.TemplateIds.Contains(documentCtrl.CurrentTemplateId))
            {
                DocumentTemplate body = documentCtrl.ThumbnailPage.Templates.GetTemplateBody(documentCtrl.CurrentTemplateId);
                if (body == null || body.Localization == null)
                    return sectionName;
               foreach(TemplateSection section in body.Sections)
                {
                    if (sectionName == section.Name && section.LocalizationKey.Length > 0)
                    {
                        Dictionary<string, string> dict = body.Localization;
                        if (!dict.ContainsKey(section.LocalizationKey))
                            break;
                        sectionName = dict[section.LocalizationKey];
                        break;
                    }
                }
            }
            return sectionName;
        }
        /// <summary>
        /// Falls back to the annex-page resource string when no section name is set. Otherwise it
        /// gives the localized name, plus the initial instance number in brackets while the name
        /// still equals the initial one and that number is positive. For example, name "A", initial
        /// "A", instance 2 gives "A [2]". After a rename to "B", it gives just "B".
        /// </summary>
        public string DisplaySectionName
        {
            get
            {
                if (!String.IsNullOrEmpty(_sectionName))
                    return GetLocalizedSectionName(Document, _sectionName) +
                        (_sectionName == _initialSectionName && _initialInstanceId > 0 ? " [" + _initialInstanceId + "]" : "");
                else
                    return Verification.Resources.StrRes.AnnexPage;
            }
        }

        public int Resolution
        {
            get
            {
                return _pageImageResolution;
            }
        }

        public TaskElementState State
        {
            get
            {
                return _state;
            }

            // Accepts only the four flag combinations below; any other value fails the assertion.
            // Selected on its own also uses the active border style, so it looks the same as
            // Active plus Selected except for the active border's style. The styles are reapplied
            // only when the value actually changes.
            set
            {
                if (_state != value)
                {
                    _state = value;
                    switch (_state)
                    {
                        case TaskElementState.Normal:
                            ActiveBorder.Style = App.GetXamlStyle("InactivePageBorderStyle");
                            SelectedBorder.Style = App.GetXamlStyle("NonSelectedPageBorderStyle");
                            break;
                        case TaskElementState.Active:
                            ActiveBorder.Style = App.GetXamlStyle("ActivePageBorderStyle");
                            SelectedBorder.Style = App.GetXamlStyle("NonSelectedPageBorderStyle");
                            break;
                        case TaskElementState.Active | TaskElementState.Selected:
                            ActiveBorder.Style = App.GetXamlStyle("ActiveSelectedPageBorderStyle");
                            SelectedBorder.Style = App.GetXamlStyle("SelectedPageBorderStyle");
                            break;
                        case TaskElementState.Selected:
                            ActiveBorder.Style = App.GetXamlStyle("ActivePageBorderStyle");
                            SelectedBorder.Style = App.GetXamlStyle("SelectedPageBorderStyle");
                            break;
                        default:
                            Assertions.ArgumentValid(false);
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// An insert point counts as enabled when it is visible. Disabling collapses it, so it
        /// takes no layout space.
        /// </summary>
        public bool IsLeftInsertPointEnabled
        {
            get
            {
                return LeftInsertPoint.Visibility == System.Windows.Visibility.Visible;
            }

            set
            {
                LeftInsertPoint.Visibility = value
                    ? System.Windows.Visibility.Visible
                    : System.Windows.Visibility.Collapsed;
            }
        }

        public bool IsRightInsertPointEnabled
        {
            get
            {
                return RightInsertPoint.Visibility == System.Windows.Visibility.Visible;
            }

            set
            {
                RightInsertPoint.Visibility = value
                    ? System.Windows.Visibility.Visible
                    : System.Windows.Visibility.Collapsed;
            }
        }

        public DocumentControl Document
        {
            get
            {
                return _document;
            }

            // Recomputes the key field state whenever the owning document changes. With no
            // document, no XML or no assembling errors, the state is Unknown; it is also Unknown
            // when the XML has no information for this page id. Otherwise the document-wide
            // HasKeyFieldMismatch flag decides, so every page of that document gets the same
            // Correct or Incorrect state.
            set
            {
                if (_document != value)
                {
                    _document = value;
                    if (_document != null && _document.DocumentXml != null && _document.DocumentXml.AssemblingErrors != null)
                    {
                        
                        PageInformation pageInfo = _document.DocumentXml.GetPageInformation(_id);
                        if (pageInfo == null)
                        {
                            PageKeyFieldState = PageKeyFieldState.Unknown;
                        }
                        else
                        {
                            PageKeyFieldState = _document.DocumentXml.AssemblingErrors.HasKeyFieldMismatch ? 
                                PageKeyFieldState.Incorrect : 
                                PageKeyFieldState.Correct;
                        }
                    }
                    else
                        PageKeyFieldState = PageKeyFieldState.Unknown;
                }
            }
        }

        public int IndexInDocument
        {
            get
            {
                // Returns -1 while the page is not attached to a document.
                return _document == null ? -1 : _document.IndexOfPage(this);
            }
        }

        public PageKeyFieldState PageKeyFieldState
        {
            get
            {
                return _pageKeyFieldState;
            }
            // Recolors the key field text only when the state changes, using the owning document's
            // selection to pick the brush.
            set
            {
                if (_pageKeyFieldState != value)
                {
                    _pageKeyFieldState = value;
                    var isSelected = _document != null && _document.State.IsSelected();
                    setKeyFieldState(_pageKeyFieldState, isSelected);
                }
            }
        }

        #endregion

        #region Public methods
        
        /// <summary>
        /// Заполнить информацию о странице.
        /// </summary>
        /// <param name="information">Информация о странице.</param>
        public void FillPageInformation(PageInformation information)
        {
            // Picks the section name in this order: the assigned section, then the non-empty
            // initial section name from the information, then an empty string. The empty string
            // makes the caption show the annex-page text.
            if (information.Section != null)
            {
                _sectionName = information.Section.Name;
            }
            else if (!String.IsNullOrEmpty(information.InitialSectionName))
            {
                _sectionName = information.InitialSectionName;
            }
            else
            {
                _sectionName = String.Empty;
            }

            // The current name becomes the initial one, so the instance suffix shows until the
            // page is moved to another section.
            _initialSectionName = _sectionName;
            _initialInstanceId = information.InitialInstanceId;
            _hasColorImage = information.HasColorImage;
            _pageImageResolution = information.Resolution;
            PageNameTextBlock.Text = DisplaySectionName;
            KeyFieldTextBlock.Text = information.KeyFieldValue;
        }

        /// <summary>
        /// Создать изображение миниатюры для страницы.
        /// </summary>
        public void CreateThumbnailImage()
        {
            // Builds a thumbnail request from the application-wide service address, session,
            // project and batch, plus this page's id and version. The request runs asynchronously,
            // and the result arrives in pageThumbnailLoaded.
            FileServiceRequestArguments eventArgs =
                FileServiceRequestArguments.CreateForLoadPageThumbnail(
                    App.GeneralInformation.FileServiceUri,
                    App.GeneralInformation.SessionId,
                    App.GeneralInformation.ProjectId,
                    App.GeneralInformation.BatchId,
                    _id,
                    _version);
            FileServiceRequest request = new FileServiceRequest(eventArgs);
            request.PageThumbnailLoaded += pageThumbnailLoaded;
            request.DoRequest();
        }

        /// <summary>
        /// Повернуть изображение страницы по часовой стрелке.
        /// </summary>
        public void RotateClockwise()
        {
            // Renders the thumbnail as it is now shown into a bitmap whose width and height are
            // swapped. The sizes come from the truncated actual size of the image element. For a
            // 100-wide, 150-tall image, the new bitmap is 150 wide and 100 tall.
            _rotation = _rotation.RotateClockwise();
            WriteableBitmap bitmap = new WriteableBitmap(
                (int)ThumbnailImage.ActualHeight,
                (int)ThumbnailImage.ActualWidth);
            bitmap.Render(ThumbnailImage, createCwTransform(ThumbnailImage.ActualHeight));
            bitmap.Invalidate();
            ThumbnailImage.Source = bitmap;
        }

        /// <summary>
        /// Повернуть изображение страницы против часовой стрелки.
        /// </summary>
        public void RotateCounterclockwise()
        {
            // Works like the clockwise rotation, with the bitmap sides swapped the same way. The
            // transform instead shifts down by the old width, so the old top-left corner ends at
            // the bottom-left.
            _rotation = _rotation.RotateCounterclockwise();
            WriteableBitmap bitmap = new WriteableBitmap(
                (int)ThumbnailImage.ActualHeight,
                (int)ThumbnailImage.ActualWidth);
            bitmap.Render(ThumbnailImage, createCcwTransform(ThumbnailImage.ActualWidth));
            bitmap.Invalidate();
            ThumbnailImage.Source = bitmap;
        }

        /// <summary>
        /// Повернуть изображение страницы на 180 градусов.
        /// </summary>
        public void Rotate180()
        {
            // Two clockwise steps make the half turn in the tracked rotation. The bitmap keeps the
            // image's own width and height.
            _rotation = _rotation.RotateClockwise();
            _rotation = _rotation.RotateClockwise();
            WriteableBitmap bitmap = new WriteableBitmap(
                (int)ThumbnailImage.ActualWidth,
                (int)ThumbnailImage.ActualHeight);
            bitmap.Render(ThumbnailImage, create180Transform(ThumbnailImage.ActualWidth, ThumbnailImage.ActualHeight));
            bitmap.Invalidate();
            ThumbnailImage.Source = bitmap;
        }

        /// <summary>
        /// Replaces the page object that the mouse handlers use to reach the presenter.
        /// </summary>
        public void UpdateThumbnailPage(ThumbnailPage thumbnailPage)
        {
            Assertions.ArgumentNotNull(thumbnailPage != null);
            _thumbnailPage = thumbnailPage;
        }

        /// <summary>
        /// Applies one selection look to the caption brush, the key field color and the shadow
        /// color together.
        /// </summary>
        public void SetTextForeground(bool isSelected)
        {
            PageNameTextBlock.Foreground = App.GetXamlBrush(isSelected ? "SelectedPageNameBrush" : "NormalPageNameBrush");
            setKeyFieldState(_pageKeyFieldState, isSelected);
            PageShadow.Color = ColorTools.ColorFromRgbString(isSelected ? "345F7E" : "7A8FA0");
        }

        #endregion

        #region Event handlers

    
        /// <summary>
        /// Обработчик события загрузки изображения миниатюры.
        /// </summary>
        /// <param name="sender">Ссылка на источник события.</param>
        /// <param name="e">Данные события.</param>
        private void pageThumbnailLoaded(object sender, PageThumbnailLoadedEventArgs e)
        {
            // On failure, the old image stays in place and the loaded flag stays false, so the
            // next click requests the thumbnail again.
            if (!e.IsSuccessful)
                return;
            using (MemoryStream imageStream = new MemoryStream(e.PageThumbnail.PngImage))
            {
                BitmapImage imageSource = new BitmapImage();
                imageSource.SetSource(imageStream);
                ThumbnailImage.Source = imageSource;
                _isImageLoaded = true;
            }
        }

        private void pageClicked(object sender, MouseButtonEventArgs e)
        {
            // Marking the event handled keeps the press from also reaching handlers further up the
            // tree.
            e.Handled = true;
            if (_thumbnailPage.Presenter.IsSplittingDocuments)
            {
                // In split mode, a click splits at the active insert point. If no insert point is
                // active, the click just leaves split mode.
                if (_thumbnailPage.Presenter.ActiveInsertPoint != null)
                    _thumbnailPage.Presenter.SplitDocument();
                else
                    _thumbnailPage.Presenter.IsSplittingDocuments = false;
            }
            else if (!_thumbnailPage.Presenter.IsDragging)
            {
                _isLeftMouseButtonDown = true;
                _clickCoordinates = e.GetPosition(this);
                // Ctrl toggles this page in the selection, and Shift selects the range from the
                // active page to this one. A plain click on an unselected page makes it the only
                // active page. A plain click on an already selected page keeps the whole selection
                // so it can be dragged; mouseReleased collapses it if no drag follows.
                if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control))
                {
                    if (_thumbnailPage.Presenter.SelectedPages.Contains(this))
                    {
                        _thumbnailPage.Presenter.RemovePageFromSelection(this);
                    }
                    else
                    {
                        _thumbnailPage.Presenter.AddPageToSelectionAndMakeActive(this);
                    }
                }
                else if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                {
                    _thumbnailPage.Presenter.SetSelectionFromActivePageTo(this);
                }
                else if (!_thumbnailPage.Presenter.SelectedPages.Contains(this))
                {
                    _thumbnailPage.Presenter.MakePageActiveAndClearSelection(this);
                }

                if (!_isImageLoaded)
                {
                    CreateThumbnailImage();
                }
            }
        }

        /// <summary>
        /// Completes the plain click on a selected page. If no modifier is held and no drag began,
        /// the selection shrinks to this page alone.
        /// </summary>
        private void mouseReleased(object sender, MouseButtonEventArgs e)
        {
            _isLeftMouseButtonDown = false;
            if (!Keyboard.Modifiers.HasOneOfKeys(ModifierKeys.Control | ModifierKeys.Shift) &&
                !_thumbnailPage.Presenter.IsDragging)
            {
                if (_thumbnailPage.Presenter.SelectedPages.Contains(this))
                {
                    _thumbnailPage.Presenter.MakePageActiveAndClearSelection(this);
                }
            }
        }

        /// <summary>
        /// Clearing the press flag keeps a drag from starting after the pointer returns with the
        /// button up. In split mode, dropping the insert point makes the next click end split mode
        /// instead of splitting.
        /// </summary>
        private void mouseLeft(object sender, MouseEventArgs e)
        {
            _isLeftMouseButtonDown = false;
            if (_thumbnailPage.Presenter.IsSplittingDocuments)
                _thumbnailPage.Presenter.ActiveInsertPoint = null;
        }

        private void mouseIsOver(object sender, MouseEventArgs e)
        {
            if (_thumbnailPage.Presenter.IsDragging)
            {
                setActiveInsertPoint(e);
            }
            else if (_thumbnailPage.Presenter.IsSplittingDocuments)
            {
                // The last page gets no insert point in split mode, so a document cannot be split
                // after its final page.
                if(this != _document.LastPage)
                    _thumbnailPage.Presenter.ActiveInsertPoint = RightInsertPoint;
            }
        }

        /// <summary>
        /// With only one insert point enabled, that point is chosen; with neither enabled, the
        /// right one is. With both enabled, the pointer's half of the active border decides. For
        /// example, on a 120-wide border, X = 50 picks left and X = 70 picks right.
        /// </summary>
        private void setActiveInsertPoint(MouseEventArgs e)
        {
            if (!IsLeftInsertPointEnabled)
                _thumbnailPage.Presenter.ActiveInsertPoint = RightInsertPoint;
            else if (!IsRightInsertPointEnabled)
                _thumbnailPage.Presenter.ActiveInsertPoint = LeftInsertPoint;
            else if (e.GetPosition(ActiveBorder).X < ActiveBorder.ActualWidth / 2)
                _thumbnailPage.Presenter.ActiveInsertPoint = LeftInsertPoint;
            else
                _thumbnailPage.Presenter.ActiveInsertPoint = RightInsertPoint;
        }
        
        /// <summary>
        /// During a drag, moving updates the drop target. Otherwise, a drag can start only from a
        /// press on a page whose state reports it as selected.
        /// </summary>
        private void mouseMoved(object sender, MouseEventArgs e)
        {
            if (_thumbnailPage.Presenter.IsDragging)
            {
                setActiveInsertPoint(e);
            }
            else if (_isLeftMouseButtonDown && _state.IsSelected())
            {
                checkStartOfDragging(e);
            }
        }

        private void checkStartOfDragging(MouseEventArgs e)
        {
            // Для формирования ощущения click-а используем погрешность.
            Point coordinates = e.GetPosition(this);
            if (ThumbnailPresenter.ShouldStartDragging(_clickCoordinates, coordinates))
            {
                // The page is added to the selection before dragging is switched on, so it is part
                // of what is dragged. An insert point is chosen right away, so the drop target is
                // set even before the next move.
                _thumbnailPage.Presenter.AddPageToSelectionAndMakeActive(this);
                _thumbnailPage.Presenter.IsDragging = true;
                setActiveInsertPoint(e);
            }
        }

        #endregion

        #region Private methods

        /// <summary>
        /// Rotates 90 degrees about the origin, then shifts right by the old height. A point (x, y)
        /// maps to (h - y, x), so the old top-left corner lands at the top-right of the new bitmap.
        /// </summary>
        private TransformGroup createCwTransform(double currentHeight)
        {
            RotateTransform rotateTransform = new RotateTransform();
            rotateTransform.Angle = 90;
            rotateTransform.CenterX = 0;
            rotateTransform.CenterY = 0;
            TranslateTransform translateTransform = new TranslateTransform();
            translateTransform.X = currentHeight;
            translateTransform.Y = 0;
            TransformGroup rotateGroup = new TransformGroup();
            rotateGroup.Children.Add(rotateTransform);
            rotateGroup.Children.Add(translateTransform);
            return rotateGroup;
        }

        /// <summary>
        /// A half turn about the center maps (x, y) to (w - x, h - y), so the image stays inside
        /// the same width and height.
        /// </summary>
        private TransformGroup create180Transform(double currentWidth, double currentHeight)
        {
            RotateTransform rotateTransform = new RotateTransform();
            rotateTransform.Angle = 180;
            rotateTransform.CenterX = currentWidth / 2;
            rotateTransform.CenterY = currentHeight / 2;
            TransformGroup rotateGroup = new TransformGroup();
            rotateGroup.Children.Add(rotateTransform);
            return rotateGroup;
        }

        /// <summary>
        /// Rotates 270 degrees about the origin, then shifts down by the old width. A point (x, y)
        /// maps to (y, w - x), keeping the result inside the new bitmap.
        /// </summary>
        private TransformGroup createCcwTransform(double currentWidth)
        {
            RotateTransform rotateTransform = new RotateTransform();
            rotateTransform.Angle = 270;
            rotateTransform.CenterX = 0;
            rotateTransform.CenterY = 0;
            TranslateTransform translateTransform = new TranslateTransform();
            translateTransform.X = 0;
            translateTransform.Y = currentWidth;

            TransformGroup rotateGroup = new TransformGroup();
            rotateGroup.Children.Add(rotateTransform);
            rotateGroup.Children.Add(translateTransform);
            return rotateGroup;
        }

        /// <summary>
        /// Chooses the brush from the stored _pageKeyFieldState and the selection flag; the state
        /// argument does not affect the switch. Any other state value fails the assertion.
        /// </summary>
        private void setKeyFieldState(PageKeyFieldState state, bool isSelected)
        {
            switch (_pageKeyFieldState)
            {
                case PageKeyFieldState.Unknown:
                    KeyFieldTextBlock.Foreground = App.GetXamlBrush(isSelected ? "UnknownSelectedKeyField" : "UnknownKeyField");
                    break;
                case PageKeyFieldState.Correct:
                    KeyFieldTextBlock.Foreground = App.GetXamlBrush(isSelected ? "CorrectSelectedKeyField" : "CorrectKeyField");
                    break;
                case PageKeyFieldState.Incorrect:
                    KeyFieldTextBlock.Foreground = App.GetXamlBrush(isSelected ? "IncorrectSelectedKeyField" : "IncorrectKeyField");
                    break;
                default:
                    Assertions.ArgumentValid(false);
                    break;
            }
        }

        private void rightButtonClicked(object sender, MouseButtonEventArgs e)
        {
            // The page becomes active before the menu opens.
            _thumbnailPage.Presenter.MakePageActive(this);

            // Если ID == 0 - значит это доп.страница, они нам не пригодятся. Так же не показываем меню для изменнных документов.
            if (_document.Id != 0 && _document.IsChanged == false)
            {
                Popup menuPopup = new Popup();
                // The menu receives the document id, this page's id and the presenter's current
                // selection. The popup is placed at the pointer position relative to the
                // application's current page.
                menuPopup.Child = new PropertiesMenu(_document.Id, _id, false, _thumbnailPage.Presenter.SelectedPages);
                App.ControlTreeRoot.ShowPopupMenu(menuPopup, e.GetPosition(App.ControlTreeRoot.CurrentPage), PopupPlacement.Auto, false);
            }
            // The event is marked handled whether or not the menu was shown.
            e.Handled = true;
        }
        
        #endregion

    }

    /// <summary>
    /// Formats a bound key field value with the key field format string. A null value, or one whose
    /// text is empty, is formatted as an empty string.
    /// </summary>
    public class KeyFieldValueConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            string stringValue = String.Empty;
            if (value != null && !String.IsNullOrEmpty(value.ToString()))
            {
                stringValue = value.ToString();
            }
            return String.Format(Verification.Resources.StrRes.KeyFieldValueFormat, stringValue);
        }

        /// <summary>
        /// Converting back is not supported; any call fails the operation assertion. The converter
        /// is meant for one-way bindings only.
        /// </summary>
        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
        {
            Assertions.OperationValid(false);
            return null;
        }
    }
}
