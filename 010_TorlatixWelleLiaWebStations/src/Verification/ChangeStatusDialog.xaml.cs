/*
 * Lets the user set a document status from three radio buttons plus a reason, then writes both
 * into two text fields as one undoable step. Before the UI is built, the template's invoice
 * settings XML is read into three StatusDescription entries at fixed positions 0, 1 and 2 for
 * Valid, Exception and Rejected. Each radio button's Tag is an index into that list, so checking a
 * button fills the reason list and decides whether free text may be typed. OK is enabled only for
 * non-blank reason text; it then builds SetText operations for both fields and registers them
 * together.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification;
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class ChangeStatusDialog : ChildWindow
    {
        /// <summary>
        /// Receives the chosen status; its current text also picks the button checked on opening.
        /// </summary>
        private DocumentTextField statusField;
        private DocumentTextField reasonField;
        /// <summary>
        /// Holds exactly three entries after initStatusDescs, in the order that findDescription and
        /// the buttons' Tag values expect.
        /// </summary>
        private List<StatusDescription> statusDescs = new List<StatusDescription>();

        /// <summary>
        /// statusButton_Checked indexes statusDescs, so the list is filled before any button can be
        /// checked.
        /// </summary>
        public ChangeStatusDialog(DocumentTextField _statusField, DocumentTextField _reasonField)
        {
            statusField = _statusField;
            reasonField = _reasonField;

            // Парсим xml-конфиг и заполняем custom reason'ы для статусов.
            initStatusDescs();

            // Initializing Silverlight control.
            InitializeComponent();
            // Выставляем текущий статус и custom reason'ы.
            if (((string)ValidButton.Content) == statusField.Text)
            {
                // Matching compares the button's displayed content with the field text; if nothing
                // matches, no button is checked and the reason list stays empty.
                ValidButton.IsChecked = true;
            }
            else if (((string)ExceptionButton.Content) == statusField.Text)
            {
                ExceptionButton.IsChecked = true;
            }
            else if (((string)RejectedButton.Content) == statusField.Text)
            {
                RejectedButton.IsChecked = true;
            }
        }
        // Парсим xml-конфиг и заполняем custom reason'ы для статусов.
        private void initStatusDescs()
        {
            // Defaults allow a custom reason and have no reasons; statuses absent from the XML
            // keep them.
            statusDescs.Add(new StatusDescription());
            statusDescs.Add(new StatusDescription());
            statusDescs.Add(new StatusDescription());

            // A null or empty settings document leaves the three defaults unchanged.
            XDocument template = App.DocumentEditor.Document.Template.InvoiceSettings;
            if (template != null)
            {
                if (template.Elements().Count() > 0)
                {
                    // XDocument.Elements() yields the root, so this walks the root's children;
                    // names are compared by LocalName, ignoring namespaces.
                    foreach (XElement node2 in template.Elements().First().Elements())
                    {
                        if (node2.Name.LocalName == "DocumentStatus")
                        {
                            foreach (XElement node4 in node2.Elements())
                            {
                                if (node4.Name.LocalName == "StatusValues")
                                {
                                    foreach (XElement statusValue in node4.Elements())
                                    {
                                        if (statusValue.Name.LocalName == "StatusValue")
                                        {
                                            // A StatusValue without a Name attribute throws here;
                                            // names other than the three known ones give null and
                                            // are skipped.
                                            string name = statusValue.Attribute("Name").Value;
                                            StatusDescription desc = findDescription(name);
                                            if (desc != null)
                                            {
                                                foreach (XElement node1 in statusValue.Elements())
                                                {
                                                    if (node1.Name.LocalName == "IsCustomReasonAllowed")
                                                    {
                                                        // Boolean.Parse accepts "true" or "false" in any
                                                        // case and throws otherwise; only the first
                                                        // IsCustomReasonAllowed child is used.
                                                        desc.IsCustomReasonAllowed = Boolean.Parse(node1.Value);
                                                        break;
                                                    }
                                                }
                                            }
                                        }
                                    }
                                }
                                if (node4.Name.LocalName == "StatusReasons")
                                {
                                    foreach (XElement statusReason in node4.Elements())
                                    {
                                        if (statusReason.Name.LocalName == "StatusReason")
                                        {
                                            // A reason counts only if it has both a StatusValue
                                            // and a Description child; with repeats, the last of
                                            // each wins. Example: StatusValue Name="Rejected" with
                                            // Description "Duplicate" adds "Duplicate" to
                                            // statusDescs[2].
                                            XElement statusValue = null;
                                            XElement description = null;
                                            foreach (XElement node3 in statusReason.Elements())
                                            {
                                                if (node3.Name.LocalName == "StatusValue")
                                                {
                                                    statusValue = node3;
                                                }
                                                else if (node3.Name.LocalName == "Description")
                                                {
                                                    description = node3;
                                                }
                                            }
                                            if (statusValue != null && description != null)
                                            {
                                                string name = statusValue.Attribute("Name").Value;
                                                StatusDescription desc = findDescription(name);
                                                if (desc != null)
                                                {
                                                    // Reasons keep XML order, and duplicates are kept.
                                                    desc.Reasons.Add(description.Value);
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                            // Only the first DocumentStatus element is read.
                            break; // DocumentStatus.
                        }
                    }
                }
            }
        }

        // Находим описание статуса.
        private StatusDescription findDescription(string name)
        {
            // Exact, case-sensitive comparison; "valid" would return null.
            if (name == "Valid")
            {
                return statusDescs[0];
            }
            else if (name == "Exception")
            {
                return statusDescs[1];
            }
            else if (name == "Rejected")
            {
                return statusDescs[2];
            }
            return null;
        }

        private void reasonChanged(object sender, TextChangedEventArgs e)
        {
            // For a status whose box is read-only, text can only come from a list selection, so OK
            // stays disabled until one is picked.
            OkButton.IsEnabled = !String.IsNullOrWhiteSpace(ReasonBox.Text);
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            List<IUndoableOperation> operations = new List<IUndoableOperation>();
            // If no button is checked, the status field is set to an empty string.
            string status = "";
            if (ValidButton.IsChecked == true)
            {
                status = (string)ValidButton.Content;
            }
            else if (ExceptionButton.IsChecked == true)
            {
                status = (string)ExceptionButton.Content;
            }
            else if (RejectedButton.IsChecked == true)
            {
                status = (string)RejectedButton.Content;
            }
            IUndoableOperation oper;
            // SetText takes one flag per character of the new text; every flag here is false.
            bool[] deleted = new bool[status.Length];
            for (int ind = 0; ind < deleted.Length; ind++) deleted[ind] = false;
            oper = statusField.SetText(status, deleted, true, false);
            // A null result is skipped, so only returned operations are grouped.
            if (oper != null) operations.Add(oper);

            string reason = ReasonBox.Text;

            deleted = new bool[reason.Length];
            for (int ind = 0; ind < deleted.Length; ind++) deleted[ind] = false;
            oper = reasonField.SetText(reason, deleted, true, false);
            if (oper != null) operations.Add(oper);

            if (operations.Count > 0)
            {
                // Both changes are registered as a single UndoableOperationGroup entry, and
                // nothing is registered when both calls return null.
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
            }

            // Setting DialogResult closes the ChildWindow.
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }

        private void statusButton_Checked(object sender, RoutedEventArgs e)
        {
            // Tag must parse to 0, 1 or 2, matching the order in statusDescs.
            int ind = int.Parse((string)((RadioButton)sender).Tag);
            // Clearing the text triggers reasonChanged, which disables OK until a new reason is
            // given.
            ReasonBox.Text = "";
            // When custom reasons are not allowed, the text can only be filled from ReasonsList.
            ReasonBox.IsReadOnly = !statusDescs[ind].IsCustomReasonAllowed;

            ReasonsList.Items.Clear();
            foreach (string reason in statusDescs[ind].Reasons)
            {
                ListBoxItem item = new ListBoxItem();
                item.Content = reason;
                ReasonsList.Items.Add(item);
            }
        }

        private void reasonsList_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Clearing the items when another status is chosen leaves no selection, so null is
            // skipped here.
            if (ReasonsList.SelectedItem != null)
            {
                ReasonBox.Text = (string)((ListBoxItem)ReasonsList.SelectedItem).Content;
            }
        }
    }

    // Описание статуса.
    class StatusDescription
    {
        public StatusDescription() { }

        /// <summary>
        /// Defaults to true, so a status without IsCustomReasonAllowed in the XML allows free text.
        /// </summary>
        public bool IsCustomReasonAllowed = true; // Разрешен ли Custom Reason.
        public List<string> Reasons = new List<string>(); // Возможные Reason'ы.
    }
}
