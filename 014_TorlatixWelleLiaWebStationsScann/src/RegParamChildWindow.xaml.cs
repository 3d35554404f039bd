/*
 * Edits one registration parameter inside a list shared with the caller, or appends a new one when
 * the index is negative. On Loaded the entry is copied into the controls. OK checks the name
 * against the other entries, then writes the name, the flags and either a plain default text or a
 * value list with its selected default back into that same list, and sets WasComfirmed. In text
 * mode, checkboxes insert or strip date, time, operator and station tags, and the checkboxes are
 * resynced from the text after every edit.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using System.IO;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public partial class RegParamChildWindow : ChildWindow
    {
        /// <summary>
        /// Tells the caller whether OK stored changes. Both buttons close with DialogResult true,
        /// so this flag is the only difference between them.
        /// </summary>
        private bool wasComfirmed = false;

        private List<RegistrationParameter> regParams;
        /// <summary>
        /// -1 means a new parameter is being created; OK replaces it with the position of the
        /// appended entry.
        /// </summary>
        private int index = -1;

        /// <summary>
        /// True only between a selection change and the next mouse-up, so a click that does not
        /// change the selection can clear it.
        /// </summary>
        private bool wasSelected = false;

        string dateTagSuffix = "<D>";
        string timeTagSuffix = "<T>";
        string operatorTagSuffix = "<O>";
        string stationTagSuffix = "<S>";

        public RegParamChildWindow(List<RegistrationParameter> _regParams, int _index)
        {
            this.regParams = _regParams;
            this.index = _index;

            InitializeComponent();

            Loaded += new RoutedEventHandler(RegParamChildWindow_Loaded);
        }

        void RegParamChildWindow_Loaded(object sender, RoutedEventArgs e)
        {
            ValuesDeleteButton.IsEnabled = false;
            ValuesUpButton.IsEnabled = false;
            ValuesDownButton.IsEnabled = false;
            // fill fields
            if (index >= 0)
            {
                this.ParamName.Text = this.regParams[index].Name;
                this.Value.Text = this.regParams[index].DefValue;
                this.Required.IsChecked = this.regParams[index].Required;
                this.Readonly.IsChecked = this.regParams[index].ReadOnly;
                // A non-empty value list selects list mode (1); otherwise text mode (0) is used.
                this.ParamType.SelectedIndex = (this.regParams[index].ValueList.Count > 0 ? 1 : 0);
                foreach (string v in this.regParams[index].ValueList)
                {
                    this.ValuesList.Items.Add(v);
                }
                if (this.regParams[index].ValueList.Count>0)
                {
                    // Preselects the stored default if it matches a list entry.
                    this.ValuesList.SelectedValue = this.regParams[index].DefValue;
                }
            }
            else
            {
                // A new entry starts with OK disabled; ParamName_TextChanged enables it once a
                // name is typed.
                OkButton.IsEnabled = false;
                this.ParamType.SelectedIndex = 0;
            }
            // Cleared after the selection set above, so the first click on the preselected default
            // deselects it.
            wasSelected = false;
        }

        public bool WasComfirmed
        {
            get { return wasComfirmed; }
        }

        public List<RegistrationParameter> RegParams
        {
            get { return regParams; }
        }

        public int Index
        {
            get { return index; }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            // Names are compared exactly, case included, against every entry except the one being
            // edited. A match shows a message and leaves the dialog open.
            for (int i = 0; i < regParams.Count; i++)
            {
                if (i != index && regParams[i].Name == ParamName.Text)
                {
                    MessageBoxChildWindow messageBox = new MessageBoxChildWindow(StringRes.NameAlreadyUsed, false, false);
                    messageBox.Show();
                    return;
                }
            }
            if (index < 0)
            {
                // The new entry is appended and index is switched to it, so the shared steps below
                // and the Index property refer to it.
                regParams.Add(new RegistrationParameter(ParamName.Text, Required.IsChecked == true));
                index = regParams.Count - 1;
            }
            else
            {
                regParams[index].Name = ParamName.Text;
                regParams[index].Required = (Required.IsChecked == true);
            }

            regParams[index].ReadOnly = (Readonly.IsChecked == true);
            // The value list is rebuilt from scratch, so in text mode it ends up empty and the
            // entry opens in text mode next time.
            regParams[index].ValueList.Clear();
            if (ParamType.SelectedIndex == 0)
            {
                regParams[index].DefValue = Value.Text;
            }
            else
            {
                foreach(string v in this.ValuesList.Items)
                {
                    regParams[index].ValueList.Add(v);
                }
                regParams[index].DefValue = (ValuesList.SelectedIndex < 0 ? "" : (string)ValuesList.SelectedValue);
            }

            wasComfirmed = true;
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            wasComfirmed = false;
            DialogResult = true;
        }

        private void Type_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (this.ParamType.SelectedIndex == 1)
            {
                this.TypeTextSubitems.Visibility = System.Windows.Visibility.Collapsed;
                this.TypeListSubitems.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                this.TypeTextSubitems.Visibility = System.Windows.Visibility.Visible;
                this.TypeListSubitems.Visibility = System.Windows.Visibility.Collapsed;
            }
        }

        private void SchemaOperator_Click(object sender, RoutedEventArgs e)
        {
            updateValueTags(SchemaOperator.IsChecked == true, operatorTagSuffix);
        }

        private void SchemaStation_Click(object sender, RoutedEventArgs e)
        {
            updateValueTags(SchemaStation.IsChecked == true, stationTagSuffix);
        }

        private void SchemaDate_Click(object sender, RoutedEventArgs e)
        {
            updateValueTags(SchemaDate.IsChecked == true, dateTagSuffix);
        }

        private void SchemaTime_Click(object sender, RoutedEventArgs e)
        {
            updateValueTags(SchemaTime.IsChecked == true, timeTagSuffix);
        }

        /// <summary>
        /// Checking inserts the tag at the caret and moves the caret past it: "AB" with the caret
        /// at 1 plus "&lt;D&gt;" becomes "A&lt;D&gt;B" with the caret at 4. Unchecking removes
        /// every occurrence of the tag and puts the caret at the end.
        /// </summary>
        void updateValueTags(bool isChecked, string tag)
        {
            string text = Value.Text;
            if(isChecked)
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
        /// Each box shows whether its tag occurs anywhere in the text, so typing or deleting a tag
        /// by hand updates the boxes too.
        /// </summary>
        void updateSchemaCheckmarks()
        {
            string text = Value.Text;
            SchemaTime.IsChecked = (text.IndexOf(timeTagSuffix) >= 0);
            SchemaDate.IsChecked = (text.IndexOf(dateTagSuffix) >= 0);
            SchemaOperator.IsChecked = (text.IndexOf(operatorTagSuffix) >= 0);
            SchemaStation.IsChecked = (text.IndexOf(stationTagSuffix) >= 0);
        }

        private void ValuesList_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // This local index shadows the field. Up is disabled on the first item and Down on the
            // last; with three items and index 2 selected, only Delete and Up are enabled.
            int index = ValuesList.SelectedIndex;
            ValuesDeleteButton.IsEnabled = index >= 0;
            ValuesUpButton.IsEnabled = index > 0;
            ValuesDownButton.IsEnabled = index >= 0 && index < ValuesList.Items.Count-1;
            wasSelected = index >= 0;
        }

        private void ValuesAddButton_Click(object sender, RoutedEventArgs e)
        {
            AddValueChildWindow addValue = new AddValueChildWindow(ValuesList.Items);
            addValue.Closed += new EventHandler(addValue_Closed);
            addValue.Show();
        }

        /// <summary>
        /// An empty NewValue is ignored. Otherwise the value goes right after the selected item, or
        /// at the end when nothing is selected; with item 0 selected it lands at index 1 and
        /// becomes the selection.
        /// </summary>
        void addValue_Closed(object sender, EventArgs e)
        {
            int index = ValuesList.SelectedIndex;
            AddValueChildWindow wnd = (AddValueChildWindow)sender;
            if (wnd.NewValue.Length>0)
            {
                if (index < 0)
                {
                    index = ValuesList.Items.Count;
                }
                else
                {
                    index++;
                }
                ValuesList.Items.Insert(index,wnd.NewValue);
                ValuesList.SelectedIndex = index;
                wasSelected = false;
            }
        }

        private void ValuesUpButton_Click(object sender, RoutedEventArgs e)
        {
            int index = ValuesList.SelectedIndex;
            // This relies on the button being enabled only for an index above 0. The item is
            // removed and reinserted one place higher, and the selection follows it.
            string str = (string)ValuesList.Items[index];
            ValuesList.Items.RemoveAt(index);
            ValuesList.Items.Insert(index-1, str);
            ValuesList.SelectedIndex = index-1;
            wasSelected = false;
        }

        private void ValuesDownButton_Click(object sender, RoutedEventArgs e)
        {
            int index = ValuesList.SelectedIndex;
            string str = (string)ValuesList.Items[index];
            ValuesList.Items.RemoveAt(index);
            ValuesList.Items.Insert(index + 1, str);
            ValuesList.SelectedIndex = index + 1;
            wasSelected = false;
        }

        private void ValuesDeleteButton_Click(object sender, RoutedEventArgs e)
        {
            int index = ValuesList.SelectedIndex;
            if (index >= 0)
            {
                ValuesList.Items.RemoveAt(index);
            }
        }

        private void ValuesImportButton_Click(object sender, RoutedEventArgs e)
        {
            OpenFileDialog dlg = new OpenFileDialog();
            dlg.Filter = StringRes.SaveLogFilter;

            if (dlg.ShowDialog() == true)
            {
                // The old values are discarded only once a file is chosen; cancelling the dialog
                // keeps them.
                this.ValuesList.Items.Clear();
                using (Stream fileStream = dlg.File.OpenRead())
                {
                    // The reader detects the encoding from a byte order mark. Each non-empty line
                    // becomes one value, and a repeated line is added only once.
                    using (StreamReader reader = new StreamReader(fileStream, true))
                    {
                        string str = reader.ReadLine();
                        while (str != null)
                        {
                            if (str.Length > 0 && !this.ValuesList.Items.Contains(str))
                            {
                                this.ValuesList.Items.Add(str);
                            }
                            str = reader.ReadLine();
                        }
                    }
                }
            }
        }

        private void ParamName_TextChanged(object sender, TextChangedEventArgs e)
        {
            this.OkButton.IsEnabled = (this.ParamName.Text.Length > 0);
        }

        private void ValuesList_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            // A mouse-up without a preceding selection change means an already selected item was
            // clicked, so the click deselects it. The flag is then reset for the next click.
            if (!wasSelected && ValuesList.SelectedIndex>=0)
            {
                ValuesList.SelectedIndex = -1;
            }
            wasSelected = false;
        }
    }
}
