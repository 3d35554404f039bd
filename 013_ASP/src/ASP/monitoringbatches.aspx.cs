/*
 * Builds the batch monitoring page in code: three action buttons, a rounded header, a framed panel
 * holding a header and a sortable, paged grid of batches, and an object data source that feeds the
 * grid. FrameworkInitialize calls BuildPage, which sets master page, theme and culture and
 * registers BuildMainContent for the "MainContent" placeholder. BuildMainContent adds six controls
 * in a fixed order, and RenderMainContent writes them back by index between a client script and
 * table markup, so the two methods must stay in step. The grid names the source by ID, and the
 * source passes paging, sorting and filter values to SortedRows. Click, row, sort and select
 * handlers and the control fields come from the MonitoringBatches base class.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP
{
    public class monitoringbatches_aspx : MonitoringBatches
    {
        /// <summary>
        /// Whitespace placed before and after each grid label, so every template cell renders the
        /// same way.
        /// </summary>
        private const string ItemIndent = "\r\n                        ";
        private const string ItemEnd = "\r\n                    ";

        private static object stringResource;

        /// <summary>
        /// The app-relative path is what relative paths such as "Filtered.master" and the page's
        /// local resources are resolved against.
        /// </summary>
        public monitoringbatches_aspx()
        {
            AppRelativeVirtualPath = "~/MonitoringBatches.aspx";
            if (stringResource == null)
            {
                stringResource = null;
            }
            Server.ScriptTimeout = 30000000; 
        }

        /// <summary>
        /// Order matters: the base setup runs first, then the control tree is built, and only then
        /// is request validation switched on.
        /// </summary>
        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            SetStringResourcePointer(stringResource, 0);
            BuildPage();
            // ValidateInput only marks the form, query string and cookies for checking; the check
            // itself runs when those collections are first read, such as during postback handling.
            Request.ValidateInput();
        }

        private void BuildPage()
        {
            MasterPageFile = "Filtered.master";
            // UICulture "auto" takes the language from the browser, and InitializeCulture applies
            // it, so every LocalText lookup after this point, including the title, uses that
            // culture.
            UICulture = "auto";
            Theme = "DefaultTheme";
            ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
            MaintainScrollPositionOnPostBack = true;
            InitializeCulture();
            // The content is built when the master page instantiates the "MainContent" template,
            // not here.
            AddContentTemplate("MainContent", new CompiledTemplateBuilder(BuildMainContent));
            Title = LocalText("PAGE_NAME.Title");
        }

        /// <summary>
        /// Looks up a key in the page's local resources and turns the result into a string using
        /// the current culture.
        /// </summary>
        private string LocalText(string resourceKey)
        {
            return Convert.ToString(GetLocalResourceObject(resourceKey), CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// The add order fixes the indexes RenderMainContent relies on: 0 to 2 are the buttons, 3
        /// the rounded header, 4 the frame panel with the grid, 5 the data source. Inserting or
        /// reordering a child shifts those indexes.
        /// </summary>
        private void BuildMainContent(Control container)
        {
            IParserAccessor parser = container;
            btnSave = BuildButton("btnSave", "SAVE_BUTTON.Text", Save);
            parser.AddParsedSubObject(btnSave);
            btnPrintVersion = BuildButton("btnPrintVersion", "PRINT_VERSION_BUTTON.Text", PrintVersion);
            parser.AddParsedSubObject(btnPrintVersion);
            btnDelete = BuildButton("btnDelete", "DELETE_BUTTON.Text", Delete);
            parser.AddParsedSubObject(btnDelete);
            parser.AddParsedSubObject(BuildRoundedHeader());
            parser.AddParsedSubObject(BuildFramePanel());
            parser.AddParsedSubObject(BuildBatchesSource());
            // With a render delegate set, the container writes only what RenderMainContent writes,
            // so any child it does not render by index will not appear.
            container.SetRenderMethodDelegate(RenderMainContent);
        }

        /// <summary>
        /// Writes the script, then the buttons side by side in a one-row table with 2-pixel spacer
        /// cells, then the header, grid panel and data source. It reads batchesView.ClientID, so
        /// the grid must already exist, which BuildMainContent ensures through BuildFramePanel.
        /// </summary>
        private void RenderMainContent(HtmlTextWriter writer, Control container)
        {
            // checkBatch enables the delete button only when at least one checkbox is ticked,
            // scanning rows from the second table row onward. checkAllBatch copies the select-all
            // state to every enabled checkbox and then calls checkBatch, so the button state
            // follows the bulk change.
            writer.Write("\r\n    <script type=\"text/javascript\">\r\n        function checkBatch(btnDeleteId) {\r\n            var gridRef = document.getElementById('");
            writer.Write(batchesView.ClientID);
            writer.Write("');\r\n            var anyChecked = false;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && inputs[i].checked) anyChecked = true;\r\n            }\r\n            document.getElementById(btnDeleteId).disabled = !anyChecked;\r\n        }\r\n\r\n        function checkAllBatch(btnDeleteId, selectAllId) {\r\n            var gridRef = document.getElementById('");
            writer.Write(batchesView.ClientID);
            writer.Write("');\r\n            var isChecked = document.getElementById(selectAllId).checked;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && !inputs[i].disabled) inputs[i].checked = isChecked;\r\n            }\r\n            checkBatch(btnDeleteId);\r\n        }\r\n    </script>\r\n    <table cellpadding=\"0\" cellspacing=\"0\"><tr>\r\n        <td>\r\n            ");
            container.Controls[0].RenderControl(writer);
            writer.Write("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            ");
            container.Controls[1].RenderControl(writer);
            writer.Write("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            ");
            container.Controls[2].RenderControl(writer);
            writer.Write("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    ");
            container.Controls[3].RenderControl(writer);
            writer.Write("\r\n    ");
            container.Controls[4].RenderControl(writer);
            writer.Write("\r\n    ");
            container.Controls[5].RenderControl(writer);
            writer.Write("\r\n    <br />    \r\n");
        }

        /// <summary>
        /// The skin is applied before ID and Text are set, so the values set here win over any the
        /// theme skin gives.
        /// </summary>
        private Button BuildButton(string id, string textKey, EventHandler click)
        {
            Button button = new Button();
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(this);
            button.ID = id;
            // Without submit behaviour the button renders as a plain button that posts back
            // through script. CausesValidation false lets it post back even when validators on the
            // page fail.
            button.UseSubmitBehavior = false;
            button.CausesValidation = false;
            button.Text = LocalText(textKey);
            button.Click += click;
            return button;
        }

        /// <summary>
        /// Created directly and tied to the page; the field is set so the base class can reach it.
        /// </summary>
        private roundedheader_ascx BuildRoundedHeader()
        {
            roundedheader_ascx header = new roundedheader_ascx();
            roundedHeader = header;
            header.InitializeAsUserControl(Page);
            header.ID = "roundedHeader";
            return header;
        }

        private tableheader_ascx BuildTableHeader()
        {
            // Loaded by path, so the user control's markup is parsed along with its class.
            tableheader_ascx header = ((tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
            tableHeader = header;
            header.InitializeAsUserControl(Page);
            header.ID = "tableHeader";
            // Fixed text rather than a local resource, so it does not change with the UI culture.
            header.Text = "Пакеты:";
            return header;
        }

        private Panel BuildHeaderPanel()
        {
            Panel panel = new Panel();
            Panel2 = panel;
            panel.ApplyStyleSheetSkin(this);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n            "));
            parser.AddParsedSubObject(BuildTableHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            return panel;
        }

        private Panel BuildFramePanel()
        {
            Panel panel = new Panel();
            Panel1 = panel;
            panel.TemplateControl = this;
            // SkinID has to be set before ApplyStyleSheetSkin, otherwise the default panel skin
            // would be used instead of "TableFramePanel".
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(this);
            panel.ID = "Panel1";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildHeaderPanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildBatchesView());
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            return panel;
        }

        /// <summary>
        /// Binds through DataSourceID, so paging and sorting are sent to batchesSource as start
        /// row, row count and sort expression rather than done in memory.
        /// </summary>
        private GridView BuildBatchesView()
        {
            GridView grid = new GridView();
            batchesView = grid;
            grid.ApplyStyleSheetSkin(this);
            grid.EmptyDataTemplate = new CompiledTemplateBuilder(BuildEmptyDataTemplate);
            grid.ID = "batchesView";
            grid.DataSourceID = "batchesSource";
            grid.AllowSorting = true;
            grid.AllowPaging = true;
            grid.AutoGenerateColumns = false;
            // Each row keeps its BatchId in DataKeys, so handlers can find a batch from a row
            // index without a hidden column.
            grid.DataKeyNames = new[] { "BatchId" };
            grid.Width = Unit.Percentage(100);
            // With paging passed on to the source, page index 2 asks GetSortedBatches for startRow
            // 40 and rowCount 20.
            grid.PageSize = 20;
            // With view state off, the rows are not restored on postback, so the grid queries the
            // source again to rebuild them.
            grid.EnableViewState = false;
            grid.PagerSettings.Mode = PagerButtons.NumericFirstLast;
            // The pager sits above the rows, so it renders as a table row ahead of the data rows.
            grid.PagerSettings.Position = PagerPosition.Top;
            grid.PagerStyle.BackColor = Color.FromArgb(220, 221, 222);
            grid.PagerStyle.HorizontalAlign = HorizontalAlign.Right;
            AddBatchColumns(grid.Columns);
            grid.RowCreated += RowCreated;
            grid.Sorted += ViewSorted;
            grid.RowCommand += RowCommand;
            return grid;
        }

        /// <summary>
        /// The template is shown when the source returns no rows. The literal renders static string
        /// 0, then bound string 0, then static string 1.
        /// </summary>
        private void BuildEmptyDataTemplate(Control container)
        {
            DataBoundLiteralControl literal = new DataBoundLiteralControl(2, 1);
            literal.TemplateControl = this;
            literal.SetStaticString(0, "\r\n                ");
            literal.SetStaticString(1, "\r\n            ");
            literal.DataBinding += BindEmptyDataText;
            ((IParserAccessor)container).AddParsedSubObject(literal);
        }

        /// <summary>
        /// Fills the single data-bound slot with the localized "no batches" message each time the
        /// empty template is bound.
        /// </summary>
        private void BindEmptyDataText(object sender, EventArgs e)
        {
            ((DataBoundLiteralControl)sender).SetDataBoundString(0, LocalText("MSG_NO_BATCHES"));
        }

        /// <summary>
        /// The columns appear in the order they are added. Each SortExpression is sent as sortExpr,
        /// with " DESC" appended by the grid when sorting descending, for example "vBatches.Id
        /// DESC".
        /// </summary>
        private void AddBatchColumns(DataControlFieldCollection columns)
        {
            columns.Add(BuildSelectColumn());

            BoundField batchNumber = new BoundField();
            batchNumber.DataField = "BatchId";
            batchNumber.ItemStyle.HorizontalAlign = HorizontalAlign.Center;
            batchNumber.SortExpression = "vBatches.Id";
            batchNumber.HeaderText = LocalText("GRID_FIELD_BATCH_NUMBER.HeaderText");
            columns.Add(batchNumber);

            ButtonField name = new ButtonField();
            name.DataTextField = "Name";
            // Clicking a name raises RowCommand with command name "BatchDocuments" and the row
            // index as command argument.
            name.CommandName = "BatchDocuments";
            name.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            name.SortExpression = "vBatches.Name";
            name.HeaderText = LocalText("GRID_FIELD_NAME.HeaderText");
            columns.Add(name);

            TemplateField batchType = new TemplateField();
            batchType.ItemTemplate = BuildLabelTemplate("lblBatchType", BindBatchType);
            batchType.SortExpression = "BatchType.Name";
            batchType.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            batchType.HeaderText = LocalText("GRID_FIELD_BATCH_TYPE.HeaderText");
            columns.Add(batchType);

            BoundField creationDate = new BoundField();
            creationDate.DataField = "CreationDate";
            creationDate.SortExpression = "vBatches.CreationDate";
            creationDate.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            creationDate.HeaderText = LocalText("GRID_FIELD_CREATION_DATE.HeaderText");
            columns.Add(creationDate);

            TemplateField priority = new TemplateField();
            priority.ItemTemplate = BuildLabelTemplate("lblPriority", BindPriority);
            priority.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            priority.ItemStyle.CssClass = "wordWrap";
            priority.SortExpression = "vBatches.Priority";
            priority.HeaderText = LocalText("GRID_FIELD_PRIORITY.HeaderText");
            columns.Add(priority);

            TemplateField stage = new TemplateField();
            stage.ItemTemplate = BuildLabelTemplate("lblStage", BindStage);
            stage.SortExpression = "ProcessingStage.Type";
            stage.ItemStyle.HorizontalAlign = HorizontalAlign.Left;
            stage.ItemStyle.CssClass = "wordWrap";
            stage.HeaderText = LocalText("GRID_FIELD_STAGE.HeaderText");
            columns.Add(stage);

            // A count column that reads two fields and shows documents with pages in brackets; the
            // other four count columns reuse it for error and warning totals.
            TemplateField docCount = BuildCountColumn("lblDocCount", "DocCount", "PageCount", "GRID_FIELD_DOCPAGE_COUNT.HeaderText");
            docCount.ItemStyle.CssClass = "wordWrap";
            columns.Add(docCount);

            columns.Add(BuildCountColumn("lblAssemblingErrorsCount", "AssemblingErrorDocs", "AssemblingErrorPages", "GRID_FIELD_ASSEMBLING_ERROR.HeaderText"));
            columns.Add(BuildCountColumn("lblProcErrorsCount", "ProcErrorDocs", "ProcErrorPages", "GRID_FIELD_PROCESSING_ERROR.HeaderText"));
            columns.Add(BuildCountColumn("lblRuleErrorsCount", "RuleErrorDocs", "RuleErrorPages", "GRID_FIELD_RULE_ERROR.HeaderText"));
            columns.Add(BuildCountColumn("lblRuleWarningsCount", "RuleWarningDocs", "RuleWarningPages", "GRID_FIELD_RULE_WARNING.HeaderText"));
        }

        /// <summary>
        /// Header select-all box plus one checkbox per row; these are the inputs the client script
        /// scans.
        /// </summary>
        private TemplateField BuildSelectColumn()
        {
            TemplateField field = new TemplateField();
            field.HeaderTemplate = new CompiledTemplateBuilder(BuildSelectAllCheckBox);
            field.ItemTemplate = new CompiledBindableTemplateBuilder(BuildDeleteCheckBox, null);
            field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center;
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center;
            field.HeaderStyle.Width = Unit.Pixel(20);
            return field;
        }

        private void BuildSelectAllCheckBox(Control container)
        {
            CheckBox checkBox = new CheckBox();
            checkBox.TemplateControl = this;
            checkBox.ApplyStyleSheetSkin(this);
            checkBox.ID = "chkSelectAll";
            // A static client ID keeps the browser-side id exactly "chkSelectAll" whatever the
            // grid's naming container, so it can be passed by name to checkAllBatch.
            checkBox.ClientIDMode = ClientIDMode.Static;
            ((IParserAccessor)container).AddParsedSubObject(checkBox);
        }

        /// <summary>
        /// No static client ID here, so each row's checkbox gets its own id inside the grid.
        /// </summary>
        private void BuildDeleteCheckBox(Control container)
        {
            CheckBox checkBox = new CheckBox();
            checkBox.TemplateControl = this;
            checkBox.ApplyStyleSheetSkin(this);
            checkBox.ID = "chkDelete";
            ((IParserAccessor)container).AddParsedSubObject(checkBox);
        }

        private TemplateField BuildCountColumn(string labelId, string docField, string pageField, string headerKey)
        {
            TemplateField field = new TemplateField();
            field.ItemTemplate = BuildLabelTemplate(labelId, BindCount(docField, pageField));
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center;
            field.ItemStyle.Width = Unit.Pixel(180);
            field.HeaderText = LocalText(headerKey);
            return field;
        }

        /// <summary>
        /// Each time the template is instantiated it creates a new label per row with the captured
        /// ID and binding handler, wrapped in the fixed whitespace literals.
        /// </summary>
        private ITemplate BuildLabelTemplate(string labelId, EventHandler dataBinding)
        {
            return new CompiledBindableTemplateBuilder(container =>
            {
                Label label = new Label();
                label.TemplateControl = this;
                label.ApplyStyleSheetSkin(this);
                label.ID = labelId;
                label.DataBinding += dataBinding;
                IParserAccessor parser = container;
                parser.AddParsedSubObject(new LiteralControl(ItemIndent));
                parser.AddParsedSubObject(label);
                parser.AddParsedSubObject(new LiteralControl(ItemEnd));
            }, null);
        }

        /// <summary>
        /// Eval reads the data item of the row currently being bound, so these handlers only work
        /// during grid data binding. The looked-up batch type name is HTML-encoded before display.
        /// </summary>
        private void BindBatchType(object sender, EventArgs e)
        {
            ((Label)sender).Text = HttpUtility.HtmlEncode(ResourceHelper.LoadBatchTypeName(Convert.ToString(Eval("BatchTypeName")), false));
        }

        private void BindPriority(object sender, EventArgs e)
        {
            ((Label)sender).Text = Convert.ToString(ResourceHelper.LoadPriorityName(Convert.ToInt32(Eval("Priority"))), CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// StageName is HTML-encoded before it is passed together with the numeric StageType, and
        /// the returned text is used as it is.
        /// </summary>
        private void BindStage(object sender, EventArgs e)
        {
            ((Label)sender).Text = Convert.ToString(ResourceHelper.LoadNonEmptyStageName(Convert.ToInt32(Eval("StageType")), HttpUtility.HtmlEncode(Convert.ToString(Eval("StageName")))), CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// Returns a handler that closes over the two field names. With DocCount 12 and PageCount
        /// 57 the label reads "12 (57)".
        /// </summary>
        private EventHandler BindCount(string docField, string pageField)
        {
            return (sender, e) =>
            {
                int docs = Convert.ToInt32(Eval(docField));
                int pages = Convert.ToInt32(Eval(pageField));
                ((Label)sender).Text = docs.ToString() + " (" + pages.ToString() + ")";
            };
        }

        private ObjectDataSource BuildBatchesSource()
        {
            ObjectDataSource source = new ObjectDataSource();
            batchesSource = source;
            source.TemplateControl = this;
            source.ID = "batchesSource";
            // GetSortedBatches and GetBatchesCount are found on SortedRows by name, and parameters
            // are matched by name, so renaming either side breaks binding.
            source.SelectMethod = "GetSortedBatches";
            // SqlDBManager's methods, handed on as a list (SortedRows.cs: Mono would sort a table again)
            source.TypeName = "SortedRows";
            // Turns on paging, which adds startRow and rowCount to the select call.
            source.EnablePaging = true;
            source.StartRowIndexParameterName = "startRow";
            source.MaximumRowsParameterName = "rowCount";
            // The count call receives the same select parameters except the paging and sort ones,
            // and its total sets how many pager links appear.
            source.SelectCountMethod = "GetBatchesCount";
            source.SortParameterName = "sortExpr";
            ParameterCollection parameters = source.SelectParameters;
            // These are initial values: projectId starts as "-1", connString has no default, and
            // the others start as DBNull.
            parameters.Add(new Parameter("projectId", TypeCode.String, "-1"));
            parameters.Add(new Parameter("batchTypeId", TypeCode.DBNull));
            parameters.Add(new Parameter("stageType", TypeCode.DBNull));
            parameters.Add(new Parameter("dateFrom", TypeCode.DBNull));
            parameters.Add(new Parameter("dateTo", TypeCode.DBNull));
            parameters.Add(new Parameter("priority", TypeCode.DBNull));
            parameters.Add(new Parameter("batchName", TypeCode.DBNull));
            parameters.Add(new Parameter("operatorId", TypeCode.DBNull));
            parameters.Add(new Parameter("connString", TypeCode.String));
            // The Selected event fires after each select call, including the count call.
            source.Selected += DataSelected;
            return source;
        }
    }
}
