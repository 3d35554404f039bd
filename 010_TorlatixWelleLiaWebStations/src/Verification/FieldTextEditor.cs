/*
 * A rich text box for editing one text field, where each character carries an uncertainty flag
 * that is shown by its foreground colour. SetText turns a string and its flags into coloured runs
 * inside a single paragraph, and GetText reads the runs back into the same form. Typing, pasting
 * and deleting all clear the redo history and set HasUnsavedTextInput. Text that is typed over an
 * uncertain run is rewritten as certain. After each content change, the flow of every inline is
 * switched to right-to-left if any character matches rtlRegex.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Text.RegularExpressions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class FieldTextEditor : RichTextBox
    {
        /// <summary>
        /// Read once, from the application resources, when the type is first used. GetText compares
        /// run colours against it to recover the flags.
        /// </summary>
        private static readonly Color UncertainColor = ((SolidColorBrush)App.GetXamlBrush("UncertainObjectColor")).Color;

        /// <summary>
        /// Run text that SetText writes in place of U+2028; GetText turns it back into U+2028.
        /// TextBoxNewRegion does the same for U+E019.
        /// </summary>
        public const string TextBoxNewLine = "\r";
        public const string TextBoxNewRegion = "\n";

        private DocumentTextField _field;
        /// <summary>
        /// Set to true by typing, pasting, Delete and Backspace. It is cleared only through the
        /// setter.
        /// </summary>
        private bool _hasUnsavedTextInput;
        private System.Text.RegularExpressions.Regex rtlRegex = new System.Text.RegularExpressions.Regex(@"[־׀׃א-תװ-״؛؟ء-غـ-ي٭-ٯٱ-ە۝ۥ-ۦۺ-۾܀-܍ܐܒ-ܬހ-ޥޱ‏יִײַ-ﬨשׁ-זּטּ-לּמּנּ-סּףּ-פּצּ-ﮱﯓ-ﴽﵐ-ﶏﶒ-ﷇﷰ-﷼ﹰ-ﹴﹶ-ﻼ]");


        public FieldTextEditor(DocumentTextField field)
        {
            Assertions.ArgumentNotNull(field != null);

            _field = field;

            ContentChanged += contentChanged;
        }

        private void contentChanged(object sender, ContentChangedEventArgs e)
        {
            string text;
            bool[] uncertainties;
            this.GetText(out text, out uncertainties);

            // A single matching character is enough to flip every inline in every paragraph to
            // right-to-left. Otherwise all inlines are set back to left-to-right.
            bool isRtlTextPresent = false;
            for (int i=0;i< text.Length;i++)
            {
                if (rtlRegex.IsMatch(text[i].ToString()))
                {
                    isRtlTextPresent = true;
                    break;
                }
            }

            // set flow direction
            foreach(Paragraph p in Blocks)
            {
                foreach(Inline run in p.Inlines)
                {
                    run.FlowDirection=isRtlTextPresent?FlowDirection.RightToLeft:FlowDirection.LeftToRight;
                }
            }

        }

        public bool HasUnsavedTextInput
        {
            get { return _hasUnsavedTextInput; }
            set { _hasUnsavedTextInput = value; }
        }

        /// <summary>
        /// Always leaves exactly one paragraph, even for null or empty text. The uncertainties
        /// array must be at least as long as text, because entries i and i+1 are indexed.
        /// </summary>
        public void SetText(string text, bool[] uncertainties)
        {
            Blocks.Clear();

            var paragraph = new Paragraph();

            Blocks.Add(paragraph);

            if (string.IsNullOrEmpty(text))
                return;

            int textIdx = 0;
            var isUncertain = uncertainties[0];

            for (int i = 0; i <= text.Length; i++)
            {
                if (i == text.Length)
                {
                    addRun(paragraph, text.Substring(textIdx, i - textIdx), isUncertain);
                }
                else
                    if (text[i] == '\u2028' || text[i] == '\uE019')
                    {
                        // LINE SEPARATOR
                        addRun(paragraph, text.Substring(textIdx, i - textIdx), isUncertain);
                        addRun(paragraph, text[i] == '\u2028' ? TextBoxNewLine : TextBoxNewRegion, false);

                        // When a separator is the last character, the loop stops here, so no empty
                        // trailing run is added and uncertainties[i + 1] is never read.
                        if (i == text.Length - 1)
                            break;

                        textIdx = i + 1;
                        // The flag at a separator's own position is never used. The next segment
                        // starts with the flag of the character after the separator.
                        isUncertain = uncertainties[i + 1];
                    }
                    else
                        if (isUncertain != uncertainties[i])
                        {
                            addRun(paragraph, text.Substring(textIdx, i - textIdx), isUncertain);

                            textIdx = i;
                            isUncertain = !isUncertain; 
                        }
            }
        }

        /// <summary>
        /// Every block is cast to Paragraph. The editor counts as empty when there are no blocks,
        /// or when no paragraph has any inline.
        /// </summary>
        public bool IsEmpty()
        {
            foreach (var paragraph in Blocks)
                if (((Paragraph)paragraph).Inlines.Count > 0)
                    return false;

            return true;
        }

        /// <summary>
        /// Inverse of SetText: gives one uncertainty flag per character, with separators always
        /// false. A LineBreak inline gives U+2028; other runs are assumed to have a solid color brush.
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
            var uncertainDict = new List<bool>();
            for (var i = 0; i < Blocks.Count; i++)
            {
                var paragraph = (Paragraph)Blocks[i];

                // Paragraphs after the first are joined with U+2028 flagged as certain, but only
                // once some text has already been collected.
                if (text.Length > 0)
                {
                    text += '\u2028';
                    uncertainDict.Add(false);
                }

                foreach (var run in paragraph.Inlines)
                {
                    if (run is LineBreak)
                    {
                        text += '\u2028';
                        uncertainDict.Add(false);
                        continue;
                    }

                    // Inlines that are not runs, and runs with empty text, add nothing to text or
                    // to the flags.
                    if (!(run is Run) || ((Run)run).Text.Length == 0)
                        continue;

                    if (((Run)run).Text == TextBoxNewLine || ((Run)run).Text == TextBoxNewRegion)
                    {
                        text += ((Run)run).Text == TextBoxNewLine ? '\u2028' : '\uE019';
                        uncertainDict.Add(false);
                    }
                    else
                    {
                        text += ((Run)run).Text;
                        // The foreground is cast to SolidColorBrush, and every character of the
                        // run gets the same flag.
                        var isUncertain = ((SolidColorBrush)((Run)run).Foreground).Color == UncertainColor;
                        uncertainDict.AddRange(Enumerable.Repeat(isUncertain, ((Run)run).Text.Length));
                    }
                }
            }

            uncertainties = uncertainDict.ToArray();
        }

        /// <summary>
        /// Обработчик события для нажатых клавиш. Здесь проверяются так же горячие клавиши Ctrl+Shift+L и Ctrl+V.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (e.Key == Key.L && Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Shift)
                && Tag is DbLookupDesc)
            {
                // At most one lookup window is open at a time. The key is marked handled even when
                // no window is opened.
                if (DbLookupChildWindow.Current == null)
                {
                    var wnd = new DbLookupChildWindow((DbLookupDesc)Tag, this);
                    wnd.Show();
                }
                e.Handled = true;

                return;
            }

            // A plain Enter and Ctrl+Z or Ctrl+Y return without calling the base handler, so the
            // RichTextBox never processes them. They are also not marked handled.
            if (e.Key == Key.Enter && Keyboard.Modifiers == ModifierKeys.None)
            {
                return;
            }

            if ((e.Key == Key.Z && Keyboard.Modifiers == ModifierKeys.Control)
                || (e.Key == Key.Y && Keyboard.Modifiers == ModifierKeys.Control))
            {
                return;
            }

            if (e.Key == Key.V && Keyboard.Modifiers == ModifierKeys.Control)
            {
                // Pasting is refused where typing is: binary data and read-only fields.
                if ((_field != null && _field.ContainsBinaryData) || (_field.TemplateField != null && _field.TemplateField.IsReadOnly))
                {
                    e.Handled = true;
                    return;
                }

                try
                {
                    var clipboardText = Clipboard.GetText();

                    // The clipboard text is inserted as one certain-coloured run, whatever colour
                    // the text around it has.
                    if (clipboardText.Length > 0)
                    {
                        var run = new Run();
                        run.Foreground = App.GetXamlBrush("CertainObjectColor");
                        run.Text = clipboardText;

                        App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();
                        _hasUnsavedTextInput = true;
                        this.Selection.Insert(run);
                    }
                }
                catch (System.Security.SecurityException)
                {
                    ; // принадлежность плагина к зоне Internet запрещает доступ к буферу обмена
                }

                // Ctrl+V is always marked handled, so the base paste never runs, even when the
                // clipboard is empty or access is refused.
                e.Handled = true;
                return;
            }

            // Redo is cleared and the unsaved flag is set before the base handler performs the
            // deletion.
            if (e.Key == Key.Delete || e.Key == Key.Back)
            {
                App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();
                _hasUnsavedTextInput = true;
            }

            base.OnKeyDown(e);

            // Delete is marked handled only after the base handler has processed it.
            if (e.Key == Key.Delete)
                e.Handled = true;
        }

        protected override void OnTextInput(TextCompositionEventArgs e)
        {
            // A single control character typed without Shift alone is dropped before it reaches
            // the base handler.
            if ((Keyboard.Modifiers != ModifierKeys.Shift)
                && e.Text.Length == 1
                && char.GetUnicodeCategory(e.Text[0]) == System.Globalization.UnicodeCategory.Control)
                return;

            var field = _field;

            // поле с бинарными данными текстом не редактируем
            if (field != null && field.ContainsBinaryData)
                return;

            if (_field.TemplateField!=null && _field.TemplateField.IsReadOnly)
                return;

            // Redo is cleared before the base handler inserts the text, so the typed input cannot
            // be followed by a stale redo.
            App.DocumentEditor.UndoableOperations.ClearAllOperationsForRedo();

            _hasUnsavedTextInput = true;
            base.OnTextInput(e);

            // make inserted text black (certain)
            if (Selection.End != null && Selection.End.Parent is Run)
            {
                var run = (Run)Selection.End.Parent;

                if (((SolidColorBrush)run.Foreground).Color == UncertainColor)
                {
                    // Selects back over the text just typed, by its length, and replaces it with a
                    // certain-coloured run. A grey run that gets "x" typed into it keeps its grey
                    // text and gains a certain-coloured "x".
                    Selection.Select(Selection.Start.GetPositionAtOffset(-e.Text.Length, LogicalDirection.Backward), Selection.End);
                    var newRun = new Run();
                    newRun.Foreground = App.GetXamlBrush("CertainObjectColor");
                    newRun.Text = e.Text;

                    Selection.Insert(newRun);
                }
            }
        }



        /// <summary>
        /// The brush chosen here is the one GetText later compares against UncertainColor to
        /// rebuild the flag.
        /// </summary>
        private static void addRun(Paragraph paragraph, string text, bool isUncertain)
        {
            var run = new Run();
            run.Text = text;
            run.Foreground = App.GetXamlBrush(isUncertain ? "UncertainObjectColor" : "CertainObjectColor");
            paragraph.Inlines.Add(run);
        }
    }
}
