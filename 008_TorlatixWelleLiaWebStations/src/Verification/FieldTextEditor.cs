/*
 * A RichTextBox that edits a DocumentTextField's text together with per-character uncertainty
 * flags. SetText turns the field's flat string, with its line and region separator characters,
 * into coloured runs (uncertain or certain colour, separators as "\r" and "\n" runs), and GetText
 * rebuilds the string and flags by reading the runs' text and colour back. Key and text input
 * handlers block edits for binary, read-only or unmodifiable data, clear the editor's redo list
 * and set HasUnsavedTextInput before an edit. Typed characters are re-coloured as certain, and
 * every content change resets the flow direction of all runs.
 */
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Ink;
using System.Windows.Browser;
using System.Security;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class FieldTextEditor : RichTextBox
    {
        /// <summary>
        /// Runs whose whole text is exactly one of these map back to LineSeparator and
        /// RegionSeparator in GetText; any other run is read as ordinary text.
        /// </summary>
        public const string TextBoxNewLine = "\r";
        public const string TextBoxNewRegion = "\n";

        /// <summary>
        /// Taken from the same "UncertainObjectColor" brush that addRun uses, so GetText and
        /// OnTextInput can recognize uncertain runs by an exact colour match.
        /// </summary>
        private static readonly Color UncertainColor =
            ((SolidColorBrush) App.GetXamlBrush("UncertainObjectColor")).Color;

        /// <summary>
        /// This class only ever sets it to true, on paste, Delete/Back and accepted text input;
        /// clearing it goes through the HasUnsavedTextInput setter.
        /// </summary>
        private bool _hasUnsavedTextInput;

        Regex rtlRegex = new Regex("[\u05BE\u05C0\u05C3\u05D0-\u05EA\u05F0-\u05F4\u061B\u061F\u0621-\u063A\u0640-\u064A\u066D-\u066F\u0671-\u06D5\u06DD\u06E5-\u06E6\u06FA-\u06FE\u0700-\u070D\u0710\u0712-\u072C\u0780-\u07A5\u07B1\u200F\uFB1D\uFB1F-\uFB28\uFB2A-\uFB36\uFB38-\uFB3C\uFB3E\uFB40-\uFB41\uFB43-\uFB44\uFB46-\uFBB1\uFBD3-\uFD3D\uFD50-\uFD8F\uFD92-\uFDC7\uFDF0-\uFDFC\uFE70-\uFE74\uFE76-\uFEFC]");

        DocumentTextField _field;

        public FieldTextEditor( DocumentTextField field )
        {
            Assertions.ArgumentNotNull(field != null);

            _field = field;
            ContentChanged += contentChanged;
            
        }

        /// <summary>
        /// One direction applies to the whole field: if any single character matches rtlRegex,
        /// every run becomes right-to-left, otherwise every run becomes left-to-right.
        /// </summary>
        private void contentChanged(object sender, ContentChangedEventArgs e)
        {
            string text;
            bool[] uncertainties;
            GetText(out text, out uncertainties);
            bool containsRtl = false;
            for (int i = 0; i < text.Length; i++)
            {
                if (rtlRegex.IsMatch(text[i].ToString()))
                {
                    containsRtl = true;
                    break;
                }
            }
            foreach (var block in Blocks)
            {
                Paragraph paragraph = block as Paragraph;
                foreach (var inline in paragraph.Inlines)
                {
                    Run run = inline as Run;
                    run.FlowDirection = containsRtl ? FlowDirection.RightToLeft : FlowDirection.LeftToRight;
                }
            }
        }

        public bool HasUnsavedTextInput
        {
            get { return _hasUnsavedTextInput; }
            set { _hasUnsavedTextInput = value; }
        }

        /// <summary>
        /// Splits text at separators and at each change of flag; for "abc" with flags [F,T,T],
        /// index 1 differs, so runs "a" (certain) and "bc" (uncertain) result.
        /// </summary>
        public void SetText(string text, bool[] uncertainties)
        {
            Blocks.Clear();
            Paragraph paragraph = new Paragraph();
            Blocks.Add(paragraph);

            // Null or empty text leaves one empty paragraph, which IsEmpty reports as empty.
            if (string.IsNullOrEmpty(text))
                return;

            int start = 0;
            // uncertainties must be at least as long as text, since indexes up to text.Length-1
            // are read.
            bool uncertain = uncertainties[0];

            for (int idx = 0; idx <= text.Length; ++idx)
            {
                // The extra pass at idx == text.Length flushes the last pending segment.
                if (idx == text.Length)
                {
                    addRun( paragraph, text.Substring( start, idx - start ), uncertain );
                }
                else if (text[idx] == DocumentTextField.LineSeparator || text[idx] == DocumentTextField.RegionSeparator)
                {
                    addRun(paragraph, text.Substring(start, idx - start), uncertain);
                    // Separator runs are always certain; for "ab" + LineSeparator + "c" the runs
                    // are "ab", "\r", "c".
                    addRun(paragraph, text[idx] == DocumentTextField.LineSeparator ? TextBoxNewLine : TextBoxNewRegion, false);

                    // A separator in the last position stops here, so no empty trailing run is
                    // added and uncertainties is not read past its end.
                    if (idx == text.Length - 1)
                        break;

                    start = idx + 1;

                    uncertain = uncertainties[start];
                }
                else if (uncertain != uncertainties[idx])
                {
                    // Flags are boolean, so any difference means the flag flipped, which is why
                    // the current state is simply negated.
                    addRun(paragraph, text.Substring(start, idx - start), uncertain);
                    start = idx;
                    uncertain = !uncertain;
                }
            }
        }

        public bool IsEmpty()
        {
            foreach (Paragraph paragraph in Blocks)
            {
                if (paragraph.Inlines.Count > 0)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Inverse of SetText: separator runs give back their separator characters with a false
        /// flag, and other runs give one flag per character from their colour.
        /// </summary>
        public void GetText(out string text, out bool[] uncertainties)
        {
            if (IsEmpty())
            {
                text = string.Empty;
                uncertainties = new bool[0];
                return;
            }

            text = string.Empty;
            List<bool> uncertaintyList = new List<bool>();

            foreach (Paragraph paragraph in Blocks)
            {
                // Paragraphs after the first are joined with LineSeparator, but only once some
                // text has been collected.
                if (text.Length > 0)
                {
                    text += DocumentTextField.LineSeparator;
                    uncertaintyList.Add(false);
                }

                foreach (Run run in paragraph.Inlines)
                {
                    // Empty runs add neither text nor flags, keeping text and flags the same
                    // length.
                    if (run.Text.Length == 0)
                        continue;

                    if (run.Text == TextBoxNewLine || run.Text == TextBoxNewRegion)
                    {
                        text += (run.Text == TextBoxNewLine ? DocumentTextField.LineSeparator : DocumentTextField.RegionSeparator);
                        uncertaintyList.Add(false);
                        continue;
                    }

                    text += run.Text;
                    bool isUncertain = (run.Foreground as SolidColorBrush).Color == UncertainColor;
                    uncertaintyList.AddRange(Enumerable.Repeat(isUncertain, run.Text.Length));
                }
            }

            uncertainties = uncertaintyList.ToArray();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            // Ctrl+Shift+L opens the lookup window only when the Tag holds a DbLookupDesc and no
            // lookup window is already open.
            if (e.Key == Key.L && Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Shift) && Tag is DbLookupDesc)
            {
                ChildWindow dbPopup = DbLookupChildWindow.Current;
                if (dbPopup == null)
                {
                    DbLookupChildWindow temp = new DbLookupChildWindow(Tag as DbLookupDesc, this);
                    temp.Show();
                }
                e.Handled = true;
                return;
            }
            else if (e.Key == Key.Enter && (Keyboard.Modifiers == ModifierKeys.None || Keyboard.Modifiers == ModifierKeys.Shift))
                return;

            // ignore Ctrl+Z, Ctrl+Y

            if ((e.Key == Key.Z && Keyboard.Modifiers == ModifierKeys.Control)
                 || (e.Key == Key.Y && Keyboard.Modifiers == ModifierKeys.Control))
                return;

            // Ctrl+V is always marked handled, so the RichTextBox's own paste never runs;
            // clipboard text goes in as one certain-coloured run that replaces the selection.
            if (e.Key == Key.V && Keyboard.Modifiers == ModifierKeys.Control)
            {
                if (_field?.ContainsBinaryData == true
                    || (_field.TemplateField != null && _field.TemplateField.IsReadOnly)
                    || !App.CanModifyDocumentData)
                {
                    e.Handled = true;
                    return;
                }
                // A SecurityException is thrown when clipboard access is denied
                try
                {
                    string data = Clipboard.GetText();
                    if (data.Length > 0)
                    {
                        // Any new edit invalidates previously undone operations, so their redo
                        // entries are dropped before the text changes.
                        App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();
                        _hasUnsavedTextInput = true;
                        Run run = new Run();
                        run.Foreground = App.GetXamlBrush("CertainObjectColor");
                        run.Text = data;
                        Selection.Insert(run);
                    }
                }
                catch (SecurityException)
                {
                }
                // A denied clipboard access ends here as a handled key with nothing inserted.
                e.Handled = true;
                return;
            }
            else if (e.Key == Key.Delete || e.Key == Key.Back)
            {
                // Deletions count as unsaved input and clear redo before the base handler removes
                // the text.
                App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();
                _hasUnsavedTextInput = true;
            }

            base.OnKeyDown(e);

            // Delete is marked handled only after the base class has processed it.
            if (e.Key == Key.Delete)
                e.Handled = true;
        }
       
        protected override void OnTextInput(TextCompositionEventArgs e)
        {
            // A single control character typed without Shift is dropped before reaching the base
            // class.
            if (Keyboard.Modifiers != ModifierKeys.Shift &&
                e.Text.Length == 1 &&
                char.GetUnicodeCategory(e.Text[0]) == UnicodeCategory.Control)
            {
                return;
            }

            if (_field?.ContainsBinaryData == true)
                return;

            if (_field.TemplateField != null && _field.TemplateField.IsReadOnly)
                return;

            if (!App.CanModifyDocumentData)
                return;

            App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();
            _hasUnsavedTextInput = true;
            base.OnTextInput(e);
            // After the base class inserts the text, the caret's run may still carry the uncertain
            // colour; the just-typed characters are then selected and replaced by a
            // certain-coloured run, so typed text never inherits uncertainty.
            if (Selection.End != null && (Selection.End.Parent as Run) != null)
            {
                Run run = (Run)Selection.End.Parent;
                if (((SolidColorBrush)run.Foreground).Color == UncertainColor)
                {
                    Selection.Select(Selection.Start.GetPositionAtOffset(-e.Text.Length, LogicalDirection.Backward),
                        Selection.End);
                    Run run2 = new Run();
                    run2.Foreground = App.GetXamlBrush("CertainObjectColor");
                    run2.Text = e.Text;
                    Selection.Insert(run2);
                }
            }
        }

        /// <summary>
        /// The colour chosen here is what GetText later reads back as the uncertainty flag.
        /// </summary>
        private void addRun( Paragraph paragraph, string text, bool isUncertain )
        {
            Run run = new Run();
            run.Text = text;
            run.Foreground = App.GetXamlBrush(isUncertain ? "UncertainObjectColor" : "CertainObjectColor");
            paragraph.Inlines.Add(run);
        }
    }
}
