/*
 * Handles the field view's events and database lookup wiring. Controls are built recursively from
 * the document's fields and registered in _fieldControls, which AddLookupToGroup then searches to
 * map database-check rule fields onto text controls. The resulting descriptors are stored per
 * group and per group-and-rule. The buttons' Tag values select among them when opening a lookup or
 * saving changes. A purchase-order detail request runs one query at a time: a request made while
 * another is in flight is replayed when the first completes. The text size setting is stepped with
 * Ctrl and the mouse wheel and applied to the whole control tree.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Globalization;
    using System.Linq;
    using System.ServiceModel;
    using System.ServiceModel.Channels;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Input;
    using System.Windows.Media.Animation;
    using System.Xml.Linq;
    using DbCache;
    using Extensions;
    using GroupDesc = System.Tuple<DocumentField, System.Type[], string[]>;
    using Resources;

    public partial class FieldView : UserControl
    {
        #region fields

        /// <summary>
        /// Gives the font size for each text size level, from 20 for Largest down to 10 for
        /// Smallest.
        /// </summary>
        public static readonly Dictionary<ObjectSize, int> FieldTextSizeFontMapping = new Dictionary<ObjectSize, int> { { ObjectSize.Largest, 20 }, { ObjectSize.Larger, 16 }, { ObjectSize.Medium, 12 }, { ObjectSize.Smaller, 11 }, { ObjectSize.Smallest, 10 } };
        /// <summary>
        /// This map is static, so it is shared by every FieldView instance. Entries are added for
        /// controls laid out from XML, and Dictionary.Add throws if the same element is added
        /// twice.
        /// </summary>
        public static Dictionary<FrameworkElement, ControlFontDesc> ControlFontMapping = new Dictionary<FrameworkElement, ControlFontDesc>();

        #endregion

        private void valueTextBox_ContentChanged(object sender, ContentChangedEventArgs e)
        {
            FieldTextEditor txt = (FieldTextEditor)sender;

            string text;
            bool[] charsValidity;
            txt.GetText(out text, out charsValidity);
            // Enables the training check only while the editor holds some text.
            App.DocumentEditor.UpdateTrainingCheck(text.Length > 0);
        }

        private void statusChangeButton_Click(object sender, RoutedEventArgs e)
        {
            // The button's Tag is the group field, and its "Status" and "Reason" children are both
            // expected to be text fields.
            ChangeStatusDialog dlg = new ChangeStatusDialog((DocumentTextField)findFieldByName((DocumentField)((Button)sender).Tag, "Status"), (DocumentTextField)findFieldByName((DocumentField)((Button)sender).Tag, "Reason"));
            dlg.Show();
        }

        /// <summary>
        /// Used as a dictionary key. Default struct equality compares both fields, so a key matches
        /// only the same group with the same rule name.
        /// </summary>
        private struct GroupWithRuleName
        {
            private readonly DocumentField Group;
            private readonly string RuleName;

            public GroupWithRuleName(DocumentField group, string ruleName)
            {
                Group = group;
                RuleName = ruleName;
            }
        };

        /// <summary>
        /// Only one lookup window may be open at a time. A Tag that is neither a GroupWithRuleName
        /// nor a DocumentField fails the cast. If no descriptor has been registered, nothing opens.
        /// </summary>
        private void dbLookupButton_Click(object sender, RoutedEventArgs e)
        {
            if (DbLookupChildWindow.Current != null)
            {
                return;
            }

            DbLookupDesc desc = null;
            if (((Button)sender).Tag is GroupWithRuleName)
            {
                GroupWithRuleName groupWithRuleName = (GroupWithRuleName)((Button)sender).Tag;
                if (_groupRuleNameLookups.ContainsKey(groupWithRuleName))
                {
                    desc = _groupRuleNameLookups[groupWithRuleName];
                }
            }
            else
            {
                DocumentField group = (DocumentField)((Button)sender).Tag;
                if (_groupLookups.ContainsKey(group))
                {
                    desc = _groupLookups[group];
                }
            }

            if (desc != null)
            {
                DbLookupChildWindow dlg = new DbLookupChildWindow(desc, null);
                dlg.Show();
            }
        }

        /// <summary>
        /// Before prompting, the Id column is skipped, CountryCode must be non-empty, and at least
        /// one other column must have text. For example, CountryCode "DE" with City "X" passes. An
        /// empty CountryCode shows the country message even when the other fields are empty as
        /// well.
        /// </summary>
        private void dbSaveChangesButton_Click(object sender, RoutedEventArgs e)
        {
            DbLookupDesc desc = null;
            if (((Button)sender).Tag is GroupWithRuleName)
            {
                GroupWithRuleName groupWithRuleName = (GroupWithRuleName)((Button)sender).Tag;
                if (_groupRuleNameLookups.ContainsKey(groupWithRuleName))
                {
                    desc = _groupRuleNameLookups[groupWithRuleName];
                }
            }
            else
            {
                DocumentField group = (DocumentField)((Button)sender).Tag;
                if (_groupLookups.ContainsKey(group))
                {
                    desc = _groupLookups[group];
                }
            }

            if (desc == null)
            {
                return;
            }

            bool countryFilled = false;
            bool otherFilled = false;
            string warning = "";
            foreach (FieldMappingDesc fieldDesc in desc.Fields)
            {
                if (fieldDesc.DbColumn == "Id") continue;
                string text;
                bool[] charsValidity;
                fieldDesc.Field.ValueTextBox.GetText(out text, out charsValidity);

                if (fieldDesc.DbColumn == "CountryCode")
                {
                    countryFilled = text.Length > 0;
                }
                else if (text.Length > 0)
                {
                    otherFilled = true;
                }

                // The warning is the error message of the first single-field server rule found on
                // a data field. Once it is set, no further fields are searched for it.
                if (warning.Length == 0 && fieldDesc.Field.Field is DocumentDataField)
                {
                    var dataField = (DocumentDataField)fieldDesc.Field.Field;
                    foreach (RuleBase rule in dataField.Rules)
                    {
                        if (rule is ServerRule && rule.Fields.Count() == 1)
                        {
                            warning = rule.ErrorMessage;
                            break;
                        }
                    }
                }
            }

            if (!countryFilled || !otherFilled)
            {
                InformationChildWindow infDlg = new InformationChildWindow(!countryFilled ? StrRes.DBSaveErrorCountryEmpty : StrRes.DBSaveErrorFieldsEmpty);
                infDlg.Show();
                return;
            }

            YesNoWindow dlg = new YesNoWindow((warning.Length == 0 ? StrRes.DBSavePrompt : string.Format(StrRes.DBSavePromptWarning, warning)), DialogButton.Yes);
            dlg.Closed += new EventHandler(dbSaveChangesPromptClosed);
            // The descriptor travels in the dialog's Tag so the close handler can save it.
            dlg.Tag = desc;
            dlg.Show();
        }

        private void dbSaveChangesPromptClosed(object sender, EventArgs e)
        {
            YesNoWindow dlg = (YesNoWindow)sender;
            // Changes are saved only when the user chooses Yes; any other close does nothing.
            if (dlg.UserChoice == DialogButton.Yes)
            {
                DbLookupChildWindow.SaveChanges((DbLookupDesc)dlg.Tag);
            }
        }

        private void poDetailButton_Click(object sender, RoutedEventArgs e)
        {
            // The grid is cleared first, so an empty PO number leaves it blank without a query.
            App.DocumentEditor.POItemsGrid.ItemsSource = null;

            DocumentField field = (DocumentField)((Button)sender).Tag;
            FieldControl parentControl = _fieldControls[field];
            // The PO instance's first child must be the text control that holds the PO number, as
            // addDetailButtonToPO arranged it.
            Assertions.ArgumentValid(parentControl.Children.Count >= 1, "parentControl.Children.Count < 1");
            Assertions.ArgumentValid(parentControl.Children[0] is TextFieldControl, "parentControl.Children[0] is not TextFieldControl");
            TextFieldControl poNumberFieldControl = (TextFieldControl)parentControl.Children[0];
            App.DocumentEditor.ActiveField = poNumberFieldControl.Field;
            searchedPONumber = "";
            bool[] charsValidity;
            poNumberFieldControl.ValueTextBox.GetText(out searchedPONumber, out charsValidity);
            searchedPONumber = searchedPONumber.Trim();
            if (searchedPONumber.Length > 0)
            {
                updatePOList();
            }
        }

        /// <summary>
        /// A non-null proxy means a query is still running. Here only a flag is set, and the
        /// completion handler repeats the query with the latest searchedPONumber.
        /// </summary>
        private void updatePOList()
        {
            if (poDetailProxy != null)
            {
                needUpdatePOList = true;
                return;
            }

            // The endpoint configuration is chosen by the application server's scheme. Its address
            // is then replaced with the DB cache service URI.
            if (App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
            {
                poDetailProxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsDbCacheEndpoint");
            }
            else
            {
                poDetailProxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpDbCacheEndpoint");
            }

            poDetailProxy.Endpoint.Address = new EndpointAddress(App.GeneralInformation.DbCacheServiceUri);

            var searchPairs = new searchPairs();
            searchPairs.Add(new SearchPair());
            searchPairs.Last().FieldName = "PONumber";
            searchPairs.Last().FieldValue = searchedPONumber;

            // The scope binds OperationContext.Current to this channel, so the Authorization
            // header added below goes out with this call.
            using (new OperationContextScope(poDetailProxy.InnerChannel))
            {
                // A session cookie is preferred, set for the DB cache service's scheme and host.
                // Basic credentials are used only when no cookie value exists and a password is
                // known. Otherwise no authentication is attached.
                string ticket = App.GeneralInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
                if (!string.IsNullOrEmpty(ticket))
                {
                    poDetailProxy.CookieContainer = new System.Net.CookieContainer();
                    poDetailProxy.CookieContainer.SetCookies(new Uri(App.GeneralInformation.DbCacheServiceUri.Scheme + Uri.SchemeDelimiter + App.GeneralInformation.DbCacheServiceUri.Host), (App.TicketCookieName + "=" + ticket));
                }
                else if (App.GeneralInformation.UserPassword.Length > 0)
                {
                    HttpRequestMessageProperty httpRequestProperty = new HttpRequestMessageProperty();
                    OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, httpRequestProperty);
                    // The credentials are the login, a separator and the password, encoded as
                    // UTF-8 and then Base64.
                    byte[] rgbText = System.Text.Encoding.UTF8.GetBytes(App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator + App.GeneralInformation.UserPassword);
                    string encoded = Convert.ToBase64String(rgbText);
                    httpRequestProperty.Headers[System.Net.HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + encoded;
                }

                // A handler is attached for each request, and the completion handler detaches it
                // again, so results are not handled twice.
                poDetailProxy.SimpleSelectCompleted += new EventHandler<SimpleSelectCompletedEventArgs>(poDetailProxy_SimpleSelectCompleted);

                poDetailProxy.SimpleSelectAsync(App.GeneralInformation.ProjectId, _document.Template.IdForDBCaches, _document.Template.VersionForDBCaches, "PurchaseOrdersItems", searchPairs, 0);
            }
        }

        void poDetailProxy_SimpleSelectCompleted(object sender, SimpleSelectCompletedEventArgs e)
        {
            // The proxy is detached and cleared before anything else, so that updatePOList can
            // start a fresh request.
            poDetailProxy.SimpleSelectCompleted -= new EventHandler<SimpleSelectCompletedEventArgs>(poDetailProxy_SimpleSelectCompleted);
            poDetailProxy = null;

            // When a newer search was queued, this result is dropped and the query is rerun.
            if (needUpdatePOList)
            {
                needUpdatePOList = false;
                updatePOList();
                return;
            }

            if (e.Error != null)
            {
                App.DocumentEditor.ClosePOItems();
                MessageBox.Show(e.Error.Message);
                return;
            }

            // Each row fills a new POItem. The item joins the list when its PONumber field equals
            // the searched number, and fields that come after it still land on the same object.
            // Rows for other numbers are dropped, and null values become empty strings.
            ObservableCollection<POItem> items = new ObservableCollection<POItem>();
            if (e.Result != null)
            {
                foreach (SimpleResultRow row in e.Result)
                {
                    if (row.Fields != null)
                    {
                        POItem item = new POItem(searchedPONumber);
                        foreach (SimpleResultField field in row.Fields)
                        {
                            if (field.FieldName == "PONumber" && field.FieldValue == searchedPONumber)
                            {
                                items.Add(item);
                            }
                            else if (field.FieldName == "ItemId") item.ItemId = field.FieldValue ?? "";
                            else if (field.FieldName == "Article") item.Article = field.FieldValue ?? "";
                            else if (field.FieldName == "Description") item.Description = field.FieldValue ?? "";
                            else if (field.FieldName == "Quantity") item.Quantity = field.FieldValue ?? "";
                            else if (field.FieldName == "UnitPrice") item.UnitPrice = field.FieldValue ?? "";
                            else if (field.FieldName == "Discount") item.Discount = field.FieldValue ?? "";
                            else if (field.FieldName == "TaxSum") item.TaxSum = field.FieldValue ?? "";
                            else if (field.FieldName == "TotalPriceNetto") item.TotalPriceNetto = field.FieldValue ?? "";
                            else if (field.FieldName == "TotalPriceBrutto") item.TotalPriceBrutto = field.FieldValue ?? "";
                            else if (field.FieldName == "BUId") item.BUId = field.FieldValue ?? "";
                        }
                    }
                }
            }

            if (items.Count == 0)
            {
                App.DocumentEditor.ClosePOItems();
                MessageBox.Show(string.Format(StrRes.PONumberNotFound, searchedPONumber));
                return;
            }

            // Sums the net totals parsed with the invariant culture, and values that do not parse
            // add nothing. For example, "10.5" and "4.5" give 15. "1,5" fails, because
            // NumberStyles.Float does not allow thousands separators.
            double totalItemQty = 0;
            {
                double parsedValue;
                foreach (POItem item in items)
                {
                    parsedValue = 0;
                    if (double.TryParse(item.TotalPriceNetto, NumberStyles.Float, CultureInfo.InvariantCulture, out parsedValue))
                    {
                        totalItemQty += parsedValue;
                    }
                }
            }

            App.DocumentEditor.POItemsTitleText.Text = StrRes.POItemsTitlePrefix + string.Format(StrRes.POItemsTitleSuffix, totalItemQty);
            App.DocumentEditor.POItemsGrid.ItemsSource = items;
            App.DocumentEditor.OpenPOItems();
        }

        public FieldControl CreateInstanceControl(DocumentField instance, FieldControl parent)
        {
            // The new instance's lookups are registered right after its controls exist, because
            // AddLookupToGroup only maps fields that are already in _fieldControls.
            var result = createChildControl(instance, parent);
            AddLookupToGroup(instance);

            // The Details button is added only without an XML layout, in an invoice section, when
            // the parent field is named "Purchase Order".
            if (result.XmlLayout == null && ((TemplateSection)instance.Section.TemplateField).IsInvoice
                && instance.Parent.Name == "Purchase Order")
            {
                addDetailButtonToPO(result);
            }

            return result;
        }

        public void AddLookupToGroup(DocumentField group)
        {
            // A group that already has a default descriptor is skipped, which also prevents
            // duplicate keys in _groupRuleNameLookups.
            if (_groupLookups.ContainsKey(group)) return;
            DbLookupDesc defaultDesc = null;
            if (group.TemplateField is TemplateGroup)
            {
                var dbRules = ((TemplateGroup)group.TemplateField).Rules;
                // The typed foreach casts each rule to DatabaseCheckRule, so a rule of another
                // type fails the cast.
                foreach (DatabaseCheckRule rule in dbRules)
                {
                    List<FieldMappingDesc> fields = new List<FieldMappingDesc>();
                    bool hasNameField = false;
                    string firstColumn = "";
                    bool hasPrimary = false;
                    bool primaryFilled = false;
                    foreach (DatabaseCheckRuleField ruleField in rule.Fields)
                    {
                        DocumentField field = findFieldByFullName(ruleField.Field, group);

                        // Rule fields that are not found, have no control yet, or are not text
                        // controls are left out of the mapping.
                        if (field != null && _fieldControls.ContainsKey(field))
                        {
                            FieldControl control = _fieldControls[field];
                            if (!(control is TextFieldControl)) continue;

                            // Fields from other groups are labelled with their parent's name, for
                            // example "Address\City".
                            string labelText = field.Parent == group ? control.FieldDisplayName : field.Parent.DisplayName + @"\" + control.FieldDisplayName;
                            fields.Add(new FieldMappingDesc(labelText, ruleField.Column, (TextFieldControl)control));
                            if (field.Parent == group)
                            {
                                if (field.Name == "Name")
                                {
                                    hasNameField = true;
                                }

                                if (string.IsNullOrEmpty(firstColumn))
                                {
                                    firstColumn = ruleField.Column;
                                }
                            }

                            string text;
                            bool[] charsValidity;
                            ((TextFieldControl)control).ValueTextBox.GetText(out text, out charsValidity);

                            // When the rule has a primary, its first field is the primary one.
                            // primaryFilled records whether that field already has text.
                            if (rule.HasPrimary && ruleField == rule.Fields.First())
                            {
                                hasPrimary = true;
                                primaryFilled = text.Length > 0;
                            }
                        }
                    }

                    if (fields.Count > 0)
                    {
                        // The display column is "Name" when the group has its own Name field.
                        // Otherwise it is the first column mapped from the group's own fields.
                        DbLookupDesc dbLookupDesc = new DbLookupDesc(rule.DataSourceName, fields, hasNameField ? "Name" : firstColumn, hasPrimary);
                        foreach (FieldMappingDesc fieldDesc in fields)
                        {
                            // A text box keeps the first descriptor that claims it, and only the
                            // group's own fields are claimed. They become read-only when the
                            // primary value is already filled.
                            if (fieldDesc.Field.Field.Parent == group && fieldDesc.Field.ValueTextBox.Tag == null)
                            {
                                fieldDesc.Field.ValueTextBox.Tag = dbLookupDesc;
                                if (primaryFilled)
                                {
                                    fieldDesc.Field.SetReadOnly(true);
                                }
                            }
                        }


                        // The first rule with mapped fields becomes the group's default
                        // descriptor, which the plain lookup and save buttons use.
                        if (defaultDesc == null) defaultDesc = dbLookupDesc;

                        _groupRuleNameLookups.Add(new GroupWithRuleName(group, rule.Name), dbLookupDesc);
                    }
                }
            }

            if (defaultDesc != null)
            {
                _groupLookups.Add(group, defaultDesc);
            }
        }

        private void addDetailButtonToPO(FieldControl poInstanceControl)
        {
            // The PO instance must start with two text controls, and the button goes into the
            // first one's value panel.
            Assertions.ArgumentValid(poInstanceControl.Children.Count >= 2, "poInstanceControl.Children.Count < 2");
            Assertions.ArgumentValid(poInstanceControl.Children[0] is TextFieldControl && poInstanceControl.Children[1] is TextFieldControl, "poInstanceControl.Childrens not is TextFieldControl");

            Button poDetailButton = new Button();

            poDetailButton.Content = "Details...";
            poDetailButton.Style = App.GetXamlStyle("SuggestButtonStyle");
            poDetailButton.Padding = new Thickness(6, 3, 6, 2);
            poDetailButton.Click += new RoutedEventHandler(poDetailButton_Click);
            poDetailButton.FontSize = 12;
            poDetailButton.Margin = new Thickness(5, 0, 0, 0);
            // poDetailButton_Click reads this Tag back to find the PO instance.
            poDetailButton.Tag = poInstanceControl.Field;

            var fieldControl = (TextFieldControl)poInstanceControl.Children[0];
            fieldControl.ValuePanel.Children.Add(poDetailButton);
        }

        public static void AddLookupToLIRow(List<FieldControl> liControls, DocumentField liField, FieldView view = null)
        {
            // Without a view argument, the editor's field view is used; if that is null as well,
            // nothing happens.
            if (view == null)
            {
                view = App.DocumentEditor.FieldViewControl;
            }

            if (view != null)
            {
                // Without a form layout, the row is processed only when its field is named
                // "LineItems" or its section is an invoice, and every control must then be a table
                // cell.
                if (view._document.Template.FormLayoutXml == null)
                {
                    if (liField.Name != "LineItems" && !((TemplateSection)liField.Section.TemplateField).IsInvoice)
                    {
                        return;
                    }

                    foreach (var control in liControls)
                    {
                        Assertions.ArgumentValid(control is TableCellControl, "liControls not is TableCellControl");
                    }
                }

                view.AddLookupToGroup(liField);
            }
        }

        /// <summary>
        /// Returns the first control whose field has the given name. If none matches, the assertion
        /// is raised with the missing name, followed by null.
        /// </summary>
        private static FieldControl findByName(List<FieldControl> controls, string name)
        {
            foreach (FieldControl control in controls)
            {
                if (control.Field.Name == name)
                {
                    return control;
                }
            }

            Assertions.ArgumentValid(false, "must have " + name);
            return null;
        }

        private void createChildControls(DocumentField parentField, FieldControl parent)
        {
            // Non-root groups that are not instance groups are built from an XML layout when they
            // have one themselves or their parent instance group control has one. After that,
            // their lookups are registered and the per-descendant build is skipped.
            if (!(parentField is DocumentRoot) && parent is GroupControl && parentField.TemplateField.Type != TemplateFieldType.InstanceGroup)
            {
                if (parent.XmlLayout != null)
                {
                    parent.ChildGrid.Style = App.GetXamlStyle("ChildGridZeroMarginStyle");
                    createChildControlsForSubForm(parentField, parent, parent.XmlLayout);

                    AddLookupToGroup(parentField);
                    return;
                }
                else if (parentField.Parent.TemplateField.Type == TemplateFieldType.InstanceGroup
                    && parent.Parent.XmlLayout != null)
                {
                    parent.ChildGrid.Style = App.GetXamlStyle("ChildGridZeroMarginStyle");
                    createChildControlsForSubForm(parentField, parent, parent.Parent.XmlLayout);

                    AddLookupToGroup(parentField);
                    return;
                }
            }

            foreach (DocumentField field in parentField.Descendants)
            {
                createChildControl(field, parent);
            }
        }

        private FieldControl createChildControl(DocumentField field, FieldControl parent)
        {
            // Hidden fields get no control and are not registered, so later lookups skip them.
            if (!field.IsVisible)
            {
                return null;
            }

            FieldControl control = null;

            switch (field.TemplateField.Type)
            {
                case TemplateFieldType.Text:
                case TemplateFieldType.Numeric:
                case TemplateFieldType.Currency:
                case TemplateFieldType.DateTime:
                    if (field.Parent.TemplateField.Type == TemplateFieldType.InstanceGroup
                        && parent.XmlLayout != null)
                    {
                        // A positive layout width gains 2, so 100 becomes 102, while 0 stays 0.
                        var width = getLayoutItemWidth(parent.XmlLayout);
                        if (width > 0) width += 2;
                        control = new TextFieldControl(field, parent, false, null, width, false, _document, true);
                        ControlFontMapping.Add(((TextFieldControl)control).ValueTextBox, getFontDesc(parent.XmlLayout, false));
                    }
                    else
                    {
                        control = new TextFieldControl(field, parent, false, null);
                    }
                    break;
                case TemplateFieldType.InstanceGroup:
                case TemplateFieldType.Group:
                case TemplateFieldType.Section:
                    TemplateInstanceGroup tig = field.TemplateField as TemplateInstanceGroup;
                    if (tig != null)
                    {
                        if (tig.InstanceTemplateField.Type == TemplateFieldType.Table ||
                        (tig.InstanceTemplateField.Type == TemplateFieldType.Group && ((TemplateGroup)tig.InstanceTemplateField).ShowAsTable))
                        {
                            control = new TableControl(field, parent, false);
                            createTableCells(field, control as TableControl);
                            break;
                        }
                    }

                    // Group controls are registered before their children are built and return
                    // early here. This keeps the shared Add at the end from adding the same key a
                    // second time, which would throw.
                    control = new GroupControl(field, parent, false);
                    _fieldControls.Add(field, control);
                    createChildControls(field, control);
                    return control;
                case TemplateFieldType.Table:
                    control = new TableControl(field, parent, false);
                    createTableCells(field, control as TableControl);
                    break;
                case TemplateFieldType.CheckmarkGroup:
                    if (field.Parent.TemplateField.Type == TemplateFieldType.InstanceGroup
                        && parent.XmlLayout != null)
                    {
                        control = new CheckmarkGroupControl(field, parent, false, false, getLayoutItemWidth(parent.XmlLayout));
                        ControlFontMapping.Add(((CheckmarkGroupControl)control).ValueComboBox, getFontDesc(parent.XmlLayout, false));
                    }
                    else
                    {
                        control = new CheckmarkGroupControl(field, parent, false);
                    }
                    break;
                case TemplateFieldType.Checkmark:
                    control = new CheckmarkControl(field, parent, false);
                    break;
                case TemplateFieldType.Picture:
                    control = new PictureControl(field, parent, _document, false);
                    break;
                default:
                    Assertions.OperationValid(false);
                    break;
            }

            _fieldControls.Add(field, control);
            return control;
        }

        private void createTableCells(DocumentField table, TableControl tableControl)
        {
            // Adding or deleting rows rebuilds the document's previous and next field links.
            table.DescendantAdded += updatePreviousAndNextFields;
            table.DescendantDeleted += updatePreviousAndNextFields;

            // Rows are counted from 1, so the first row is passed as row index 1 and fetched with
            // GetDescendant(0).
            int rowCounter = 1;
            foreach (DocumentField row in table.Descendants)
            {
                var rowDef = new RowDefinition();
                rowDef.Height = GridLength.Auto;
                tableControl.AddRowDefition(rowDef);

                int columnIndex = 0;
                var liControls = new List<FieldControl>();
                foreach (DocumentField cell in row.Descendants)
                {
                    var cellControl = CreateTableCell(cell, rowCounter, columnIndex, tableControl, false);
                    if (cellControl != null)
                    {
                        liControls.Add(cellControl);
                    }
                    // The column index advances for hidden cells too, keeping each cell in its
                    // template column.
                    columnIndex++;
                }

                // Lookups are registered per row field, after all of the row's cell controls
                // exist.
                AddLookupToLIRow(liControls, table.GetDescendant(rowCounter - 1), this);

                rowCounter++;
            }
        }

        public FieldControl CreateTableCell(DocumentField cell, int rowIndex, int cellIndex, TableControl tableControl, bool addToGrid)
        {
            // Hidden cells get no control, and null is returned.
            if (!cell.IsVisible)
            {
                return null;
            }

            FieldControl control = null;

            switch (cell.TemplateField.Type)
            {
                case TemplateFieldType.Text:
                case TemplateFieldType.Numeric:
                case TemplateFieldType.Currency:
                case TemplateFieldType.DateTime:
                    control = new TableCellControl(cell, cellIndex, tableControl, rowIndex, _document);
                    break;
                case TemplateFieldType.Checkmark:
                    control = new TableCheckmarkControl(cell, cellIndex, tableControl, rowIndex);
                    break;
                case TemplateFieldType.CheckmarkGroup:
                    control = new TableCheckmarkGroupControl(cell, cellIndex, tableControl, rowIndex);
                    break;
                case TemplateFieldType.Picture:
                    control = new TablePictureControl(cell, tableControl, cellIndex, _document, rowIndex);
                    break;
                default:
                    Assertions.OperationValid(false);
                    break;
            }

            _fieldControls.Add(cell, control);
            control.UpdateFieldTextSize();
            // During the initial table build addToGrid is false, and those cell controls are not
            // added to the grid here.
            if (addToGrid)
            {
                control.AddControlToParentGrid();
            }
            return control;
        }

        private void fieldTextSizeChanged(object sender, EventArgs e)
        {
            updateTextSize(_rootControl);
        }

        /// <summary>
        /// Walks the whole control tree depth-first, so every control picks up the new size.
        /// </summary>
        private void updateTextSize(FieldControl control)
        {
            control.UpdateFieldTextSize();
            foreach (FieldControl child in control.Children)
            {
                updateTextSize(child);
            }
        }

        private void mouseWheelTurned(object sender, MouseWheelEventArgs e)
        {
            if (Keyboard.Modifiers == ModifierKeys.Control)
            {
                // A negative delta, turning the wheel toward the user, increases the size level by
                // one.
                changeFieldTextSize(e.Delta < 0);
                e.Handled = true;
            }
        }

        private void changeFieldTextSize(bool shouldIncrease)
        {
            int fieldSize = (int)App.CurrentUserSettings.FieldTextSize;
            fieldSize += shouldIncrease ? 1 : -1;
            // Only levels 0 to 4 are accepted, and a step beyond either end is ignored. For
            // example, 4 plus 1 gives 5, and the setting is left unchanged.
            if (fieldSize >= 0 && fieldSize <= 4)
            {
                App.CurrentUserSettings.FieldTextSize = (ObjectSize)fieldSize;
            }
        }

        private void updatePreviousAndNextFields(object sender, EventArgs e)
        {
            _document.Root.UpdatePreviousAndNextFields();
        }
    }
}
