/*
 * Abstract base for controls that each show one document field in the verification editor. The
 * constructor links a control into a parent/child tree and takes the parent's ChildGrid as its own
 * ParentGrid, so a parent's ChildGrid must be set before its children are created. Static helpers
 * insert rows into a Grid, shifting the later rows, and apply fonts scaled by the user's field
 * text size. Image support runs CreateImage, then showPicture queues delayedShowPicture. That step
 * crops a cached page image, or requests the page and calls showPicture again once it loads. Name
 * labels, rule-error border colours and moving to the next field on confirm are shared here as
 * well.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Xml.Linq;
    using Torlatix.WelleLia.WebStations.Verification.Resources;

    public abstract class FieldControl {
        private XElement _xmlLayout;
        /// <summary>
        /// Multiplier for a font descriptor's size, chosen by the user's FieldTextSize; e.g. size
        /// 10 at Medium gives Math.Round(13.3) = 13.
        /// </summary>
        private static readonly Dictionary<ObjectSize, double> fieldTextSizeRatioMapping = new Dictionary<ObjectSize, double>() {
			{ ObjectSize.Largest,  1.8  },
			{ ObjectSize.Larger,   1.6  },
			{ ObjectSize.Medium,   1.33 },
			{ ObjectSize.Smaller,  1.12 },
			{ ObjectSize.Smallest, 0.87 },
		};
        /// <summary>
        /// Scale from page-image region units to displayed image size in cropPicture; e.g. a region
        /// 200 wide at Medium is shown 66 wide.
        /// </summary>
        private static readonly Dictionary<ObjectSize, double> fieldTextSizeImageRatioMapping = new Dictionary<ObjectSize, double>() {
			{ ObjectSize.Largest,  0.55  },
			{ ObjectSize.Larger,   0.44  },
			{ ObjectSize.Medium,   0.33 },
			{ ObjectSize.Smaller,  0.30 },
			{ ObjectSize.Smallest, 0.27 },
		};

        protected VerificationDocument document;
        protected Image image;
        // settings
        private DocumentField _field;
        private FieldControl _parent;
        private List<FieldControl> _children = new List<FieldControl>();
        private Grid _parentGrid;
        /// <summary>
        /// Grid that child controls put their rows into; it stays null until ChildGrid is set.
        /// </summary>
        private Grid _childGrid;
        private string title;
        private bool skipControlAdding;


        /// <summary>
        /// Only field is checked for null; parent may be null for a root control, which then has no
        /// ParentGrid.
        /// </summary>
        protected FieldControl(DocumentField field, FieldControl parent, bool _skipControlAdding = false, string _title = null, bool showImage = false, VerificationDocument _document = null) {
            Assertions.ArgumentNotNull(field != null);

            _field = field;
            _parent = parent;
            skipControlAdding = _skipControlAdding;
            title = _title;
            document = _document;

            // The child copies the parent's ChildGrid at construction time, so a later change to
            // the parent's ChildGrid does not reach children that already exist.
            if (_parent != null) {
                _parent._children.Add(this);
                _parentGrid = _parent._childGrid;
            } else {
                _parentGrid = null;
            }

            if (showImage) {
                CreateImage();
                // Only text fields get this border style; other controls keep the
                // FieldGroupBorderStyle applied in CreateImage.
                if (this is TextFieldControl) {
                    ImageBorder.Style = App.GetXamlStyle("FieldImageBorderStyle");
                }
            }
        }

        #region External properties
        public DocumentField Field { get { return _field; } }
        public FieldControl Parent { get { return _parent; } }
        public List<FieldControl> Children { get { return _children; } }
        public XElement XmlLayout { get { return _xmlLayout; } set { _xmlLayout = value; } }
        #endregion

        #region Internal/Protected properties
        protected Grid ParentGrid { get { return _parentGrid; } }

        public Grid ChildGrid { get { return _childGrid; } set { _childGrid = value; } }
        #endregion


        #region Public properties
        /// <summary>
        /// A non-null title, even an empty one, takes precedence over the field's display name.
        /// </summary>
        public string FieldDisplayName {
            get {
                if (title != null) {
                    return title;
                }
                return _field.DisplayName;
            }
        }

        /// <summary>
        /// Checks run in order: the application-wide edit permission, then text fields holding
        /// binary data, then the template's flag. A field with no template is editable.
        /// </summary>
        public bool IsFieldReadOnly {
            get {
                if (!App.CanModifyDocumentData) {
                    return true;
                }

                DocumentTextField documentTextField = Field as DocumentTextField;
                if (documentTextField != null && documentTextField.ContainsBinaryData) {
                    return true;
                }

                if (_field.TemplateField == null) {
                    return false;
                }

                return _field.TemplateField.IsReadOnly;
            }
        }

        public bool SkipControlAdding {
            get { return skipControlAdding; }
        }
        #endregion

        #region Abstract methods
        public abstract void AddControlToParentGrid();
        public abstract void Focus();
        public abstract void FocusLost();
        public abstract double GetControlTopOffset(Grid rootGrid);
        public abstract double GetControlBottomOffset(Grid rootGrid);
        public abstract double GetControlLeftOffset(Grid rootGrid);
        public abstract double GetControlRightOffset(Grid rootGrid);
        public abstract void SaveValueToDocumentField();
        public abstract void UpdateFromDocumentField();
        public abstract void ConfirmField();
        public abstract void UpdateFieldTextSize();
        #endregion

        #region Virtual methods
        public virtual bool IsControlOnParentGrid() {
            return true;
        }

        public virtual void RemoveControlFromParentGrid() {
        }
        #endregion


        /// <summary>
        /// Index -1 appends. Otherwise, e.g. with children in rows 0, 1 and 2 and index 1, rows 1
        /// and 2 move to 2 and 3. insertIndex becomes 1, the number of children above the new row.
        /// The content then spans both columns of row 1. Every grid child must be a
        /// FrameworkElement, or the foreach cast throws.
        /// </summary>
        public static void AddTwoColumnRowToGrid(UIElement content, Grid grid, int index = -1) {
            Assertions.ArgumentNotNull(content != null);
            Assertions.ArgumentNotNull(grid != null);

            RowDefinition newRowDef = new RowDefinition();
            newRowDef.Height = GridLength.Auto;

            int insertIndex = 0;
            // insertIndex counts children in rows before the new one, so Children stays ordered by
            // row if it already was.
            if (index == -1) { // Добавление в конец
                index = grid.RowDefinitions.Count;
                insertIndex = grid.Children.Count;
                grid.RowDefinitions.Add(newRowDef);
            } else { // Вставка
                grid.RowDefinitions.Insert(index, newRowDef);
                foreach (FrameworkElement child in grid.Children) {
                    int childIndex = Grid.GetRow(child);
                    if (childIndex >= index) {
                        Grid.SetRow(child, childIndex + 1);
                    } else {
                        insertIndex++;
                    }
                }
            }

            content.SetValue(Grid.RowProperty, index);
            content.SetValue(Grid.ColumnProperty, (int)0);
            content.SetValue(Grid.ColumnSpanProperty, (int)2);
            grid.Children.Insert(insertIndex, content);
        }

        /// <summary>
        /// Same insertion as AddTwoColumnRowToGrid, but the content occupies only column 0.
        /// </summary>
        public static void AddSingleColumnRowToGrid(UIElement content, Grid grid, int index = -1) {
            Assertions.ArgumentNotNull(content != null);
            Assertions.ArgumentNotNull(grid != null);

            RowDefinition newRowDef = new RowDefinition();
            newRowDef.Height = GridLength.Auto;

            int insertIndex = 0;
            if (index == -1) { // Добавление в конец
                index = grid.RowDefinitions.Count;
                insertIndex = grid.Children.Count;
                grid.RowDefinitions.Add(newRowDef);
            } else { // Вставка
                grid.RowDefinitions.Insert(index, newRowDef);
                foreach (FrameworkElement child in grid.Children) {
                    int childIndex = Grid.GetRow(child);
                    if (childIndex >= index) {
                        Grid.SetRow(child, childIndex + 1);
                    } else {
                        insertIndex++;
                    }
                }
            }

            content.SetValue(Grid.RowProperty, index);
            content.SetValue(Grid.ColumnProperty, (int)0);
            content.SetValue(Grid.ColumnSpanProperty, (int)1);
            grid.Children.Insert(insertIndex, content);
        }

        /// <summary>
        /// Same row insertion, with the two elements placed in columns 0 and 1 of the new row and
        /// stored next to each other in Children.
        /// </summary>
        public static void AddRowToGrid(UIElement firstColumnContent, UIElement secondColumnContent, Grid grid, int index = -1) {
            Assertions.ArgumentNotNull(firstColumnContent != null);
            Assertions.ArgumentNotNull(secondColumnContent != null);
            Assertions.ArgumentNotNull(grid != null);

            RowDefinition newRowDef = new RowDefinition();
            newRowDef.Height = GridLength.Auto;

            int insertIndex = 0;
            if (index == -1) { // Добавление в конец
                index = grid.RowDefinitions.Count;
                insertIndex = grid.Children.Count;
                grid.RowDefinitions.Add(newRowDef);
            } else { // Вставка
                grid.RowDefinitions.Insert(index, newRowDef);
                foreach (FrameworkElement child in grid.Children) {
                    int childIndex = Grid.GetRow(child);
                    if (childIndex >= index) {
                        Grid.SetRow(child, childIndex + 1);
                    } else {
                        insertIndex++;
                    }
                }
            }

            firstColumnContent.SetValue(Grid.RowProperty, index);
            firstColumnContent.SetValue(Grid.ColumnProperty, (int)0);
            grid.Children.Insert(insertIndex, firstColumnContent);

            secondColumnContent.SetValue(Grid.RowProperty, index);
            secondColumnContent.SetValue(Grid.ColumnProperty, (int)1);
            grid.Children.Insert(insertIndex + 1, secondColumnContent);
        }

        /// <summary>
        /// The font comes from fontDesc when given, otherwise from FieldView.ControlFontMapping.
        /// The family is replaced only when the name is non-empty and differs. A positive size is
        /// scaled by fieldTextSizeRatioMapping; otherwise, or with no descriptor at all, the
        /// default size for the user's setting is used.
        /// </summary>
        public static void SetControlFontSize(Control control, ControlFontDesc fontDesc = null) {
            Assertions.ArgumentNotNull(control != null);

            if (fontDesc != null || FieldView.ControlFontMapping.ContainsKey(control)) {
                ControlFontDesc fontDesc2 = (fontDesc != null) ? fontDesc : FieldView.ControlFontMapping[control];
                if (fontDesc2.Name.Length > 0 && control.FontFamily.Source != fontDesc2.Name) {
                    control.FontFamily = new System.Windows.Media.FontFamily(fontDesc2.Name);
                }
                control.FontWeight = (fontDesc2.IsBold ? FontWeights.Bold : FontWeights.Normal);
                control.FontStyle = (fontDesc2.IsItalic ? FontStyles.Italic : FontStyles.Normal);

                if (fontDesc2.Size > 0) {
                    control.FontSize = Math.Round(fontDesc2.Size * fieldTextSizeRatioMapping[App.CurrentUserSettings.FieldTextSize]);
                } else {
                    control.FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize];
                }
            } else {
                control.FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize];
            }
        }

        /// <summary>
        /// TextBlock variant that also applies underline; with onlySize true, family, weight, style
        /// and decorations are left untouched and only the size is set.
        /// </summary>
        public static void SetControlFontSize(TextBlock textBlock, ControlFontDesc fontDesc = null, bool onlySize = false) {
            Assertions.ArgumentNotNull(textBlock != null);

            if (fontDesc != null || FieldView.ControlFontMapping.ContainsKey(textBlock)) {
                ControlFontDesc fontDesc2 = (fontDesc != null) ? fontDesc : FieldView.ControlFontMapping[textBlock];
                if (!onlySize) {
                    if (fontDesc2.Name.Length > 0 && textBlock.FontFamily.Source != fontDesc2.Name) {
                        textBlock.FontFamily = new System.Windows.Media.FontFamily(fontDesc2.Name);
                    }
                    textBlock.FontWeight = (fontDesc2.IsBold ? FontWeights.Bold : FontWeights.Normal);
                    textBlock.FontStyle = (fontDesc2.IsItalic ? FontStyles.Italic : FontStyles.Normal);
                    textBlock.TextDecorations = (fontDesc2.IsUnderline ? TextDecorations.Underline : null);
                }

                if (fontDesc2.Size > 0) {
                    textBlock.FontSize = Math.Round(fontDesc2.Size * fieldTextSizeRatioMapping[App.CurrentUserSettings.FieldTextSize]);
                } else {
                    textBlock.FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize];
                }
            } else {
                textBlock.FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize];
            }
        }

        /// <summary>
        /// Exists on every control, but gets its style, child image and click handler only when
        /// CreateImage runs.
        /// </summary>
        protected Border imageBorder = new Border();
        public void CreateImage() {
            // Calling it again does nothing once the image exists.
            if (image != null) return;

            imageBorder.Style = App.GetXamlStyle("FieldGroupBorderStyle");
            imageBorder.Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.White);
            imageBorder.HorizontalAlignment = HorizontalAlignment.Left;
            // Collapsed when the field has no matched region when the image is created; subclasses
            // update this when regions change.
            imageBorder.Visibility = this.findFirstMatchedRegion() == null ? Visibility.Collapsed : Visibility.Visible;

            image = new Image();
            image.Style = App.GetXamlStyle("FieldPictureImage");
            image.HorizontalAlignment = HorizontalAlignment.Left;
            imageBorder.Child = image;
            imageBorder.MouseLeftButtonUp += image_MouseLeftButtonUp;
        }

        /// <summary>
        /// Requires CreateImage to have run, since image is dereferenced. With no matched region
        /// the image is emptied at once; otherwise the work is handed to App.PageImages to run
        /// later.
        /// </summary>
        protected void showPicture() {
            FieldRegion fieldRegion = findFirstMatchedRegion();
            if (fieldRegion == null) {
                image.Width = 0;
                image.Height = 0;
                image.Source = null;
                return;
            }
            App.PageImages.AddDelayedShowingPicture(delayedShowPicture);
        }

        private void delayedShowPicture() {
            // The region is looked up again because it may have changed between queueing and
            // running.
            FieldRegion fieldRegion = findFirstMatchedRegion();
            if (fieldRegion == null) {
                image.Width = 0;
                image.Height = 0;
                image.Source = null;
                return;
            }

            int pageId = fieldRegion.PageId;
            PageImage pageImage = App.PageImages.GetPageImage(pageId);
            if (pageImage != null) {
                cropPicture(pageImage);
                return;
            }


            // -1 stands for no template, no section definition and no section index in the
            // request.
            int documentDefinitionId = (document.Template == null) ? -1 : document.Template.Id;
            int sectionDefinitionId = -1;
            int sectionIndex = -1;

            PageInformation pageInformation = document.GetPageInformation(pageId);
            if (pageInformation != null && pageInformation.Section != null) {
                sectionDefinitionId = pageInformation.Section.TemplateField.Id;
                // sectionIndex is the page's position in its section's PageIds; e.g. PageIds [7,
                // 9, 12] and page 12 give 2. It stays -1 if the page is absent.
                int tmpSectionIndex = 0;
                foreach (int p in pageInformation.Section.PageIds) {
                    if (p == pageId) {
                        sectionIndex = tmpSectionIndex;
                        break;
                    }
                    tmpSectionIndex++;
                }
            }

            // Without page information there is no version to request, so nothing is loaded.
            if (pageInformation == null) {
                return;
            }
            // The request carries the page's version and the colour choices for that page along
            // with the session, project and batch identifiers.
            FileServiceRequestArguments args = FileServiceRequestArguments.CreateForLoadPageImage(
                App.GeneralInformation.FileServiceUri,
                document.Information.SessionId,
                document.Information.ProjectId,
                document.Information.BatchId,
                pageId,
                pageInformation.Version,
                App.PageImages.GetShowInColorForPage(pageId),
                pageInformation.HasColorImage,
                documentDefinitionId,
                sectionDefinitionId,
                sectionIndex
            );

            FileServiceRequest request = new FileServiceRequest(args);
            request.PageImageLoaded += documentPageImageLoaded;
            request.DoRequest();
        }

        /// <summary>
        /// Ignored if the editor has closed. On failure the error is logged and the image left as
        /// it is; on success showPicture runs again so the page goes through the normal path.
        /// </summary>
        private void documentPageImageLoaded(object sender, PageImageLoadedEventArgs e) {
            if (App.DocumentEditor == null) return;
            if (!e.IsSuccessful) {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                return;
            }
            this.showPicture();
        }

        /// <summary>
        /// Called only after a matched region was found, and only the region's first rectangle is
        /// shown. A positive border width caps the image width, and the region width is shrunk to
        /// keep the same scale. With k 0.33, a region 300 wide gives 99; a border 80 wide gives
        /// width 80 and a region width of about 242.4. A NaN border width fails the &gt; 0 test, so
        /// no cap applies. Height is never capped.
        /// </summary>
        private void cropPicture(PageImage pageImage) {
            FieldRegion fieldRegion = findFirstMatchedRegion();

            Rect region = fieldRegion.Rectangles[0];
            double k = fieldTextSizeImageRatioMapping[App.CurrentUserSettings.FieldTextSize];
            double width = k * region.Width;
            if (imageBorder.Width > 0) {
                width = Math.Min(width, imageBorder.Width);
                region.Width = width / k;
            }
            double height = k * region.Height;
            image.Width = width;
            image.Height = height;

            pageImage.Crop(region, image);
        }

        /// <summary>
        /// Returns the first region flagged IsMatched in field order, or null when there are none.
        /// </summary>
        protected FieldRegion findFirstMatchedRegion() {
            foreach (FieldRegion region in Field.Regions) {
                if (region.IsMatched) {
                    return region;
                }
            }
            return null;
        }

        protected void image_MouseLeftButtonUp(object sender, MouseButtonEventArgs e) {
            if (App.DocumentEditor != null) {
                // Clearing first makes the assignment to Field a real change even when this field
                // is already active.
                App.DocumentEditor.ActiveField = null;
                App.DocumentEditor.ActiveField = Field;
            }
            Focus();
        }

        public Border ImageBorder { get { return imageBorder; } }

        /// <summary>
        /// The setting picks the next uncertain field or the next data field. When none exists, it
        /// opens the next document focused on its first error, but only in uncertain mode with a
        /// next document available; otherwise it returns to the first field.
        /// </summary>
        protected void MoveToAdjacentFieldOnConfirm() {
            DocumentField nextField = (App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm) ?
                DocumentFieldSearcher.FindNextUncertainField(Field) :
                DocumentFieldSearcher.FindNextDataField(Field);
            if (nextField != null) {
                App.DocumentEditor.ActiveField = nextField;
            } else {
                if (
                    App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm &&
                    App.DocumentEditor.CanGoToNextDocument
                ) {
                    App.DocumentEditor.GoToNextDocument(OpenDocumentMode.FocusFirstError);
                } else {
                    App.DocumentEditor.GoToFirstField();
                }
            }
        }

        /// <summary>
        /// Only data fields get the uncertain or certain colour. Instance fields show an empty
        /// name. The required mark is appended only when the template forbids empty values and its
        /// type is one of the five listed.
        /// </summary>
        public virtual void UpdateFieldName(TextBlock fieldName) {
            DocumentDataField dataField = Field as DocumentDataField;
            if (dataField != null) {
                fieldName.Foreground = App.GetXamlBrush(dataField.IsUncertain ? "UncertainObjectColor" : "CertainObjectColor");
            }
            fieldName.Text = Field.IsInstance ? "" : this.FieldDisplayName;
            // A field with no template gets no required-field mark.
            if ( Field.TemplateField != null && !Field.TemplateField.RuleSettings.CanBeEmpty ) {
                if ( Field.TemplateField.Type == TemplateFieldType.Text ||
                    Field.TemplateField.Type == TemplateFieldType.Currency ||
                    Field.TemplateField.Type == TemplateFieldType.DateTime ||
                    Field.TemplateField.Type == TemplateFieldType.Numeric ||
                    Field.TemplateField.Type == TemplateFieldType.CheckmarkGroup ) {
                    fieldName.Text += NonLocalizedStrings.RequiredFieldTitle;
                }
            }
        }

        /// <summary>
        /// Throws InvalidCastException unless the field is a DocumentDataField. Brush priority is
        /// format error, then format warning, then rule error, then rule warning. If only
        /// non-format rules of non-Error criticality have errors, all flags stay false and the
        /// rule-warning brush is used.
        /// </summary>
        protected void SetValueBorderStyle(Border valueBorder) {
            DocumentDataField dataField = (DocumentDataField)Field;
            if (dataField.HasRuleError) {
                // Определяем обнаруженные ошибки
                bool hasFormatError = false;
                bool hasFormatRuleError = false;
                bool hasRuleError = false;
                foreach (RuleBase rule in dataField.Rules) {
                    if (!rule.HasError) {
                        continue;
                    }

                    if (rule.Type == RuleType.FormatRule) {
                        if (rule.ErrorCriticality == RuleErrorCriticality.Error) {
                            hasFormatError = true;
                            // A format error already has the highest priority, so the remaining
                            // rules need not be examined.
                            break;
                        } else {
                            hasFormatRuleError = true;
                        }
                    } else {
                        if (rule.ErrorCriticality == RuleErrorCriticality.Error) {
                            hasRuleError = true;
                        }
                    }
                }
                if (hasFormatError) {
                    valueBorder.BorderBrush = App.GetXamlBrush("FormatErrorBorderBrush");
                } else if (hasFormatRuleError) {
                    valueBorder.BorderBrush = App.GetXamlBrush("FormatWarningBorderBrush");
                } else if (hasRuleError) {
                    valueBorder.BorderBrush = App.GetXamlBrush("RuleErrorBorderBrush");
                } else {
                    valueBorder.BorderBrush = App.GetXamlBrush("RuleWarningBorderBrush");
                }
            } else if (dataField.NeedVerification) {
                valueBorder.BorderBrush = App.GetXamlBrush("NeedVerificationBorderBrush");
            } else {
                valueBorder.BorderBrush = ColorTools.TransparentBrush;
            }
        }

        public string Title {
            get { return title; }
            set { title = value; }
        }

        /// <summary>
        /// Each click starts a new 100 ms DispatcherTimer, so activation and focus happen after the
        /// click itself has been processed.
        /// </summary>
        protected void nameTextBlockClicked(object sender, MouseButtonEventArgs e) {
            System.Windows.Threading.DispatcherTimer timer = new System.Windows.Threading.DispatcherTimer();
            timer.Interval = TimeSpan.FromMilliseconds(100);
            timer.Tick += new EventHandler(delayedFocus);
            timer.Start();
        }

        /// <summary>
        /// The timer stops and unhooks itself so each click activates the field only once.
        /// </summary>
        private void delayedFocus(object sender, EventArgs e) {
            System.Windows.Threading.DispatcherTimer timer = (System.Windows.Threading.DispatcherTimer)sender;
            timer.Stop();
            timer.Tick -= delayedFocus;
            App.DocumentEditor.ActiveField = Field;
            this.Focus();
        }
    }
}
