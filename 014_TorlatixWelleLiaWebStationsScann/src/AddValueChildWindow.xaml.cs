/*
 * A dialog for entering a new value. Checkboxes insert or strip schema tags at the caret, and each
 * text change re-syncs those checkboxes and enables OK only for non-empty text. On OK, text
 * already contained in the constructor's item collection shows a message and keeps the dialog
 * open; otherwise the text becomes NewValue.
 */
namespace Torlatix.WelleLia.WebStations.Scanning
{
    using System;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;

    public partial class AddValueChildWindow : ChildWindow
    {
        /// <summary>
        /// Existing entries that OK checks the typed text against.
        /// </summary>
        private ItemCollection items;
        /// <summary>
        /// Stays empty unless OK accepts the text.
        /// </summary>
        private string value = "";

        // Schema elements
        private const string dateTagSuffix = "<D>";
        private const string timeTagSuffix = "<T>";
        private const string operatorTagSuffix = "<O>";
        private const string stationTagSuffix = "<S>";

        public AddValueChildWindow(ItemCollection _items)
        {
            InitializeComponent();
            this.items = _items;
            // Initialize button properties
            this.OkButton.IsEnabled = false;
        }

        public string NewValue
        {
            get
            {
                return this.value;
            }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            if (this.items.Contains(Value.Text))
            {
                new MessageBoxChildWindow(StringRes.NameAlreadyUsed, false, false).Show();
                return;
            }
            value = Value.Text;
            this.DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            // Cancel also closes with DialogResult true, so the empty NewValue is what tells the
            // caller nothing was accepted.
            value = "";
            this.DialogResult = true;
        }

        private void SchemaOperator_Click(object sender, RoutedEventArgs e)
        {
            var isChecked = SchemaOperator.IsChecked;
            updateValueTags(isChecked.HasValue && isChecked.Value, operatorTagSuffix);
        }

        private void SchemaStation_Click(object sender, RoutedEventArgs e)
        {
            var isChecked = SchemaStation.IsChecked;
            updateValueTags(isChecked.HasValue && isChecked.Value, stationTagSuffix);
        }

        private void SchemaDate_Click(object sender, RoutedEventArgs e)
        {
            var isChecked = SchemaDate.IsChecked;
            updateValueTags(isChecked.HasValue && isChecked.Value, dateTagSuffix);
        }

        private void SchemaTime_Click(object sender, RoutedEventArgs e)
        {
            var isChecked = SchemaTime.IsChecked;
            updateValueTags(isChecked.HasValue && isChecked.Value, timeTagSuffix);
        }

        /// <summary>
        /// Checking inserts the tag at the caret and moves the caret past it: "ab" with the caret
        /// at 1 and "&lt;D&gt;" gives "a&lt;D&gt;b" with the caret at 4. Unchecking removes every
        /// occurrence and moves the caret to the end. Each changed Text assignment raises
        /// Value_TextChanged.
        /// </summary>
        private void updateValueTags(bool isChecked, string tag)
        {
            string text = Value.Text;
            if (isChecked)
            {
                int pos = Value.SelectionStart;
                Value.Text = text.Insert(pos, tag);
                Value.SelectionStart = pos + tag.Length;
            }
            else
            {
                Value.Text = text.Replace(tag, "");
                Value.SelectionStart = Value.Text.Length;
            }
        }

        private void Value_TextChanged(object sender, TextChangedEventArgs e)
        {
            updateSchemaCheckmarks();
        }

        /// <summary>
        /// Checkbox states come from the text, so typing or deleting a tag by hand also checks or
        /// unchecks its box.
        /// </summary>
        private void updateSchemaCheckmarks()
        {
            string text = Value.Text;
            SchemaTime.IsChecked = text.IndexOf(timeTagSuffix) >= 0;
            SchemaDate.IsChecked = text.IndexOf(dateTagSuffix) >= 0;
            SchemaOperator.IsChecked = text.IndexOf(operatorTagSuffix) >= 0;
            SchemaStation.IsChecked = text.IndexOf(stationTagSuffix) >= 0;
            OkButton.IsEnabled = Value.Text.Length > 0;
        }
    }

}
