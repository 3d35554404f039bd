using System;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP
{
    [System.Runtime.CompilerServices.CompilerGlobalScope]
    public class verificatorsgeneralreport_aspx : VerificatorsGeneralReport, System.Web.IHttpHandler
    {
        //------------------------------------------------------------------------//
        #region Constructor
        //------------------------------------------------------------------------//

        /// <summary>
        /// Constructor.
        /// </summary>
        public verificatorsgeneralreport_aspx()
        {
            AppRelativeVirtualPath = "~/VerificatorsGeneralReport.aspx";
            // ScriptTimeout is in seconds, and 30000000 seconds is about 347 days, so long-running
            // report queries are not cut off by the request timeout. This timeout applies only
            // when debug compilation is off.
            Server.ScriptTimeout = 30000000;
        }

        #endregion

        //------------------------------------------------------------------------//
        #region Control tree

        /// <summary>
        /// Returns the localized text stored under the given resource key.
        /// </summary>
        /// <param name="resourceKey">Key of the local resource.</param>
        private string LocalText(string resourceKey)
        {
            return System.Convert.ToString(GetLocalResourceObject(resourceKey), System.Globalization.CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// Adds a parsed child (control or literal text) to a container.
        /// </summary>
        /// <param name="container">Parent control.</param>
        /// <param name="child">Child to add.</param>
        private static void AddParsed(Control container, object child)
        {
            ((IParserAccessor)container).AddParsedSubObject(child);
        }

        /// <summary>
        /// Builds the button which exports the report.
        /// </summary>
        private Button __BuildControlbtnSave()
        {
            Button button = new Button();
            // The field is assigned before any other setup so the page can reach btnSave. The same
            // pattern holds for every __BuildControl method.
            btnSave = button;
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(this);
            button.ID = "btnSave";
            button.CausesValidation = false;
            // With UseSubmitBehavior false, the button posts back through __doPostBack instead of
            // acting as a submit input. CausesValidation false lets the export run whatever the
            // filter validators say.
            button.UseSubmitBehavior = false;
            button.Text = LocalText("SAVE_BUTTON.Text");
            button.Click += Save;
            return button;
        }

        /// <summary>
        /// Builds the button which opens the print version of the report.
        /// </summary>
        private Button __BuildControlbtnPrintVersion()
        {
            Button button = new Button();
            btnPrintVersion = button;
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(this);
            button.ID = "btnPrintVersion";
            button.UseSubmitBehavior = false;
            button.CausesValidation = false;
            button.Text = LocalText("PRINT_VERSION_BUTTON.Text");
            button.Click += PrintVersion;
            return button;
        }

        /// <summary>
        /// Builds the rounded header user control.
        /// </summary>
        private roundedheader_ascx __BuildControlroundedHeader()
        {
            roundedheader_ascx header = new roundedheader_ascx();
            roundedHeader = header;
            // A user control built in code must be initialized against the page before it gets an
            // ID or properties, or its own child controls are not set up.
            header.InitializeAsUserControl(Page);
            header.ID = "roundedHeader";
            return header;
        }

        /// <summary>
        /// Builds the table header user control with the report title.
        /// </summary>
        private tableheader_ascx __BuildControltableHeader()
        {
            tableheader_ascx header = ((tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
            tableHeader = header;
            header.InitializeAsUserControl(Page);
            header.ID = "tableHeader";
            header.Text = LocalText("VERIFICATORS_GENERAL_REPORT_HEADER.Text");
            return header;
        }

        /// <summary>
        /// Builds the panel holding the table header.
        /// </summary>
        private Panel __BuildControlPanel2()
        {
            Panel panel = new Panel();
            Panel2 = panel;
            panel.ApplyStyleSheetSkin(this);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            AddParsed(panel, new LiteralControl("\r\n            "));
            AddParsed(panel, __BuildControltableHeader());
            AddParsed(panel, new LiteralControl("\r\n        "));
            return panel;
        }

        /// <summary>
        /// Builds the literal shown when there is no data.
        /// </summary>
        private DataBoundLiteralControl BuildEmptyDataLiteral()
        {
            // Two static strings and one bound slot: static 0, bound 0, static 1.
            // __DataBind__control3 fills bound slot 0 with the no-data message.
            DataBoundLiteralControl literal = new DataBoundLiteralControl(2, 1);
            literal.TemplateControl = this;
            literal.SetStaticString(0, "\r\n                ");
            literal.SetStaticString(1, "\r\n            ");
            literal.DataBinding += __DataBind__control3;
            return literal;
        }

        /// <summary>
        /// Builds the content of the empty data template.
        /// </summary>
        /// <param name="container">Template container.</param>
        private void BuildEmptyDataTemplate(Control container)
        {
            AddParsed(container, BuildEmptyDataLiteral());
        }

        /// <summary>
        /// Builds a label bound to data by the given handler.
        /// </summary>
        /// <param name="id">Identifier of the label.</param>
        /// <param name="dataBinding">Handler of the DataBinding event.</param>
        private Label BuildBoundLabel(string id, EventHandler dataBinding)
        {
            Label label = new Label();
            label.TemplateControl = this;
            label.ApplyStyleSheetSkin(this);
            label.ID = id;
            label.DataBinding += dataBinding;
            return label;
        }

        /// <summary>
        /// Places a label into an item template container.
        /// </summary>
        /// <param name="container">Template container.</param>
        /// <param name="label">Label to place.</param>
        private static void AddTemplateLabel(Control container, Label label)
        {
            AddParsed(container, new LiteralControl("\r\n                        "));
            AddParsed(container, label);
            AddParsed(container, new LiteralControl("\r\n                    "));
        }

        private void BuildUserNameTemplate(Control container)
        {
            AddTemplateLabel(container, BuildBoundLabel("lblUserName", __DataBinding__control7));
        }

        private void BuildTotalTimeTemplate(Control container)
        {
            AddTemplateLabel(container, BuildBoundLabel("lblTotalTime", __DataBinding__control11));
        }

        private void BuildDocCountTemplate(Control container)
        {
            AddTemplateLabel(container, BuildBoundLabel("lblDocCount", __DataBinding__control14));
        }

        private void BuildSpeedTemplate(Control container)
        {
            AddTemplateLabel(container, BuildBoundLabel("lblSpeed", __DataBinding__control18));
        }

        /// <summary>
        /// Builds a template column of the grid.
        /// </summary>
        /// <param name="buildItem">Method building the item template.</param>
        /// <param name="alignment">Horizontal alignment of the items.</param>
        /// <param name="sortExpression">Sort expression, or null when the column is not sortable.</param>
        /// <param name="headerKey">Resource key of the header text.</param>
        private TemplateField BuildTemplateColumn(BuildTemplateMethod buildItem, HorizontalAlign alignment, string sortExpression, string headerKey)
        {
            TemplateField field = new TemplateField();
            field.ItemTemplate = new CompiledBindableTemplateBuilder(buildItem, null);
            field.ItemStyle.HorizontalAlign = alignment;
            // A null sort expression leaves SortExpression at its default empty value, which keeps
            // the column unsortable.
            if (sortExpression != null)
                field.SortExpression = sortExpression;
            field.HeaderText = LocalText(headerKey);
            return field;
        }

        /// <summary>
        /// Builds a bound column of the grid.
        /// </summary>
        /// <param name="dataField">Bound data field.</param>
        /// <param name="sortExpression">Sort expression, or null when the column is not sortable.</param>
        /// <param name="headerKey">Resource key of the header text.</param>
        private BoundField BuildBoundColumn(string dataField, string sortExpression, string headerKey)
        {
            BoundField field = new BoundField();
            field.DataField = dataField;
            field.ItemStyle.HorizontalAlign = HorizontalAlign.Center;
            if (sortExpression != null)
                field.SortExpression = sortExpression;
            field.HeaderText = LocalText(headerKey);
            return field;
        }

        /// <summary>
        /// Fills the columns of the operators grid.
        /// </summary>
        /// <param name="columns">Column collection of the grid.</param>
        private void BuildColumns(DataControlFieldCollection columns)
        {
            // Only UserName, TaskCount and TotalTime are sortable. Doc count, uncertain symbols
            // and speed get no sort expression, so their headers are not sort links.
            columns.Add(BuildTemplateColumn(BuildUserNameTemplate, HorizontalAlign.Left, "UserName", "GRID_FIELD_OPERATOR.HeaderText"));
            columns.Add(BuildBoundColumn("TaskCount", "TaskCount", "GRID_FIELD_TASK_COUNT.HeaderText"));
            columns.Add(BuildTemplateColumn(BuildTotalTimeTemplate, HorizontalAlign.Center, "TotalTime", "GRID_FIELD_TOTAL_TIME.HeaderText"));
            // This column shows both DocCount and PageCount through a template, so it has no
            // single field to sort on.
            columns.Add(BuildTemplateColumn(BuildDocCountTemplate, HorizontalAlign.Center, null, "GRID_FIELD_DOCCOUNT.HeaderText"));
            columns.Add(BuildBoundColumn("UncertainSymbolCount", null, "GRID_FIELD_UNCERTAIN_SYMBOLS.HeaderText"));
            columns.Add(BuildTemplateColumn(BuildSpeedTemplate, HorizontalAlign.Center, null, "GRID_FIELD_SPEED.HeaderText"));
        }

        /// <summary>
        /// Builds the grid with the operators.
        /// </summary>
        private GridView __BuildControlverificatorsView()
        {
            GridView grid = new GridView();
            verificatorsView = grid;
            grid.ApplyStyleSheetSkin(this);
            grid.EmptyDataTemplate = new CompiledTemplateBuilder(BuildEmptyDataTemplate);
            grid.ID = "verificatorsView";
            grid.AllowSorting = true;
            // The grid binds by ID, so this string must match the ID given to the SqlDataSource
            // built later in the same content container.
            grid.DataSourceID = "verificatorsSource";
            grid.AutoGenerateColumns = false;
            grid.CellPadding = 4;
            grid.Width = Unit.Percentage(100);
            grid.AllowPaging = true;
            // With view state off, the grid keeps no rows between postbacks. Each postback for
            // sorting, paging or the buttons rebinds through verificatorsSource and runs the
            // stored procedure again.
            grid.EnableViewState = false;
            BuildColumns(grid.Columns);
            grid.RowCreated += RowCreated;
            grid.Sorted += ViewSorted;
            return grid;
        }

        /// <summary>
        /// Builds the frame panel around the grid.
        /// </summary>
        private Panel __BuildControlPanel1()
        {
            Panel panel = new Panel();
            Panel1 = panel;
            panel.TemplateControl = this;
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(this);
            panel.ID = "Panel1";
            AddParsed(panel, new LiteralControl("\r\n        "));
            AddParsed(panel, __BuildControlPanel2());
            AddParsed(panel, new LiteralControl("\r\n        "));
            AddParsed(panel, __BuildControlverificatorsView());
            AddParsed(panel, new LiteralControl("\r\n    "));
            return panel;
        }

        /// <summary>
        /// Builds a select parameter of the data source.
        /// </summary>
        /// <param name="name">Name of the parameter.</param>
        private static Parameter BuildDateParameter(string name)
        {
            Parameter parameter = new Parameter();
            parameter.Name = name;
            // TypeCode.DBNull leaves the parameter untyped, so whatever DataSelecting puts on the
            // command passes through without conversion.
            parameter.Type = TypeCode.DBNull;
            return parameter;
        }

        /// <summary>
        /// Builds the data source of the report.
        /// </summary>
        private SqlDataSource __BuildControlverificatorsSource()
        {
            SqlDataSource source = new SqlDataSource();
            verificatorsSource = source;
            source.TemplateControl = this;
            source.ID = "verificatorsSource";
            // Runs as a stored procedure. The dateFrom and dateTo parameters are added with no
            // value, so DataSelecting is where the command gets its real date range before it
            // executes.
            source.SelectCommand = "EventLog_GetVerificatorsGeneralReport";
            source.SelectCommandType = SqlDataSourceCommandType.StoredProcedure;
            source.SelectParameters.Add(BuildDateParameter("dateFrom"));
            source.SelectParameters.Add(BuildDateParameter("dateTo"));
            source.Selecting += DataSelecting;
            return source;
        }

        /// <summary>
        /// Builds the main content of the page.
        /// </summary>
        /// <param name="container">Content container.</param>
        private void __BuildControldataContent(Control container)
        {
            // The literal markup places the two buttons side by side in a one-row table with a
            // 2-pixel spacer cell, followed by two line breaks before the report frame.
            AddParsed(container, new LiteralControl("\r\n    <table cellspacing=\"0\" cellpadding=\"0\"><tr>\r\n        <td>\r\n            "));
            AddParsed(container, __BuildControlbtnSave());
            AddParsed(container, new LiteralControl("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            "));
            AddParsed(container, __BuildControlbtnPrintVersion());
            AddParsed(container, new LiteralControl("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    "));
            AddParsed(container, __BuildControlroundedHeader());
            AddParsed(container, new LiteralControl("\r\n    "));
            AddParsed(container, __BuildControlPanel1());
            AddParsed(container, new LiteralControl("\r\n    "));
            AddParsed(container, __BuildControlverificatorsSource());
            AddParsed(container, new LiteralControl("\r\n"));
        }

        /// <summary>
        /// Sets page properties and attaches the main content.
        /// </summary>
        /// <param name="page">The page being built.</param>
        private void __BuildControlTree(verificatorsgeneralreport_aspx page)
        {
            page.MasterPageFile = "Filtered.master";
            page.UICulture = "auto";
            page.Theme = "DefaultTheme";
            // View state is never encrypted, so no control on this page should put sensitive
            // values into it.
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
            page.MaintainScrollPositionOnPostBack = true;
            // Runs after UICulture is set to "auto" and before the content and Title are built, so
            // LocalText for the title and later controls resolves against the request's culture.
            InitializeCulture();
            // MainContent must match a ContentPlaceHolder ID in Filtered.master, or the page fails
            // when the master is applied.
            AddContentTemplate("MainContent", new CompiledTemplateBuilder(__BuildControldataContent));
            page.Title = LocalText("PAGE_NAME.Title");
        }

        #endregion

        //------------------------------------------------------------------------//
        #region DataBinding methods

        /// <summary>
        /// Sets the message shown when there are no verified tasks.
        /// </summary>
        /// <param name="sender">Object witch raised the event.</param>
        /// <param name="e">Contains event data.</param>
        public void __DataBind__control3(object sender, System.EventArgs e)
        {
            System.Web.UI.DataBoundLiteralControl target;
            System.Web.UI.WebControls.GridViewRow Container;

            target = ((System.Web.UI.DataBoundLiteralControl)(sender));
            Container = ((System.Web.UI.WebControls.GridViewRow)(target.BindingContainer));
            // The only content is the resource text MSG_NO_VERIFIED_TASKS. The Container cast
            // above is kept but never used, and it throws if the binding container is not a
            // GridViewRow.
            target.SetDataBoundString(0, System.Convert.ToString(GetLocalResourceObject("MSG_NO_VERIFIED_TASKS")));
        }

        /// <summary>
        /// Set title of operator into grid view.
        /// </summary>
        /// <param name="sender">Object witch raised the event.</param>
        /// <param name="e">Contains event data.</param>
        public void __DataBinding__control7(object sender, System.EventArgs e)
        {
            System.Web.UI.WebControls.Label target;
            System.Web.UI.IDataItemContainer Container;

            target = ((System.Web.UI.WebControls.Label)(sender));
            Container = ((System.Web.UI.IDataItemContainer)(target.BindingContainer));
            // The stored user name is mapped to a full name first. That result is HTML-encoded
            // because Label.Text renders without encoding.
            target.Text = System.Convert.ToString(System.Web.HttpUtility.HtmlEncode(SqlDBManager.GetUserFullName(System.Convert.ToString(Eval("UserName")))));
        }

        /// <summary>
        /// Set total time of operator into grid view.
        /// </summary>
        /// <param name="sender">Object witch raised the event.</param>
        /// <param name="e">Contains event data.</param>
        public void __DataBinding__control11(object sender, System.EventArgs e)
        {
            System.Web.UI.WebControls.Label target;
            System.Web.UI.IDataItemContainer Container;

            target = ((System.Web.UI.WebControls.Label)(sender));
            Container = ((System.Web.UI.IDataItemContainer)(target.BindingContainer));
            // TotalTime is read as Int32, so a NULL column throws an InvalidCastException and a
            // value above int.MaxValue throws an OverflowException. Its unit is whatever
            // Utility.GetTimeInHours expects.
            target.Text = System.Convert.ToString(Utility.GetTimeInHours(System.Convert.ToInt32(Eval("TotalTime"))));
        }

        /// <summary>
        /// Set doc and page count of operator into grid view.
        /// </summary>
        /// <param name="sender">Object witch raised the event.</param>
        /// <param name="e">Contains event data.</param>
        public void __DataBinding__control14(object sender, System.EventArgs e)
        {
            System.Web.UI.WebControls.Label target;
            System.Web.UI.IDataItemContainer Container;

            target = ((System.Web.UI.WebControls.Label)(sender));
            Container = ((System.Web.UI.IDataItemContainer)(target.BindingContainer));
            // Renders as documents followed by pages in parentheses, for example DocCount 12 and
            // PageCount 40 give "12 (40)". A NULL in either column throws while binding.
            target.Text = System.Convert.ToString(System.Convert.ToInt32(Eval("DocCount")) + " (" + System.Convert.ToInt32(Eval("PageCount")) + ")");
        }

        /// <summary>
        /// Set processing speed of operator into grid view.
        /// </summary>
        /// <param name="sender">Object witch raised the event.</param>
        /// <param name="e">Contains event data.</param>
        public void __DataBinding__control18(object sender, System.EventArgs e)
        {
            System.Web.UI.WebControls.Label target;
            System.Web.UI.IDataItemContainer Container;

            target = ((System.Web.UI.WebControls.Label)(sender));
            Container = ((System.Web.UI.IDataItemContainer)(target.BindingContainer));
            // Speed is computed per row from TotalTime and PageCount. Rows with zero time or zero
            // pages rely on Utility.GetProcessingSpeed to handle them.
            target.Text = System.Convert.ToString(Utility.GetProcessingSpeed(System.Convert.ToInt32(Eval("TotalTime")), System.Convert.ToInt32(Eval("PageCount"))));
        }

        #endregion

        //------------------------------------------------------------------------//
        #region Page overrides

        /// <summary>
        /// Builds the control tree of the page.
        /// </summary>
        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            __BuildControlTree(this);
            // Request validation is switched on only after the tree is built, so any posted form
            // or query value with markup raises an HttpRequestValidationException when it is first
            // read.
            Request.ValidateInput();
        }

        /// <summary>
        /// Returns the hash code identifying this page type.
        /// </summary>
        public override int GetTypeHashCode()
        {
            // This fixed value identifies the page type to the framework. It must stay constant
            // for the page's view state to remain valid.
            return 112582422;
        }

        /// <summary>
        /// Processes the request.
        /// </summary>
        /// <param name="context">Current HTTP context.</param>
        public override void ProcessRequest(System.Web.HttpContext context)
        {
            base.ProcessRequest(context);
        }

        #endregion
    }
}
