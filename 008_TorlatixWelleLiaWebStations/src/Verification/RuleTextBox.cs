/*
 * Renders one rule's error as a rich-text entry: an icon chosen from the rule's kind and
 * criticality, the error message, and a bracketed list of clickable links to the fields the rule
 * covers. It subscribes to the rule's ErrorChanged event and rebuilds itself whenever the error
 * changes, hiding itself when the rule has no error or the ErrorView filter excludes that rule
 * type. Field links are TextBlocks tagged with their DocumentField. Clicking a link makes that
 * field active in the document editor, and clicking elsewhere activates the rule's erroneous
 * field. Clear must be called to detach from the rule.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class RuleTextBox : RichTextBox
    {
        private RuleBase _rule;
        private ErrorView _errorView;
        /// <summary>
        /// Rebuilt on every refresh; holds the link TextBlocks currently shown, in display order.
        /// </summary>
        private List<TextBlock> _errorFields = new List<TextBlock>();

        public RuleTextBox(RuleBase rule, ErrorView errorView)
        {
            Assertions.ArgumentNotNull(rule != null);
            _rule = rule;

            Assertions.ArgumentNotNull(errorView != null);
            _errorView = errorView;

            _rule.ErrorChanged += new EventHandler(ruleErrorChanged);

            this.Style = App.GetXamlStyle("ErrorTextBoxStyle");

            this.MouseEnter += new System.Windows.Input.MouseEventHandler(mouseEntered);
            this.MouseLeave += new System.Windows.Input.MouseEventHandler(mouseLeft);
            // Passing true makes clicked run even after the RichTextBox has marked the mouse-down
            // event handled.
            this.AddHandler(RichTextBox.MouseLeftButtonDownEvent, new MouseButtonEventHandler(clicked), true);
            this.MouseLeftButtonDown += new MouseButtonEventHandler(clicked);

            this.showErrorDescription();
        }

        /// <summary>
        /// Only unsubscribes from the rule; the displayed content is left as is.
        /// </summary>
        public void Clear()
        {
            _rule.ErrorChanged -= ruleErrorChanged;
        }

        public void UpdateDescription()
        {
            showErrorDescription();
        }

        private void showErrorDescription()
        {
            // The collapsed path returns before clearing, so old blocks and links stay in place
            // but are hidden.
            if (!_rule.HasError || !isInFilter()) {
                this.Visibility = Visibility.Collapsed;
                return;
            }
        
            this.Visibility = Visibility.Visible;
            // Links and blocks are cleared before rebuilding so that repeated refreshes do not
            // append duplicates.
            _errorFields.Clear();
            this.Blocks.Clear();
            addDescriptionText();
            addLinksToRuleFields();
        }

        public List<TextBlock> ErrorFields
        {
            get
            {
                return _errorFields;
            }
        }

        /// <summary>
        /// Maps the rule type to one of the ErrorView toggles; common and merge-changes rules share
        /// ShowRuleErrors. Any other type fails the assertion and is treated as filtered out.
        /// </summary>
        private bool isInFilter()
        {
            switch (_rule.Type) {
                case RuleType.CommonRule:
                case RuleType.MergeChangesRule:
                    return _errorView.ShowRuleErrors;
                case RuleType.FormatRule:
                    return _errorView.ShowFormatErrors;
                case RuleType.KeyFieldValueMismatch:
                    return _errorView.ShowAssemblingErrors;
                case RuleType.UnmatchedRegionRule:
                    return _errorView.ShowUnmatchedErrors;
                default:
                    Assertions.OperationValid(false);
                    return false;
            }
        }

        private void addDescriptionText()
        {
            // Builds one paragraph holding the icon, an empty run at font size 18, and the
            // message. The message is italic when a server rule still needs rechecking on the
            // server.
            var paragraph = new Paragraph();
            Image errorImage = new Image();
            errorImage.Style = App.GetXamlStyle("ErrorImageStyle");
            errorImage.Source = new BitmapImage(getErrorImageUri());
            var imageContainer = new InlineUIContainer();
            imageContainer.Child = errorImage;
            paragraph.Inlines.Add(imageContainer);
            Run spaceRun = new Run();
            spaceRun.FontSize = 18;
            spaceRun.Text = string.Empty;
            paragraph.Inlines.Add(spaceRun);
            ServerRule serverRule = _rule as ServerRule;
            bool needRecheckAtServer = serverRule != null && serverRule.NeedRecheckAtServer;
            Run run = new Run();
            run.FontStyle = needRecheckAtServer ? FontStyles.Italic : FontStyles.Normal;
            run.Text = _rule.ErrorMessage;

            paragraph.Inlines.Add(run);
            this.Blocks.Add(paragraph);
            if (needRecheckAtServer) {
                addNeedRecheckParagraph();
            }
        }

        private void addNeedRecheckParagraph()
        {
            Paragraph paragraph = new Paragraph();
            Run run = new Run();
            run.Text = global::Torlatix.WelleLia.WebStations.Verification.Resources.RuleErrorStrings.NeedRecheck;
            paragraph.Inlines.Add(run);
            this.Blocks.Add(paragraph);
        }

        /// <summary>
        /// Fields are taken in the rule's order. Consecutive table fields with the same Name are
        /// collected and written as one row group; a simple field or a different table name flushes
        /// the pending group first. Example: A, then T in rows 1, 2 and 4, then B gives "(A, T[1] -
        /// T[2], T[4], B)".
        /// </summary>
        private void addLinksToRuleFields()
        {
            Paragraph paragraph = new Paragraph();
            addTextRun("(", paragraph);
            string tableFieldName = string.Empty;
            var tableFields = new List<DocumentField>();
            bool isFirst = true;
            foreach (DocumentField field in _rule.Fields) {
                if (field.Parent == null || field.Parent.TemplateField == null || field.Parent.TemplateField.Type != TemplateFieldType.Table) {
                    addLinkToTableField(tableFields, paragraph, ref isFirst, ref tableFieldName);
                    addLinkToSimpleField(field, paragraph, ref isFirst);
                } else if (field.Name != tableFieldName) {
                    // The flush resets tableFieldName to empty, which is why the new name is
                    // assigned after it.
                    addLinkToTableField(tableFields, paragraph, ref isFirst, ref tableFieldName);
                    tableFields.Add(field);
                    tableFieldName = field.Name;
                } else
                    tableFields.Add(field);
            }
            // Flushes a table group that ends the list, since the loop only flushes when a later
            // field arrives.
            addLinkToTableField(tableFields, paragraph, ref isFirst, ref tableFieldName);
            addTextRun(")", paragraph);
            this.Blocks.Add(paragraph);
        }

        private void addTextRun(string text, Paragraph fieldsParagraph)
        {
            Run run = new Run();
            run.Text = text;
            fieldsParagraph.Inlines.Add(run);
        }

        /// <summary>
        /// Writes ", " before every item except the first and clears the shared flag, so simple
        /// fields and table groups share one separator sequence.
        /// </summary>
        private void addDelimiterRun(ref bool isFirst, Paragraph fieldsParagraph)
        {
            if (!isFirst)
                addTextRun(", ", fieldsParagraph);
            isFirst = false;
        }

        private void addLinkToSimpleField(DocumentField field, Paragraph fieldsParagraph, ref bool isFirst)
        {
            addDelimiterRun(ref isFirst, fieldsParagraph);
            // Instance fields show a one-based position, so GetIndex() of 0 gives "Name[1]".
            string str = field.IsInstance
                         ? field.DisplayName + "[" + (field.GetIndex() + 1) + "]"
                         : field.DisplayName;
            addLinkWithName(field, str, fieldsParagraph);
        }

        /// <summary>
        /// Visible and hidden fields differ only in style; both are clickable and both are recorded
        /// in _errorFields.
        /// </summary>
        private void addLinkWithName(DocumentField field, string linkCaption, Paragraph fieldsParagraph)
        {
            if (field.IsVisible) {
                TextBlock textBlock = new TextBlock();
                textBlock.Style = App.GetXamlStyle("ErrorFieldStyle");
                textBlock.Text = linkCaption;
                textBlock.Tag = field;
                textBlock.MouseLeftButtonDown += errorFieldClicked;
                _errorFields.Add(textBlock);
                FieldControl.SetControlFontSize(textBlock, null, false);
                var container = new InlineUIContainer();
                container.Child = textBlock;
                fieldsParagraph.Inlines.Add(container);
            } else {
                TextBlock textBlock = new TextBlock();
                textBlock.Style = App.GetXamlStyle("ErrorHiddenFieldStyle");
                textBlock.Text = linkCaption;
                textBlock.Tag = field;
                textBlock.MouseLeftButtonDown += errorFieldClicked;
                _errorFields.Add(textBlock);
                FieldControl.SetControlFontSize(textBlock, null, false);
                var container = new InlineUIContainer();
                container.Child = textBlock;
                fieldsParagraph.Inlines.Add(container);
            }
        }

        /// <summary>
        /// Empty groups write nothing and use up no separator; the list and name are reset either
        /// way so the next group starts fresh.
        /// </summary>
        private void addLinkToTableField(List<DocumentField> fields, Paragraph fieldsParagraph, ref bool isFirst, ref string tableFieldName)
        {
            if (fields.Count > 0) {
                addDelimiterRun(ref isFirst, fieldsParagraph);
                addTableFieldRows(fields, fieldsParagraph);
            }
            fields.Clear();
            tableFieldName = string.Empty;
        }

        /// <summary>
        /// Rows merge into a range only when each field's row is exactly one above the previous; a
        /// gap or repeat starts a new interval. Rows 1, 2, 4: rows 1 and 2 merge, row 4 breaks the
        /// run and emits "T[1] - T[2], ", then the final call emits "T[4], ". The caller passes a
        /// non-empty list, since fields[0] is read unguarded.
        /// </summary>
        private void addTableFieldRows(List<DocumentField> fields, Paragraph fieldsParagraph)
        {
            int firstRowIndex = 0;
            int lastRowIndex = 0;
            int prevTableRowIndex = getTableRowIndex(fields[0]);

            for (int i = 1; i < fields.Count; i++) {
                int tableRowIndex = getTableRowIndex(fields[i]);
                if (tableRowIndex - prevTableRowIndex == 1) {
                    // lastRowIndex can simply be incremented because merged fields are adjacent in
                    // the list.
                    lastRowIndex++;
                    prevTableRowIndex++;
                } else {
                    addTableFieldRowInterval(fields[firstRowIndex], fields[lastRowIndex], fieldsParagraph);
                    firstRowIndex = i;
                    lastRowIndex = i;
                    prevTableRowIndex = tableRowIndex;
                }
            }
            addTableFieldRowInterval(fields[firstRowIndex], fields[lastRowIndex], fieldsParagraph);
            // Each interval ends with ", ", so the trailing one after the last interval is dropped
            // here.
            fieldsParagraph.Inlines.RemoveAt(fieldsParagraph.Inlines.Count - 1); // removes last separator
        }

        private int getTableRowIndex(DocumentField field)
        {
            // Yields the parent's index plus one, or 0 when the field has no parent.
            return field.Parent != null ? field.Parent.GetIndex() + 1 : 0;
        }
        
        private void addTableFieldRowInterval(DocumentField firstField, DocumentField lastField, Paragraph fieldsParagraph)
        {
            addLinkWithName(firstField, firstField.DisplayName + "[" + getTableRowIndex(firstField) + "]", fieldsParagraph);
            if (lastField != firstField) {
                addTextRun(" - ", fieldsParagraph);
                // The range end reuses the first field's display name with the last field's row
                // number.
                addLinkWithName(lastField, firstField.DisplayName + "[" + getTableRowIndex(lastField) + "]", fieldsParagraph);
            }
            addTextRun(", ", fieldsParagraph);
        }

        private void ruleErrorChanged(object sender, EventArgs e)
        {
            showErrorDescription();
        }

        /// <summary>
        /// ClientFormatRule is checked before the type tests, so it gets its own icon whatever its
        /// criticality. Rule types not matched here fall through to the rule error or warning
        /// icons.
        /// </summary>
        private Uri getErrorImageUri()
        {
            if (_rule is ClientFormatRule)
                return new Uri("../Images/FormatRule.png", UriKind.Relative);
            if (_rule.Type == RuleType.FormatRule)
                return _rule.ErrorCriticality == RuleErrorCriticality.Error ? new Uri("../Images/FormatError.png", UriKind.Relative) : new Uri("../Images/FormatWarning.png", UriKind.Relative);
            if (_rule.Type == RuleType.KeyFieldValueMismatch)
                return new Uri("../Images/AssemblingError.png", UriKind.Relative);
            if (_rule.Type == RuleType.UnmatchedRegionRule)
                return new Uri("../Images/FastRegionMatchingMode.png", UriKind.Relative);
            return _rule.ErrorCriticality == RuleErrorCriticality.Error ? new Uri("../Images/RuleError.png", UriKind.Relative) : new Uri("../Images/RuleWarning.png", UriKind.Relative);
        }

        private void mouseEntered(object sender, System.Windows.Input.MouseEventArgs e)
        {
            this.Background = App.GetXamlBrush("ActiveErrorBrush");
        }

        private void mouseLeft(object sender, System.Windows.Input.MouseEventArgs e)
        {
            this.Background = ColorTools.WhiteBrush;
        }

        private void clicked(object sender, MouseButtonEventArgs e)
        {
            // Clicks on field links are skipped so the link's own target is not overridden by the
            // rule's erroneous field.
            if (!(e.OriginalSource is TextBlock))
                App.DocumentEditor.ActiveField = _rule.ErroneousField;
        }

        private void errorFieldClicked(object sender, MouseButtonEventArgs e)
        {
            // Marks the event handled so the click is treated as a link click rather than a click
            // on the box.
            e.Handled = true;
            TextBlock textBlock = (TextBlock) sender;
            DocumentField field = (DocumentField) textBlock.Tag;
            App.DocumentEditor.ActiveField = field;
        }

    }
}
