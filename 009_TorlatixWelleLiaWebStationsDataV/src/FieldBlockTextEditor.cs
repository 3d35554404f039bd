/*
 * Edits one block of recognized field text shown beside a crop of the page it came from. The
 * constructor turns the text into paragraphs of red (uncertain) and black (certain) runs, split at
 * '\x2028', and then appends one last paragraph holding the page-image crop. Every text loop
 * therefore stops at Blocks.Count - 1, and the selection and Delete handling keep the caret out of
 * that paragraph. AddBlockTextToString reads the runs back as text plus per-character flags, and
 * typed or pasted characters count as certain. Unless insert mode is on, key and mouse handlers
 * keep a one-character selection under the caret, so typing replaces it.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Documents;
using System.Windows.Media;
using System.Windows.Threading;
using System.Security;
using System.Text.RegularExpressions;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class FieldBlockTextEditor : RichTextBox
    {
        /// <summary>
        /// Certainty is kept only as a run's foreground colour. Creation, reading back, typing and
        /// searching all compare against UncertainSymbolColor.
        /// </summary>
        public static readonly System.Windows.Media.Color UncertainSymbolColor = System.Windows.Media.Colors.Red;
        public static readonly System.Windows.Media.Color CertainSymbolColor = System.Windows.Media.Colors.Black;

        /// <summary>
        /// One-shot delay between Loaded and loading the crop. calculateImageWidth derives the crop
        /// width from laid-out character positions.
        /// </summary>
        private const int ShowBlockImageDelayInMilliseconds = 100;
        /// <summary>
        /// ImageWidthDelta is subtracted from each paragraph's last character position and is also
        /// the minimum text width. MinZoom and MaxZoom bound the ratio of crop width to displayed
        /// width.
        /// </summary>
        private const int ImageWidthDelta = 10;
        private const double MinZoom = 0.125;
        private const double MaxZoom = 4.0;

        private int _blockIndex;
        private ObjectRectangle _blockImageRect;
        private ObjectRectangle _blockContextRect;
        private Image _blockImage;
        /// <summary>
        /// Starts from the shared setting and is written back to it on Insert, so the mode carries
        /// over to the next editor.
        /// </summary>
        private bool _isInsertModeOn;
        /// <summary>
        /// Set only by setCaretColor, in overwrite mode when the caret sits collapsed at the text
        /// end. simulateOverwriteCursor then stops extending the selection forward.
        /// </summary>
        private bool _isAtTextEnd;
        /// <summary>
        /// Read by focusEditorAndSetSelection. When the first character is already uncertain, the
        /// caret at the start already stands on it, so no search is run.
        /// </summary>
        private bool _isFirstCharacterUncertain;

        private ToolTip _toolTip;
        private Image _toolTipImage;
        /// <summary>
        /// A single match anywhere in the block switches every text run to right-to-left.
        /// contentChanged tests the characters one at a time against this class.
        /// </summary>
        private Regex rtlRegex = new Regex(@"[\u05BE\u05C0\u05C3\u05D0-\u05EA\u05F0-\u05F4\u061B\u061F\u0621-\u063A\u0640-\u064A\u066D-\u066F\u0671-\u06D5\u06DD\u06E5-\u06E6\u06FA-\u06FE\u0700-\u070D\u0710\u0712-\u072C\u0780-\u07A5\u07B1\u200F\uFB1D\uFB1F-\uFB28\uFB2A-\uFB36\uFB38-\uFB3C\uFB3E\uFB40-\uFB41\uFB43-\uFB44\uFB46-\uFBB1\uFBD3-\uFD3D\uFD50-\uFD8F\uFD92-\uFDC7\uFDF0-\uFDFC\uFE70-\uFE74\uFE76-\uFEFC]");

        /// <summary>
        /// blockFlags needs at least one entry per character of blockText, because each paragraph
        /// takes the matching slice with GetRange and the separator's own flag is skipped. Example:
        /// "ab\x2028c" gives paragraph "ab" with flags 0-1 and "c" with flag 3. contentChanged runs
        /// once before it is subscribed, so the initial text also gets its flow direction.
        /// </summary>
        public FieldBlockTextEditor(string blockText, List<SymbolProperties> blockFlags, ObjectRectangle blockImageRect, ObjectRectangle blockContextRect, int blockIndex)
        {
            Assertions.ArgumentNotNull(blockText != null);
            Assertions.ArgumentNotNull(blockFlags != null);
            Assertions.ArgumentNotNull(blockImageRect != null);
            Assertions.ArgumentNotNull(blockContextRect != null);

            _blockImageRect = blockImageRect;
            _blockContextRect = blockContextRect;
            _blockIndex = blockIndex;
            _isInsertModeOn = App.CurrentSettings.IsInsertCursorInFieldEditor;
            _isFirstCharacterUncertain = blockFlags.Count > 0 && blockFlags[0] == SymbolProperties.Uncertain;

            Style = App.GetXamlStyle("FieldBlockTextEditorStyle");
            HorizontalScrollBarVisibility = ScrollBarVisibility.Auto;
            VerticalScrollBarVisibility = ScrollBarVisibility.Auto;
            Loaded += editorLoaded;
            SelectionChanged += editorSelectionChanged;

            int startIndex = 0;
            // endIndex runs one past the last character so that the final segment is emitted. A
            // trailing separator produces a final empty paragraph.
            for (int endIndex = 0; endIndex <= blockText.Length; endIndex++)
            {
                if (endIndex == blockText.Length || blockText[endIndex] == '\x2028')
                {
                    createBlockParagraph(blockText.Substring(startIndex, endIndex - startIndex), blockFlags.GetRange(startIndex, endIndex - startIndex));
                    startIndex = endIndex + 1;
                }
            }

            createControlForPageImage();
            contentChanged(this, null);

            ContentChanged += new ContentChangedEventHandler(contentChanged);
        }
        
        /// <summary>
        /// Rebuilds the text on every content change and discards the flags. Only runs in text
        /// paragraphs are touched, and each inline is taken to be a Run.
        /// </summary>
        void contentChanged(object sender, ContentChangedEventArgs e)
        {
            string newText = string.Empty;
            List<SymbolProperties> flags = new List<SymbolProperties>();
            AddBlockTextToString(ref newText, flags, false);

            bool isRTL = false;
            for (int i = 0; i < newText.Length; i++)
            {
                if (rtlRegex.IsMatch(newText[i].ToString()))
                {
                    isRTL = true;
                    break;
                }
            }

            for (int i = 0; i < Blocks.Count - 1; i++)
            {
                Paragraph block = (Paragraph)Blocks[i];
                foreach (var inline in block.Inlines)
                    (inline as Run).FlowDirection = (isRTL) ? FlowDirection.RightToLeft : FlowDirection.LeftToRight;
            }
        }

        /// <summary>
        /// Appends to fieldText and fieldFlags rather than replacing them, so one call per block
        /// can build a whole field. Paragraphs are joined by '\x2028' with a None flag, which keeps
        /// text and flags the same length: paragraphs "ab" and "c" give "ab\x2028c" with four
        /// flags. When fieldIsConfirmed is true, every flag is None.
        /// </summary>
        public void AddBlockTextToString(ref string fieldText, List<SymbolProperties> fieldFlags, bool fieldIsConfirmed)
        {
            for (int i = 0; i < Blocks.Count - 1; i++)
            {
                if (i > 0)
                {
                    fieldText += '\x2028';
                    fieldFlags.Add(SymbolProperties.None);
                }
                Paragraph block = (Paragraph)Blocks[i];
                addParagraphTextToString(block, fieldIsConfirmed, ref fieldText, fieldFlags);
            }
        }

        /// <summary>
        /// Releases only the crop's image source. The text and any tooltip are left as they are.
        /// </summary>
        public void Clear()
        {
            if (_blockImage != null)
                WriteableBitmapWrapper.ClearImageSource(_blockImage);
        }

        /// <summary>
        /// Crops the context rectangle from a page image that is already loaded and shows it at
        /// half size below the editor. If the page image is not loaded, nothing is shown and no
        /// load is started. The page bitmap is cleared right after cropping, since only the crop is
        /// kept.
        /// </summary>
        public void ShowToolTip()
        {
            PageImage pageImage = App.CurrentTask.PageImages.GetPageImage(_blockContextRect.PageId);
            if (pageImage == null)
                return;

            PageBitmap pageBitmap = new PageBitmap(pageImage);
            WriteableBitmapWrapper croppedBitmap = pageBitmap.CreateCroppedBitmap(_blockContextRect.Coordinates);
            pageBitmap.Clear();

            _toolTipImage = new Image();
            croppedBitmap.SetAsSourceForImage(_toolTipImage);
            _toolTipImage.Width = _blockContextRect.Coordinates.Width / 2;
            _toolTipImage.Height = _blockContextRect.Coordinates.Height / 2;

            _toolTip = new ToolTip();
            _toolTip.Background = new SolidColorBrush(Colors.Transparent);
            _toolTip.BorderBrush = new SolidColorBrush(Colors.Transparent);
            _toolTip.BorderThickness = new Thickness(0);
            _toolTip.Padding = new Thickness(0);
            _toolTip.Margin = new Thickness(0);
            _toolTip.Placement = System.Windows.Controls.Primitives.PlacementMode.Bottom;
            _toolTip.PlacementTarget = this;
            _toolTip.Content = _toolTipImage;
            _toolTip.IsOpen = true;
        }

        /// <summary>
        /// Does nothing when no tooltip is open, so every key press and click can call it.
        /// </summary>
        public void HideToolTip()
        {
            if (_toolTip != null)
            {
                if (_toolTipImage != null)
                    WriteableBitmapWrapper.ClearImageSource(_toolTipImage);
                _toolTip.IsOpen = false;
                _toolTip = null;
            }
        }

        /// <summary>
        /// Enter without Shift returns before base handling and without setting Handled, so no
        /// paragraph is inserted and the key keeps routing to parent elements. Shift+Enter reaches
        /// the RichTextBox. The Delete check blocks forward deletion at the text end, which would
        /// otherwise reach into the image paragraph.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            HideToolTip();

            if (e.Key == Key.Enter && Keyboard.Modifiers != ModifierKeys.Shift)
                return;

            if (e.Key == Key.F2)
            {
                ShowToolTip();
                e.Handled = true;
                return;
            }

            if (e.Key == Key.V && Keyboard.Modifiers == ModifierKeys.Control)
            {
                pasteFromClipboard();
                e.Handled = true;
                return;
            }

            if (e.Key == Key.Insert)
            {
                _isInsertModeOn = !_isInsertModeOn;
                App.CurrentSettings.IsInsertCursorInFieldEditor = _isInsertModeOn;
                // Turning insert mode on collapses the one-character overwrite selection to its
                // start.
                if (_isInsertModeOn)
                    Selection.Select(Selection.Start, Selection.Start);
                e.Handled = true;
                return;
            }

            if (e.Key == Key.Delete && String.IsNullOrEmpty(Selection.Text) && Selection.End.CompareTo(getTextEnd()) >= 0)
                return;

            // Ctrl+Alt+G and Ctrl+Alt+H move the caret to the previous or next uncertain
            // character. Both still fall through to base handling and the overwrite step, which
            // then selects that character in overwrite mode.
            if (e.Key == Key.G && Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Alt))
                selectAdjacentUncertainCharacter(false);
            if (e.Key == Key.H && Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Alt))
                selectAdjacentUncertainCharacter(true);

            base.OnKeyDown(e);

            if (!_isInsertModeOn)
                simulateOverwriteCursor(e.Key);
        }

        /// <summary>
        /// The overwrite selection is restored on key-up as well as key-down, after the RichTextBox
        /// has moved the caret.
        /// </summary>
        protected override void OnKeyUp(KeyEventArgs e)
        {
            base.OnKeyUp(e);

            if (!_isInsertModeOn)
                simulateOverwriteCursor(e.Key);
        }

        /// <summary>
        /// After a click in overwrite mode with nothing selected, the character after the caret is
        /// selected, so the next key typed replaces it.
        /// </summary>
        protected override void OnMouseLeftButtonUp(MouseButtonEventArgs e)
        {
            HideToolTip();
            base.OnMouseLeftButtonUp(e);

            if (!_isInsertModeOn && String.IsNullOrEmpty(Selection.Text))
            {
                TextPointer nextPosition = Selection.Start.GetNextInsertionPosition(LogicalDirection.Forward);
                if (nextPosition != null)
                    Selection.Select(Selection.Start, nextPosition);
            }
        }

        /// <summary>
        /// After base insertion, text typed into a red run has taken on the red colour. It is
        /// selected back by its length and replaced with a black run, so the typed characters read
        /// back as certain.
        /// </summary>
        protected override void OnTextInput(TextCompositionEventArgs e)
        {
            // Allow only a new-line and printable characters
            if (Keyboard.Modifiers == ModifierKeys.Control
                || (e.Text.Length == 1 && (Char.GetUnicodeCategory(e.Text[0]) == System.Globalization.UnicodeCategory.Control
                                                && e.Text != "\x000D" && e.Text != "\x000A")))
                return;

            base.OnTextInput(e);

            if ((Selection.End != null) && (Selection.End.Parent is Run))
            {
                Run run = (Run)Selection.End.Parent;
                if (((SolidColorBrush)run.Foreground).Color == UncertainSymbolColor)
                {
                    Run newRun = new Run();
                    newRun.Foreground = new SolidColorBrush(CertainSymbolColor);
                    newRun.Text = e.Text;
                    Selection.Select(Selection.Start.GetPositionAtOffset(-e.Text.Length, LogicalDirection.Backward), Selection.End);
                    Selection.Insert(newRun);
                }
            }
        }

        /// <summary>
        /// Splits a paragraph into runs wherever the flag switches between Uncertain and None.
        /// Example: "abc" with flags [Uncertain, None, None] gives a red "a" and a black "bc". An
        /// empty string gives an empty paragraph, which still counts as one text block.
        /// </summary>
        private void createBlockParagraph(string text, List<SymbolProperties> flags)
        {
            Paragraph newParagraph = new Paragraph();
            if (!String.IsNullOrEmpty(text))
            {
                int startIndex = 0;
                bool isUncertainRun = (flags[0] == SymbolProperties.Uncertain);
                for (int i = 1; i <= text.Length; i++)
                {
                    if (i == text.Length          // end of text
                        || (isUncertainRun && flags[i] == SymbolProperties.None)
                        || (!isUncertainRun && flags[i] == SymbolProperties.Uncertain))
                    {
                        Run run = new Run();
                        run.Text = text.Substring(startIndex, i - startIndex);
                        run.Foreground = new SolidColorBrush(isUncertainRun ? UncertainSymbolColor : CertainSymbolColor);
                        newParagraph.Inlines.Add(run);

                        isUncertainRun = !isUncertainRun;
                        startIndex = i;
                    }
                }
            }
            Blocks.Add(newParagraph);
        }

        /// <summary>
        /// The image sits in an InlineUIContainer in its own last paragraph. getTextEnd and every
        /// Blocks.Count - 1 loop depend on it staying last.
        /// </summary>
        private void createControlForPageImage()
        {
            _blockImage = new Image();
            _blockImage.Style = App.GetXamlStyle("BlockImageStyle");

            InlineUIContainer container = new InlineUIContainer();
            container.Child = _blockImage;
            Paragraph imageParagraph = new Paragraph();
            imageParagraph.Inlines.Add(container);
            Blocks.Add(imageParagraph);
        }

        /// <summary>
        /// Only the editor with block index 0 takes focus when loaded. The crop is loaded by a
        /// timer rather than here.
        /// </summary>
        private void editorLoaded(object sender, RoutedEventArgs e)
        {
            if (_blockIndex == 0)
                focusEditorAndSetSelection();

            DispatcherTimer showBlockImageTimer = new DispatcherTimer();
            showBlockImageTimer.Interval = TimeSpan.FromMilliseconds(ShowBlockImageDelayInMilliseconds);
            showBlockImageTimer.Tick += showBlockImageTimerFired;
            showBlockImageTimer.Start();
        }

        /// <summary>
        /// Stops and unhooks the timer so it fires once. A page image the task already holds is
        /// used directly. Otherwise a LoadPageImageRequest is sent, and the crop is shown from its
        /// PageImageLoaded handler.
        /// </summary>
        private void showBlockImageTimerFired(object sender, EventArgs e)
        {
            DispatcherTimer t = sender as DispatcherTimer;
            if (t != null)
            {
                t.Stop();
                t.Tick -= showBlockImageTimerFired;
            }

            PageImage pageImage = App.CurrentTask.PageImages.GetPageImage(_blockImageRect.PageId);
            if (pageImage != null)
            {
                showBlockPageImage(pageImage);
            }
            else
            {
                LoadPageImageRequest request = new LoadPageImageRequest(_blockImageRect.PageId);
                request.PageImageLoaded += blockPageImageLoaded;
                request.DoRequest();
            }
        }

        private void blockPageImageLoaded(object sender, LoadPageImageEventArgs e)
        {
            showBlockPageImage(e.PageImage);
        }

        /// <summary>
        /// The width is set before the source, so the crop is scaled to the text width from
        /// calculateImageWidth. The page bitmap is cleared once the crop is made.
        /// </summary>
        private void showBlockPageImage(PageImage pageImage)
        {
            _blockImage.Width = calculateImageWidth();

            PageBitmap pageBitmap = new PageBitmap(pageImage);
            WriteableBitmapWrapper croppedBitmap = pageBitmap.CreateCroppedBitmap(_blockImageRect.Coordinates);
            croppedBitmap.SetAsSourceForImage(_blockImage);
            pageBitmap.Clear();
        }

        /// <summary>
        /// Takes the left edge of the last character of each text paragraph, less ImageWidthDelta,
        /// as the text width, and fits the crop to it within the zoom limits. Example with a
        /// 400-wide crop: a last character at 210 gives 200, zoom 2, width 200. One at 60 gives 50
        /// and zoom 8, clamped to 400 / 4 = 100. A text width under 10 keeps 400.
        /// </summary>
        private double calculateImageWidth()
        {
            double maxCharacterRight = 0;
            for (int i = 0; i < Blocks.Count - 1; i++)
            {
                Rect lastCharactersRect = Blocks[i].ElementEnd.GetCharacterRect(LogicalDirection.Backward);
                maxCharacterRight = Math.Max(maxCharacterRight, lastCharactersRect.Left - ImageWidthDelta);
            }

            if (maxCharacterRight < ImageWidthDelta)
                return _blockImageRect.Coordinates.Width; // no text - use the original image size

            double zoom = _blockImageRect.Coordinates.Width / maxCharacterRight;
            if (zoom < MinZoom)
                return _blockImageRect.Coordinates.Width / MinZoom;

            if (zoom > MaxZoom)
                return _blockImageRect.Coordinates.Width / MaxZoom;

            return maxCharacterRight;
        }

        /// <summary>
        /// Focuses the browser plug-in first, then the editor. The settings choose between
        /// selecting the whole content and placing a caret at the start. That caret may jump to the
        /// first uncertain character and, in overwrite mode, then selects the character after it.
        /// </summary>
        private void focusEditorAndSetSelection()
        {
            System.Windows.Browser.HtmlPage.Plugin.Focus();
            Focus();

            if (App.CurrentSettings.SelectWholeFieldText)
                Selection.Select(ContentStart, ContentEnd);
            else
            {
                Selection.Select(ContentStart, ContentStart);
                if (App.CurrentSettings.SelectFirstUncertainCharacter && !_isFirstCharacterUncertain)
                    selectAdjacentUncertainCharacter(forward: true);
                if (!_isInsertModeOn)
                    simulateOverwriteCursor(Key.Right);
            }
        }

        /// <summary>
        /// Every inline of a text paragraph is taken to be a Run, and its colour gives one flag per
        /// character.
        /// </summary>
        private void addParagraphTextToString(Paragraph paragraph, bool fieldIsConfirmed, ref string fieldText, List<SymbolProperties> fieldFlags)
        {
            foreach (Run run in paragraph.Inlines)
            {
                bool isUncertainRun = (run.Foreground as SolidColorBrush).Color == UncertainSymbolColor;
                fieldText += run.Text;
                for (int i = 0; i < run.Text.Length; i++)
                {
                    fieldFlags.Add(isUncertainRun && !fieldIsConfirmed ? SymbolProperties.Uncertain : SymbolProperties.None);
                }
            }
        }

        /// <summary>
        /// Pasted text becomes one black run, so it counts as certain. A SecurityException from the
        /// clipboard, such as when access is refused, leaves the text unchanged.
        /// </summary>
        private void pasteFromClipboard()
        {
            try
            {
                addTextToCursor(Clipboard.GetText());
            }
            catch (SecurityException)
            {
            }
        }

        private void addTextToCursor(string text)
        {
            Run run = new Run();
            run.Foreground = new SolidColorBrush(CertainSymbolColor);
            run.Text = text;
            Selection.Insert(run);
        }

        /// <summary>
        /// _isAtTextEnd is cleared first. setCaretColor sets it again after deselectBlockImage has
        /// clamped the selection.
        /// </summary>
        private void editorSelectionChanged(object sender, RoutedEventArgs e)
        {
            _isAtTextEnd = false;
            deselectBlockImage();
            setCaretColor();
        }

        /// <summary>
        /// Moves either end of the selection that lies past the text end back to it, which keeps
        /// the selection out of the image paragraph.
        /// </summary>
        private void deselectBlockImage()
        {
            TextPointer textEnd = getTextEnd();
            bool isStartBeforeEnd = textEnd.CompareTo(Selection.Start) < 0;
            bool isEndBeforeEnd = textEnd.CompareTo(Selection.End) < 0;
            if (isStartBeforeEnd || isEndBeforeEnd)
                Selection.Select(isStartBeforeEnd ? textEnd : Selection.Start, isEndBeforeEnd ? textEnd : Selection.End);
        }

        /// <summary>
        /// Last insertion position before the image paragraph, which marks the end of the editable
        /// text.
        /// </summary>
        private TextPointer getTextEnd()
        {
            TextPointer lastBlockStart = Blocks[Blocks.Count - 1].ElementStart;
            return lastBlockStart.GetNextInsertionPosition(LogicalDirection.Backward);
        }

        /// <summary>
        /// The caret is black in insert mode, or at the text end with nothing selected. Otherwise
        /// it is white.
        /// </summary>
        private void setCaretColor()
        {
            if (_isInsertModeOn || (String.IsNullOrEmpty(Selection.Text) && Selection.End.CompareTo(getTextEnd()) >= 0))
            {
                _isAtTextEnd = !_isInsertModeOn;
                CaretBrush = new SolidColorBrush(Colors.Black);
            }
            else
            {
                CaretBrush = new SolidColorBrush(Colors.White);
            }
        }

        /// <summary>
        /// Does nothing while Shift is held or text is selected. Left, when a previous position
        /// exists, selects the character before the caret. Otherwise, unless the caret is at the
        /// text end, the character after it is selected. At the text end, only Left reaches the
        /// forward branch.
        /// </summary>
        private void simulateOverwriteCursor(Key key)
        {
            if (((Keyboard.Modifiers & ModifierKeys.Shift) != ModifierKeys.Shift)
                && String.IsNullOrEmpty(Selection.Text))
            {
                TextPointer nextPosition = Selection.Start.GetNextInsertionPosition(LogicalDirection.Backward);
                if (!_isAtTextEnd && key == Key.Left && nextPosition != null)
                    Selection.Select(nextPosition, Selection.Start);
                else if (!_isAtTextEnd || key == Key.Left)
                {
                    nextPosition = Selection.Start.GetNextInsertionPosition(LogicalDirection.Forward);
                    Selection.Select(Selection.Start, nextPosition != null ? nextPosition : Selection.Start);
                }
            }
        }

        /// <summary>
        /// Walks insertion positions one at a time, selecting each character to read its
        /// foreground. On the first red one, the caret is collapsed just before it. A forward
        /// search stops at the text end, and a backward search runs until no position is left. If
        /// none is found, the caret returns, collapsed, to where the selection started.
        /// </summary>
        private void selectAdjacentUncertainCharacter(bool forward)
        {
            TextPointer initialPosition = Selection.Start;
            TextPointer textEnd = getTextEnd();
            TextPointer position = initialPosition;
            position = position.GetNextInsertionPosition(forward ? LogicalDirection.Forward : LogicalDirection.Backward);
            while (position != null && (position.CompareTo(textEnd) < 0 || !forward))
            {
                Selection.Select(position, position.GetNextInsertionPosition(LogicalDirection.Forward));
                SolidColorBrush foreground = (SolidColorBrush)Selection.GetPropertyValue(Run.ForegroundProperty);
                if (foreground.Color == UncertainSymbolColor)
                {
                    Selection.Select(position, position);
                    return;
                }
                position = position.GetNextInsertionPosition(forward ? LogicalDirection.Forward : LogicalDirection.Backward);
            }
            if (initialPosition != null)
                Selection.Select(initialPosition, initialPosition);
        }
    }
}
