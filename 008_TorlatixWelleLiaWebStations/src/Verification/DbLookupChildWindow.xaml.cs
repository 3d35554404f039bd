/*
 * Runs a lookup dialog that searches a database cache web service as the user types, shows the
 * matching records with the matched characters in bold, and copies the chosen record's values into
 * the linked document fields as one undoable group. The constructor builds one search pair and one
 * grid row per mapped field and then starts the first lookup. Each text change starts a new
 * lookup; only one request runs at a time, and a pending flag triggers one follow-up request.
 * Selecting a list row fills the per-field boxes, and Select or Reset writes those boxes, or empty
 * text, into the fields. A separate static save path sends the current field values as an update
 * when an Id is present and as an insert otherwise, and the insert's completion writes the
 * returned id back into the Id field.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media;
using System.ServiceModel;
using System.Text;

using Torlatix.WelleLia.WebStations.Verification.DbCache;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.ComponentModel;
using System.Net;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class DbLookupChildWindow : ChildWindow
    {
        // Object of this class
        public static DbLookupChildWindow Current { get; private set; }

        /// <summary>
        /// Db name and field mapping passed to the constructor; the constructor creates each
        /// mapping's Block, which listSelectionChanged and applySelection later read and write.
        /// </summary>
        private DbLookupDesc dbLookupDesc;
        /// <summary>
        /// The pair whose value follows the SearchBox text: either an extra pair with an empty
        /// column name or the pair of the field the dialog was opened from.
        /// </summary>
        private SearchPair curPair;
        /// <summary>
        /// Client of the save now in progress, shared by all instances because it is static; it
        /// stays non-null until a completion handler runs, and SaveChanges uses it as its busy
        /// flag.
        /// </summary>
        private static WelleLiaWebServiceSoapClient savingProxy = null;
        /// <summary>
        /// Field mapped to the "Id" column during the last SaveChanges, kept so the add completion
        /// handler can write the new id into it.
        /// </summary>
        private static TextFieldControl idControl = null;
        /// <summary>
        /// Client of the lookup request in flight; null when no lookup is running.
        /// </summary>
        private WelleLiaWebServiceSoapClient proxy;
        /// <summary>
        /// Set when the text changes while a lookup is running, so the completion handler discards
        /// that result and starts a new lookup.
        /// </summary>
        private bool needUpdateList;

        // Method for saving of updated/inserted record in DbCacheProvider
        // desc -- DbLookup information: Db name and data mapping
        public static void SaveChanges(DbLookupDesc desc)
        {
            // A second save started before the first completes is silently ignored rather than
            // queued.
            if (savingProxy != null)
                return; // Previous saving operation is not completed

            // Only one of the two completion handlers hides this waiting window, so it stays up
            // until the service answers.
            App.ShowWaitingWindow(StrRes.SavingChanges);

            // Set list of columns into colList and list of new values into 'values'
            columns colList = new columns();
            // colList and valueList are parallel lists: entry i of each belongs to the same
            // column.
            values valueList = new values();
            // Stays empty unless a mapping with column "Id" has non-empty text; an empty value
            // selects AddRecord below instead of UpdateRecord.
            string idValue = "";
            foreach (FieldMappingDesc m in desc.Fields)
            {
                string text;
                bool[] uncs;
                // Only the text is sent to the service; the per-symbol flags returned with it are
                // not used here.
                m.Field.ValueTextBox.GetText(out text, out uncs);
                // The Id column is added only when it has a value, so an insert request carries no
                // Id column and receives the id in its AddRecord result.
                if (m.DbColumn == "Id")
                {
                    idValue = text;
                    idControl = m.Field;
                    if (idValue.Length > 0)
                    {
                        colList.Add(m.DbColumn);
                        valueList.Add(text);
                    }
                }
                else
                {
                    colList.Add(m.DbColumn);
                    valueList.Add(text);
                }
            }

            // Method for updating or inserting of choiced record in the DbCacheProvider
            // applicationServiceUri -- URI of Application Server
            // projectID -- project identifier
            // documentClassId -- document class identifier
            // documentClassVersion -- document class version identifier
            // dbNname -- DbLookup information: Db name and data mapping
            // id -- identifier of choiced record (may be null, if insertion is required)
            // columns -- list of columns for information retrieval from FTS surface
            // values -- list of new values
            if (App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
                savingProxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsDbCacheEndpoint");
            else
                savingProxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpDbCacheEndpoint");
            // The endpoint configuration name follows the application server's scheme, but the
            // address itself is replaced with the DbCacheService URI.
            savingProxy.Endpoint.Address = new System.ServiceModel.EndpointAddress(App.GeneralInformation.DbCacheServiceUri);
            // Inside this scope OperationContext.Current refers to this channel, so the HTTP
            // request property added below goes with the async call started in the same scope.
            using (new OperationContextScope(savingProxy.InnerChannel))
            {
                // A ticket cookie, read only when UseClientHttp is set, takes precedence; basic
                // credentials are used only when there is no cookie and the password is non-empty.
                string authCookie = App.GeneralInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
                if (!string.IsNullOrEmpty(authCookie))
                {
                    savingProxy.CookieContainer = new CookieContainer();
                    // The cookie is registered for the scheme and host only, so the port and path
                    // of DbCacheServiceUri are left out of the cookie's URI.
                    savingProxy.CookieContainer.SetCookies(new Uri(App.GeneralInformation.DbCacheServiceUri.Scheme + Uri.SchemeDelimiter + App.GeneralInformation.DbCacheServiceUri.Host),
                        App.TicketCookieName + "=" + authCookie);
                }
                else if (App.GeneralInformation.UserPassword.Length > 0)
                {
                    System.ServiceModel.Channels.HttpRequestMessageProperty httpRequestProperty = new System.ServiceModel.Channels.HttpRequestMessageProperty();
                    System.ServiceModel.OperationContext.Current.OutgoingMessageProperties.Add(System.ServiceModel.Channels.HttpRequestMessageProperty.Name, httpRequestProperty);
                    // The header value is domain-and-login, the separator and the password,
                    // encoded as UTF-8, then Base64, then prefixed with SoapBasicCredentials.
                    byte[] encbuff = System.Text.Encoding.UTF8.GetBytes(App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator + App.GeneralInformation.UserPassword);
                    string credentials = Convert.ToBase64String(encbuff);
                    httpRequestProperty.Headers[HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + credentials;
                }
                if (idValue.Length > 0)
                {
                    // The handler is attached to the new client of each save and detached by the
                    // handler itself, so each completion is handled exactly once.
                    savingProxy.UpdateRecordCompleted += new EventHandler<AsyncCompletedEventArgs>(proxy_UpdateRecordCompleted);
                    savingProxy.UpdateRecordAsync(App.GeneralInformation.ProjectId,
                                           App.DocumentEditor.Document.Template.IdForDBCaches,
                                           App.DocumentEditor.Document.Template.VersionForDBCaches,
                                           desc.DbName, idValue, colList, valueList);
                }
                else
                {
                    savingProxy.AddRecordCompleted += new EventHandler<AddRecordCompletedEventArgs>(proxy_AddRecordCompleted);
                    savingProxy.AddRecordAsync(App.GeneralInformation.ProjectId,
                                           App.DocumentEditor.Document.Template.IdForDBCaches,
                                           App.DocumentEditor.Document.Template.VersionForDBCaches,
                                           desc.DbName, colList, valueList);
                }
            }
        }

        private searchPairs pairs = new searchPairs();
        private List<SearchResultItem> searchResult = new List<SearchResultItem>();

        // Constructor. Initializes dialog and fills the lookup fields
        public DbLookupChildWindow(DbLookupDesc _dbLookupDesc, FieldTextEditor curField = null)
        {
            // Singglton initialization
            Current = this;

            // Initialize dialog
            InitializeComponent();
            // When no current field is given, an extra pair with an empty column name leads the
            // list; the empty name makes result titles come from MainColumnName.
            dbLookupDesc = _dbLookupDesc;

            // Set current pair
            if (curField == null)
            {
                curPair = new SearchPair();
                curPair.FieldName = ""; // Column not specified
                curPair.FieldValue = "";
                pairs.Add(curPair);
            }

            // Fill fields of dialog
            foreach (FieldMappingDesc m in dbLookupDesc.Fields)
            {
                // Create pair for lookup service request
                SearchPair pair = new SearchPair();
                // Every mapped field adds a pair holding its current text, so the service searches
                // on all known values and not only the typed one.
                pair.FieldName = m.DbColumn;
                string fieldText;
                bool[] fieldUncs;
                m.Field.ValueTextBox.GetText(out fieldText, out fieldUncs);
                pair.FieldValue = fieldText;
                pairs.Add(pair);
                // Compares against the ValueTextBox; when it matches, that field's pair becomes
                // curPair and the search box starts with its text.
                if (curField == m.Field.ValueTextBox)
                {
                    curPair = pair;
                    SearchBox.Text = fieldText;
                    int position = 0;
                    // Counts backward insertion positions from one step before the caret: with the
                    // caret at the start the first step returns null and gives 0, and with it
                    // after the first character the loop runs once and gives 1.
                    TextPointer navigator = curField.Selection.Start.GetNextInsertionPosition(LogicalDirection.Backward);
                    while (navigator != null)
                    {
                        navigator = navigator.GetNextInsertionPosition(LogicalDirection.Backward);
                        position++;
                    }
                    // The caret is copied only when the count falls within the text length.
                    if (position >= 0 && position <= fieldText.Length)
                        SearchBox.SelectionStart = position;
                }

                // Create UI objects for field
                Border titleBorder = new Border();
                TextBlock titleBlock = new TextBlock();
                titleBlock.Text = m.Title;
                titleBlock.Margin = new Thickness(3);
                titleBorder.Child = titleBlock;
                // Both borders go into the current last row, and a new row is appended at the end
                // of the loop, so each field sits one row below the previous one.
                titleBorder.SetValue(Grid.RowProperty, SearchPanel.RowDefinitions.Count - 1);
                titleBorder.SetValue(Grid.ColumnProperty, 0);
                SearchPanel.Children.Add(titleBorder);
                Border dataBorder = new Border();
                m.Block = new RichTextBox();
                m.Block.IsReadOnly = true;
                m.Block.BorderThickness = new Thickness(0);
                dataBorder.Child = m.Block;
                dataBorder.SetValue(Grid.RowProperty, SearchPanel.RowDefinitions.Count - 1);
                dataBorder.SetValue(Grid.ColumnProperty, 2);
                SearchPanel.Children.Add(dataBorder);

                // Rows are shaded gray when the row count is even, giving alternating stripes; on
                // other rows the background stays unset.
                if ((SearchPanel.RowDefinitions.Count % 2) == 0)
                {
                    titleBorder.Background = new SolidColorBrush(Color.FromArgb(255, 228, 228, 228));
                    dataBorder.Background = titleBorder.Background;
                }
                // The read-only value box takes the same background as its row so the stripe is
                // unbroken.
                m.Block.Background = titleBorder.Background;

                RowDefinition rd = new RowDefinition();
                rd.Height = GridLength.Auto;
                SearchPanel.RowDefinitions.Add(rd);
            }

            // Title
            Title = StrRes.LookupTitle;

            // Update search result list
            updateList();

            // Listen to "window closed event"
            Closed += new EventHandler(window_Closed);
        }

        // Listen to "window closed event"
        private void window_Closed(object sender, EventArgs e)
        {
            // Singletone 'destructor'
            Current = null;
        }

        // Listen to "update record completed event". Display error if it occured
        static void proxy_UpdateRecordCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Detaching the handler and clearing savingProxy lets the next SaveChanges call
            // proceed.
            App.HideWaitingWindow();
            savingProxy.UpdateRecordCompleted -= proxy_UpdateRecordCompleted;
            savingProxy = null;

            // Check for errors
            if (e.Error != null)
                MessageBox.Show(e.Error.Message);

            // Cleared here so a later save starts without a stale target field.
            idControl = null;
        }

        // Listen to "add record completed event". Display error if it occured. Update id in responce function
        static void proxy_AddRecordCompleted(object sender, AddRecordCompletedEventArgs e)
        {
            App.HideWaitingWindow();
            savingProxy.AddRecordCompleted -= proxy_AddRecordCompleted;
            savingProxy = null;

            // Check for errors
            if (e.Error != null)
                MessageBox.Show(e.Error.Message);
            // Else set id result to ID field
            else if (e.Result != null && idControl != null)
            {
                // The returned id is set with an all-false uncertainty array of the same length,
                // and the resulting operation goes onto the document's undo stack.
                IUndoableOperation operation = (idControl.Field as DocumentTextField)
                        .SetText(e.Result, new bool[e.Result.Length].Select(u => false).ToArray(), false, false);
                if (operation != null)
                    App.DocumentEditor.UndoableOperations.AddOperation(operation);
            }

            idControl = null;
        }

        // Listen to "search text changed" events
        private void searchTextChanged(object sender, TextChangedEventArgs e)
        {
            // Update search result list
            updateList();
        }

        // Updates search result list
        private void updateList()
        {
            // Check for already runned operation
            if (proxy != null)
            {
                // Set flag of re-updating will begun after current processing is complete
                needUpdateList = true;
                // The request now running is left alone; its completion handler sees the flag and
                // starts a new lookup.
                return;
            }

            // Clear search list
            SearchList.SelectedIndex = -1;
            // ItemsSource is detached before searchResult is cleared, so the list never shows the
            // emptied collection.
            SearchList.ItemsSource = null;
            searchResult.Clear();

            // Save current text at the SearchPair of dictionary
            curPair.FieldValue = SearchBox.Text;

            // Basic HTTP Binding
            if (App.GeneralInformation.ApplicationServerUri.Scheme == Uri.UriSchemeHttps)
                proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpsDbCacheEndpoint");
            else
                proxy = new WelleLiaWebServiceSoapClient("WelleLiaHttpDbCacheEndpoint");
            // Endpoint and authentication are set up as in SaveChanges, on a separate client, so a
            // lookup and a save can run at the same time.
            proxy.Endpoint.Address = new EndpointAddress(App.GeneralInformation.DbCacheServiceUri);
            using (new OperationContextScope(proxy.InnerChannel))
            {
                string authCookie = App.GeneralInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
                if (!string.IsNullOrEmpty(authCookie))
                {
                    proxy.CookieContainer = new CookieContainer();
                    proxy.CookieContainer.SetCookies(new Uri(App.GeneralInformation.DbCacheServiceUri.Scheme + Uri.SchemeDelimiter + App.GeneralInformation.DbCacheServiceUri.Host),
                        App.TicketCookieName + "=" + authCookie);
                }
                else if (App.GeneralInformation.UserPassword.Length > 0)
                {
                    System.ServiceModel.Channels.HttpRequestMessageProperty httpRequestProperty = new System.ServiceModel.Channels.HttpRequestMessageProperty();
                    System.ServiceModel.OperationContext.Current.OutgoingMessageProperties.Add(System.ServiceModel.Channels.HttpRequestMessageProperty.Name, httpRequestProperty);
                                                                
                    byte[] encbuff = System.Text.Encoding.UTF8.GetBytes(App.GeneralInformation.UserDomainAndLogin + NonLocalizedStrings.SoapLoginPasswordSeparator + App.GeneralInformation.UserPassword);
                    string credentials = Convert.ToBase64String(encbuff);

                    httpRequestProperty.Headers[HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + credentials;
                }
                // The request sends all pairs, the name of the column being edited and the caret
                // position inside SearchBox.
                proxy.InvoiceLookupCompleted += new EventHandler<InvoiceLookupCompletedEventArgs>(proxy_InvoiceLookupCompleted);
                proxy.InvoiceLookupAsync(App.GeneralInformation.ProjectId,
                                       App.DocumentEditor.Document.Template.IdForDBCaches,
                                       App.DocumentEditor.Document.Template.VersionForDBCaches,
                                       dbLookupDesc.DbName,
                                       pairs, curPair.FieldName, SearchBox.SelectionStart);
            }
        }

        // Listens to "invoice lookup completed" event. Display error, if it occured.
        // Else fill search result
        void proxy_InvoiceLookupCompleted(object sender, InvoiceLookupCompletedEventArgs e)
        {
            // Singleton handler
            proxy.InvoiceLookupCompleted -= proxy_InvoiceLookupCompleted;
            // Cleared first so that the follow-up updateList below is not blocked by its own
            // guard.
            proxy = null;

            // Check for follow-up list updating
            if (needUpdateList)
            {
                // Start follow-up list updating
                needUpdateList = false;
                // The result of the stale request is discarded without being shown, and its error
                // too.
                updateList();
                return;
            }

            // Check for errors
            if (e.Error != null)
            {
                // On error the list stays empty because updateList has already cleared it.
                MessageBox.Show(e.Error.Message);
                return;
            }
            // Else convert service output to search result items
            if (e.Result != null)
            {
                // Each returned row becomes one list item made of a title and an optional
                // subtitle, both with their own highlight flags.
                foreach (SearchResultRow srr in e.Result)
                {
                    SearchResultItem item = new SearchResultItem();
                    item.Row = srr;

                    // Set title field first
                    foreach (SearchResultField srf in srr.ResultFields)
                    {
                        // The title column is the edited column or, when curPair has an empty
                        // name, MainColumnName; a null value becomes a single space so the row
                        // still counts as found.
                        if (srf.FieldName == (curPair.FieldName.Length > 0 ? curPair.FieldName : dbLookupDesc.MainColumnName))
                        {
                            item.Title = srf.FieldValue ?? " ";
                            if (srf.SymbolHits != null && srf.SymbolHits.Length > 0)
                                item.TitleFlags = srf.SymbolHits;
                        }
                        else if (item.Subtitle == null && srf.SymbolHits != null && srf.SymbolHits.Length > 1)
                        {
                            // The subtitle comes from the first non-title field, in result order,
                            // whose SymbolHits string is longer than one character and which has a
                            // mapping.
                            FieldMappingDesc m = findFieldByColumn(srf.FieldName);
                            if (m != null)
                            {
                                // The flags are prefixed with one '0' per character of the title
                                // plus two for ": ", so for the title "City" six zeros keep the
                                // highlights aligned with the value.
                                item.Subtitle = m.Title + ": " + (srf.FieldValue ?? "");
                                if (srf.SymbolHits != null && srf.SymbolHits.Length > 0)
                                    item.SubtitleFlags = new string('0', m.Title.Length + 2) + (srf.SymbolHits ?? "");
                            }
                        }
                    }

                    // Add to the list if not empty
                    if (item.Title != null)
                    {
                        // Rows without the title column are dropped; a missing subtitle becomes a
                        // space.
                        if (item.Subtitle == null)
                            item.Subtitle = " ";
                        searchResult.Add(item);
                    }
                }
                if (searchResult.Count > 0)
                {
                    // The list is bound only when there are hits, and the first hit is selected.
                    SearchList.ItemsSource = searchResult;
                    SearchList.SelectedIndex = 0;
                }
            }
        }

        // Finds field description by column name
        private FieldMappingDesc findFieldByColumn(string column)
        {
            // The first mapping with this column wins; null is returned when the column is not
            // mapped.
            foreach (FieldMappingDesc m in dbLookupDesc.Fields)
                if (m.DbColumn == column)
                    return m;
            return null;
        }

        // Listen to "title box loaded" event. Fills the box if SearchResultItem is specified
        private void titleBox_Loaded(object sender, RoutedEventArgs e)
        {
            RichTextBox box = (sender as RichTextBox);
            // Items whose DataContext is not a SearchResultItem are left empty.
            if (box != null && box.DataContext is SearchResultItem)
            {
                // Fill box with colored text
                SearchResultItem result = (SearchResultItem)box.DataContext;
                fillRichTextBox(box, result.Title ?? "", result.TitleFlags ?? "");
            }
        }

        // Listen to "subtitle box loaded" event. Fills the box if SearchResultItem is specified
        private void subtitleBox_Loaded(object sender, RoutedEventArgs e)
        {
            RichTextBox box = (sender as RichTextBox);
            if (box != null && box.DataContext is SearchResultItem)
            {
                // Fill box with colored text
                SearchResultItem result = (SearchResultItem)box.DataContext;
                // Null subtitle text or flags are treated as empty strings, which shows plain
                // unhighlighted text.
                fillRichTextBox(box, result.Subtitle ?? "", result.SubtitleFlags ?? "");
            }
        }

        // Retrieves plain text from the RichTextBox
        private string getRichTextBoxText(RichTextBox box)
        {
            // Reads only the first paragraph and joins its runs, which matches the single
            // paragraph that fillRichTextBox writes.
            string result = "";
            Paragraph paragraph = (box.Blocks.Count > 0 ? box.Blocks[0] : null) as Paragraph;
            if (paragraph != null)
                foreach (Run r in paragraph.Inlines)
                    result += r.Text;
            return result;
        }

        // Fills the RichTextBox with text and flags
        private void fillRichTextBox(RichTextBox box, string text, string flags)
        {
            // Replaces any earlier content with one paragraph of alternating bold and normal runs,
            // where a flag '1' means bold.
            box.Blocks.Clear();
            Paragraph paragraph = new Paragraph();
            box.Blocks.Add(paragraph);
            for (int textPosition = 0; textPosition < text.Length; )
            {
                bool highlight = false;
                int textEnd = textPosition + 1;
                if (textPosition < flags.Length)
                {
                    highlight = flags[textPosition] == '1';
                    // A run ends at the next flag of the opposite kind: for text "Paris" with
                    // flags "11000", the first run is "Pa" in bold (the next '0' is at 2), and
                    // "ris" follows in normal weight because no later '1' exists.
                    textEnd = (textPosition == flags.Length - 1 ? flags.Length : flags.IndexOf(highlight ? '0' : '1', textPosition + 1));
                    if (textEnd < 0)
                        textEnd = flags.Length;
                    // Flags longer than the text are cut at the text end, and text beyond the last
                    // flag becomes one normal run.
                    if (textEnd > text.Length)
                        textEnd = text.Length;
                }
                else
                    textEnd = text.Length;
                Run run = new Run();
                run.Text = text.Substring(textPosition, textEnd - textPosition);
                run.FontWeight = (highlight ? FontWeights.Bold : FontWeights.Normal);
                paragraph.Inlines.Add(run);
                textPosition = textEnd;
            }
        }

        // Listen to "list selection is changed" event.
        // Refill information fields by corresponded SearchResultRow
        private void listSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Select is enabled only when a row is chosen; all boxes are cleared first so fields
            // missing from the row show nothing.
            SelectButton.IsEnabled = (SearchList.SelectedIndex >= 0);
            foreach (FieldMappingDesc m in dbLookupDesc.Fields)
                m.Block.Blocks.Clear();
            if (SearchList.SelectedIndex >= 0)
                foreach (SearchResultField srf in searchResult[SearchList.SelectedIndex].Row.ResultFields)
                {
                    FieldMappingDesc m = findFieldByColumn(srf.FieldName);
                    if (m != null)
                        fillRichTextBox(m.Block, srf.FieldValue ?? "", srf.SymbolHits ?? "");
                }
        }

        // Reset all linked fields
        private void resetButtonClicked(object sender, RoutedEventArgs e)
        {
            // Singleton destructor
            Current = null;
            // true makes applySelection write empty text and unmatch the field regions instead of
            // copying the selected values.
            applySelection(true);
            DialogResult = true;
        }

        // Apply selected values to all linked fields
        private void selectButtonClicked(object sender, RoutedEventArgs e)
        {
            // Singleton destructor
            Current = null;
            applySelection(false);
            DialogResult = true;
        }

        // Close dialog
        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            // Singleton destructor
            Current = null;
            // Closing with false applies nothing to the fields.
            DialogResult = false;
        }

        // Apply selection result to linked fields or reset them
        // Unite operations to one undoable group
        // reset -- Is this a reset operation?
        private void applySelection(bool reset)
        {
            // All changes are collected so that one undo step reverts the whole selection or
            // reset.
            List<IUndoableOperation> operations = new List<IUndoableOperation>();
            foreach (FieldMappingDesc m in dbLookupDesc.Fields)
            {
                // Only fields whose ValueTextBox Tag is this lookup description are changed.
                if (m.Field.ValueTextBox.Tag == dbLookupDesc)
                {
                    // The new text is what the selection placed in the field's Block, so a field
                    // the chosen row lacks receives an empty string.
                    string newText = (reset ? "" : getRichTextBoxText(m.Block));
                    // With HasPrimary the field is unlocked before writing and locked again
                    // afterwards except on reset; each step is recorded only when SetReadOnly
                    // reports a change.
                    if (dbLookupDesc.HasPrimary && m.Field.SetReadOnly(false))
                        operations.Add(new SetControlReadOnlyOperation(m.Field, false));
                    IUndoableOperation operation = (m.Field.Field as DocumentTextField)
                                                .SetText(newText, new bool[newText.Length].Select(u => false).ToArray(), false, false);
                    if (operation != null)
                        operations.Add(operation);
                    else
                    {
                        // When SetText yields no operation, the text box is refreshed from the
                        // field's own text and uncertainties.
                        DocumentTextField field = (m.Field.Field as DocumentTextField);
                        m.Field.ValueTextBox.SetText(field.Text, field.SymbolUncertainties);
                    }
                    if (reset)
                        App.DocumentEditor.RegionViewControl.RegionBorderPresenter.UnmatchFieldRegions(m.Field.Field as DocumentTextField, operations);
                    if (dbLookupDesc.HasPrimary && !reset && m.Field.SetReadOnly(true))
                        operations.Add(new SetControlReadOnlyOperation(m.Field, true));
                }
            }
            // Nothing is recorded when no field changed.
            if (operations.Count > 0)
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
        }
    }
}
