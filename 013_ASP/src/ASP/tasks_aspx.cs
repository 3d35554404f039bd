/*
 * Builds and serves a localized page listing project tasks in a sortable, paged grid filled by a
 * stored procedure, with Save and Print version buttons above it. The constructor fills shared
 * static state once per type (a file-dependency list) and sets per-instance settings.
 * FrameworkInitialize then runs __BuildControlTree, which registers the MainContent template. When
 * that template runs, __BuildControldataContent calls the builder methods below, each creating one
 * control and attaching its children or columns. Per-row label text comes from DataBinding
 * handlers that read fields of the current data item through Eval while the grid binds rows.
 */
#pragma warning disable 1591

namespace ASP
{
    
    
    /// <summary>
    ///tasks_aspx class.
    ///</summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class tasks_aspx : MonitoringTasks, System.Web.IHttpHandler {
        
        /// <summary>
        /// One-time guard for the static setup in the constructor; after the first instance sets it
        /// to true, later instances reuse the shared dependency list.
        /// </summary>
        private static bool @__initialized;
        
        /// <summary>
        /// Always null here; FrameworkInitialize passes it to SetStringResourcePointer, so the page
        /// uses no shared string resource block.
        /// </summary>
        private static object @__stringResource;
        
        /// <summary>
        /// Wrapped file-dependency list, built once in the constructor and shared by every
        /// instance; FrameworkInitialize attaches it to each page so that a change to any listed
        /// file is tracked by the framework.
        /// </summary>
        private static object @__fileDependencies;
        
        /// <summary>
        /// Sets the page's virtual path on every instance, but builds the dependency list only on
        /// the first construction, guarded by __initialized.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public tasks_aspx() {
            string[] dependencies;
            this.AppRelativeVirtualPath = "~/Tasks.aspx";
            if ((tasks_aspx.@__initialized == false)) {
                tasks_aspx.@__stringResource = null;
                // Sixteen virtual paths: the page and its code file, the three master pages it
                // depends on, and the user controls with their code files. Adding a dependency
                // means growing this array size as well as adding an element, or the extra index
                // throws.
                dependencies = new string[16];
                dependencies[0] = "~/TableHeader.ascx";
                dependencies[1] = "~/Filtered.master";
                dependencies[2] = "~/BlueRoundedFooter.ascx";
                dependencies[3] = "~/Filtered.master.cs";
                dependencies[4] = "~/TableHeader.ascx.cs";
                dependencies[5] = "~/Tasks.aspx.cs";
                dependencies[6] = "~/BlueRoundedFooter.ascx.cs";
                dependencies[7] = "~/BlueRoundedHeader.ascx";
                dependencies[8] = "~/Monitoring.master.cs";
                dependencies[9] = "~/Monitoring.master";
                dependencies[10] = "~/Project.master";
                dependencies[11] = "~/Project.master.cs";
                dependencies[12] = "~/BlueRoundedHeader.ascx.cs";
                dependencies[13] = "~/Tasks.aspx";
                dependencies[14] = "~/RoundedHeader.ascx.cs";
                dependencies[15] = "~/RoundedHeader.ascx";
                // The raw path array is converted once into the framework's wrapped form and
                // stored statically; the flag is set only after this succeeds, so a failure here
                // leaves setup to be retried by the next instance.
                tasks_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                tasks_aspx.@__initialized = true;
            }
            // ScriptTimeout is in seconds and is set on every instance, outside the one-time
            // block; 30,000,000 seconds is roughly 347 days.
            this.Server.ScriptTimeout = 30000000;
        }
        
        #region Control Tree Building
        
        /// <summary>
        /// Creates the Save button, stores it in the btnSave field so page code can reach it, and
        /// wires its Click to the Save handler.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button @__BuildControlbtnSave() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnSave = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnSave";
            @__ctrl.Text = "Save";
            // With UseSubmitBehavior off the button posts back through client script instead of
            // acting as a native submit button, and with CausesValidation off the Save handler
            // runs without page validators being checked first.
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.CausesValidation = false;
            // The literal "Save" set above is always overwritten by the local resource; if the
            // resource is missing, Convert.ToString(null) yields an empty string, so the button
            // shows no caption rather than the literal.
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("SAVE_TASKS.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new System.EventHandler(this.Save);
            return @__ctrl;
        }
        
        /// <summary>
        /// Print version button built the same way as Save: no validation, script postback, caption
        /// from the PRINT_VERSION_BUTTON resource, Click routed to PrintVersion.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button @__BuildControlbtnPrintVersion() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnPrintVersion = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPrintVersion";
            @__ctrl.Text = "Print version";
            @__ctrl.CausesValidation = false;
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("PRINT_VERSION_BUTTON.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new System.EventHandler(this.PrintVersion);
            return @__ctrl;
        }
        
        /// <summary>
        /// The rounded header control is created directly with new and then initialized as a user
        /// control of this page, so its own initialization sees the page before it is added to the
        /// tree.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private roundedheader_ascx @__BuildControlroundedHeader() {
            roundedheader_ascx @__ctrl;
            @__ctrl = new roundedheader_ascx();
            this.roundedHeader = @__ctrl;
            global::System.Web.UI.TemplateControl @__parser = this;
            ((global::System.Web.UI.UserControl)(@__ctrl)).InitializeAsUserControl(@__parser.Page);
            @__ctrl.ID = "roundedHeader";
            return @__ctrl;
        }
        
        /// <summary>
        /// The table header is loaded from its .ascx path through LoadControl and cast to its
        /// class, so the cast fails if that path maps to another type.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private tableheader_ascx @__BuildControltableHeader() {
            tableheader_ascx @__ctrl;
            @__ctrl = ((tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
            this.tableHeader = @__ctrl;
            global::System.Web.UI.TemplateControl @__parser = this;
            ((global::System.Web.UI.UserControl)(@__ctrl)).InitializeAsUserControl(@__parser.Page);
            @__ctrl.ID = "tableHeader";
            @__ctrl.Text = "Задания:";
            // As with the buttons, the literal header text is replaced by the TASK_LIST_HEADER
            // resource; only the resource value is ever shown.
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("TASK_LIST_HEADER.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Panel styled with the TableHeader CSS class that wraps the table header control between
        /// two whitespace literals; Panel1 places it directly above the grid.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlPanel2() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel2 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel2";
            @__ctrl.CssClass = "TableHeader";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));
            tableheader_ascx @__ctrl1 = this.@__BuildControltableHeader();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            return @__ctrl;
        }
        
        /// <summary>
        /// Empty-data content for the grid: a literal with two static strings and one data-bound
        /// slot. It renders static 0, then data-bound slot 0, then static 1, so the message sits
        /// between the two whitespace runs.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl @__BuildControl__control3() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                ");
            @__ctrl.SetStaticString(1, "\r\n            ");
            // Slot 0 stays unset until this handler runs on DataBinding; the grid's empty-data row
            // must be data-bound for the message to appear.
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBind__control3);
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the single data-bound slot with the value Utility.IIF returns for the grid's
        /// EmptyDataText and the MSG_NO_TASKS resource message.
        /// </summary>
        public void @__DataBind__control3(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            System.Web.UI.WebControls.GridViewRow BindingContainer = ((System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            // Unlike the other resource lookups, this one calls ToString on the result directly,
            // so the MSG_NO_TASKS resource has to exist for the empty-grid message to render.
            @__ctrl.SetDataBoundString(0, System.Convert.ToString(Utility.IIF(this.tasksView.EmptyDataText, this.GetLocalResourceObject("MSG_NO_TASKS").ToString()), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        /// <summary>
        /// Template body for EmptyDataTemplate: each time the template is instantiated into a
        /// container, one fresh empty-data literal is added to it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(System.Web.UI.Control @__ctrl) {
            System.Web.UI.DataBoundLiteralControl @__ctrl1 = this.@__BuildControl__control3();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// First grid column, bound straight to the Id field, centred and sortable by Id; its
        /// header text comes from the GRID_FIELD_ID resource, replacing the literal "Id".
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField @__BuildControl__control5() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            @__ctrl.DataField = "Id";
            @__ctrl.HeaderText = "Id";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.SortExpression = "Id";
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_ID.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Priority label created for each row the template is instantiated in; its text is set
        /// only when the row is data-bound.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control8() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPriority";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control8);
            return @__ctrl;
        }
        
        /// <summary>
        /// Reads Priority from the current row's data item and turns it into a display name through
        /// ResourceHelper.LoadPriorityName. Convert.ToInt32 throws on DBNull, so every row needs a
        /// non-null Priority.
        /// </summary>
        public void @__DataBinding__control8(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(ResourceHelper.LoadPriorityName(System.Convert.ToInt32(this.Eval("Priority"))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control7(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control8();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// Priority column: its item template runs __BuildControl__control7 per row; sorting uses
        /// the Priority field while the cell shows the resource name rather than the raw number.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control6() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control7), null);
            @__ctrl.HeaderText = "Priority";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.SortExpression = "Priority";
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_PRIORITY.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control11() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblUserName";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control11);
            return @__ctrl;
        }
        
        /// <summary>
        /// User name text comes from GetUserName with the UserName and SessionUserName fields,
        /// converted by Convert.ToString, where a DBNull becomes an empty string; the result is
        /// HTML-encoded before it becomes the label text.
        /// </summary>
        public void @__DataBinding__control11(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(System.Web.HttpUtility.HtmlEncode(this.GetUserName(System.Convert.ToString(this.Eval("UserName")), System.Convert.ToString(this.Eval("SessionUserName")))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control10(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control11();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// User name column, sortable by the UserName field even though its cell text is computed
        /// by GetUserName from two fields.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control9() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control10), null);
            @__ctrl.HeaderText = "User name";
            @__ctrl.SortExpression = "UserName";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_USER.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control14() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblBatchName";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control14);
            return @__ctrl;
        }
        
        /// <summary>
        /// Batch name text comes from Utility.GetBatchNameForTask with the BatchName and the
        /// integer State of the row, then is HTML-encoded; State must not be DBNull because
        /// Convert.ToInt32 throws on it.
        /// </summary>
        public void @__DataBinding__control14(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(System.Web.HttpUtility.HtmlEncode(Utility.GetBatchNameForTask(System.Convert.ToString(this.Eval("BatchName")), System.Convert.ToInt32(this.Eval("State")))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control13(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control14();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// Batch name column, sortable by BatchName, left-aligned, header from
        /// GRID_FIELD_BATCH_NAME.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control12() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control13), null);
            @__ctrl.HeaderText = "Batch name";
            @__ctrl.SortExpression = "BatchName";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_BATCH_NAME.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control17() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblDocCount";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control17);
            return @__ctrl;
        }
        
        /// <summary>
        /// Document and page count text comes from Utility.GetDocPagesCountForTask with DocCount,
        /// PageCount and State; all three are converted with Convert.ToInt32, so each must be
        /// present and numeric in every row.
        /// </summary>
        public void @__DataBinding__control17(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(Utility.GetDocPagesCountForTask(System.Convert.ToInt32(this.Eval("DocCount")), System.Convert.ToInt32(this.Eval("PageCount")), System.Convert.ToInt32(this.Eval("State"))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control16(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control17();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// This column sets no SortExpression, so unlike the other template columns its header does
        /// not offer sorting.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control15() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control16), null);
            @__ctrl.HeaderText = "DocPagesCount";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_DOCPAGE_COUNT.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control20() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblStage";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control20);
            return @__ctrl;
        }
        
        /// <summary>
        /// Stage text comes from ResourceHelper.LoadStageName with the integer StageType and the
        /// StageName string of the row; the result is assigned without HTML encoding.
        /// </summary>
        public void @__DataBinding__control20(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(ResourceHelper.LoadStageName(System.Convert.ToInt32(this.Eval("StageType")), System.Convert.ToString(this.Eval("StageName"))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control19(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control20();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// Stage column: the cell shows a name, but sorting uses StageType, so rows sort by the
        /// stage type value, not alphabetically by the shown name.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control18() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control19), null);
            @__ctrl.HeaderText = "Stage name";
            @__ctrl.SortExpression = "StageType";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_STAGE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label @__BuildControl__control23() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblState";
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control23);
            return @__ctrl;
        }
        
        /// <summary>
        /// Task state text comes from ResourceHelper.LoadTaskStateName with the integer State;
        /// State is also read by the batch name and doc count columns, so all three rely on it
        /// being non-null.
        /// </summary>
        public void @__DataBinding__control23(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            System.Web.UI.IDataItemContainer Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.Text = System.Convert.ToString(ResourceHelper.LoadTaskStateName(System.Convert.ToInt32(this.Eval("State"))), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control22(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control23();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
        }
        
        /// <summary>
        /// State column, sortable by the State field, header from GRID_FIELD_STATE.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control21() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control22), null);
            @__ctrl.HeaderText = "TaskState";
            @__ctrl.SortExpression = "State";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.HeaderText = System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_STATE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the columns in display order: Id, Priority, User name, Batch name, Doc/pages count,
        /// Stage, State. Column indexes used elsewhere follow this order, so reordering these calls
        /// shifts them.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(System.Web.UI.WebControls.DataControlFieldCollection @__ctrl) {
            System.Web.UI.WebControls.BoundField @__ctrl1 = this.@__BuildControl__control5();
            @__ctrl.Add(@__ctrl1);
            System.Web.UI.WebControls.TemplateField @__ctrl2 = this.@__BuildControl__control6();
            @__ctrl.Add(@__ctrl2);
            System.Web.UI.WebControls.TemplateField @__ctrl3 = this.@__BuildControl__control9();
            @__ctrl.Add(@__ctrl3);
            System.Web.UI.WebControls.TemplateField @__ctrl4 = this.@__BuildControl__control12();
            @__ctrl.Add(@__ctrl4);
            System.Web.UI.WebControls.TemplateField @__ctrl5 = this.@__BuildControl__control15();
            @__ctrl.Add(@__ctrl5);
            System.Web.UI.WebControls.TemplateField @__ctrl6 = this.@__BuildControl__control18();
            @__ctrl.Add(@__ctrl6);
            System.Web.UI.WebControls.TemplateField @__ctrl7 = this.@__BuildControl__control21();
            @__ctrl.Add(@__ctrl7);
        }
        
        /// <summary>
        /// Builds the task grid and stores it in tasksView; the empty-data binder reads this field,
        /// so it must be assigned before any data binding.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.GridView @__BuildControltasksView() {
            System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.GridView();
            this.tasksView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            // Template shown when the data source returns no rows; it holds the message literal
            // built by __BuildControl__control3.
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control2));
            @__ctrl.ID = "tasksView";
            // Links the grid to the SqlDataSource by its ID; the source is added later in the same
            // content template, and the grid finds it by that ID when it binds.
            @__ctrl.DataSourceID = "tasksSource";
            // Paging shows 20 rows per page; with a data source control the grid handles paging
            // and sorting itself, subject to the handlers wired below.
            @__ctrl.PageSize = 20;
            // Each row's key is its Id value, so the grid's DataKeys hold the task ids of the rows
            // on the current page.
            @__ctrl.DataKeyNames = new string[] {
                    "Id"};
            @__ctrl.AllowSorting = true;
            // Columns are not generated from the result set; only the seven columns added by
            // __BuildControl__control4 appear.
            @__ctrl.AutoGenerateColumns = false;
            @__ctrl.CellPadding = 4;
            @__ctrl.AllowPaging = true;
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(100D, System.Web.UI.WebControls.UnitType.Percentage);
            this.@__BuildControl__control4(@__ctrl.Columns);
            // RowCreated runs as each row, header and pager included, is created; Sorted runs
            // after the grid changes its sort.
            @__ctrl.RowCreated += new System.Web.UI.WebControls.GridViewRowEventHandler(this.RowCreated);
            @__ctrl.Sorted += new System.EventHandler(this.ViewSorted);
            return @__ctrl;
        }
        
        /// <summary>
        /// Outer frame panel holding the header panel above the grid.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlPanel1() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel1 = @__ctrl;
            @__ctrl.TemplateControl = this;
            // SkinID is set before ApplyStyleSheetSkin because the skin applied is chosen by
            // SkinID; setting it afterwards would apply the default skin instead.
            @__ctrl.SkinID = "TableFramePanel";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            System.Web.UI.WebControls.Panel @__ctrl1 = this.@__BuildControlPanel2();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            System.Web.UI.WebControls.GridView @__ctrl2 = this.@__BuildControltasksView();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            return @__ctrl;
        }
        
        /// <summary>
        /// projectId parameter, typed Int32 with a default of -1, which is the value passed when
        /// nothing else assigns it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control25() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "projectId";
            @__ctrl.Type = System.TypeCode.Int32;
            @__ctrl.DefaultValue = "-1";
            return @__ctrl;
        }
        
        /// <summary>
        /// The userId, stageIds, priority, state and batchId parameters all use TypeCode.DBNull and
        /// set no default value.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control26() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "userId";
            @__ctrl.Type = System.TypeCode.DBNull;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control27() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "stageIds";
            @__ctrl.Type = System.TypeCode.DBNull;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control28() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "priority";
            @__ctrl.Type = System.TypeCode.DBNull;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control29() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "state";
            @__ctrl.Type = System.TypeCode.DBNull;
            return @__ctrl;
        }
        
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control30() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "batchId";
            @__ctrl.Type = System.TypeCode.DBNull;
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the six select parameters in the order projectId, userId, stageIds, priority,
        /// state, batchId.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control24(System.Web.UI.WebControls.ParameterCollection @__ctrl) {
            System.Web.UI.WebControls.Parameter @__ctrl1 = this.@__BuildControl__control25();
            @__ctrl.Add(@__ctrl1);
            System.Web.UI.WebControls.Parameter @__ctrl2 = this.@__BuildControl__control26();
            @__ctrl.Add(@__ctrl2);
            System.Web.UI.WebControls.Parameter @__ctrl3 = this.@__BuildControl__control27();
            @__ctrl.Add(@__ctrl3);
            System.Web.UI.WebControls.Parameter @__ctrl4 = this.@__BuildControl__control28();
            @__ctrl.Add(@__ctrl4);
            System.Web.UI.WebControls.Parameter @__ctrl5 = this.@__BuildControl__control29();
            @__ctrl.Add(@__ctrl5);
            System.Web.UI.WebControls.Parameter @__ctrl6 = this.@__BuildControl__control30();
            @__ctrl.Add(@__ctrl6);
        }
        
        /// <summary>
        /// Data source for the grid: it runs the Task_GetProjectTasks stored procedure with the six
        /// parameters, and is stored in the tasksSource field.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.SqlDataSource @__BuildControltasksSource() {
            System.Web.UI.WebControls.SqlDataSource @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.SqlDataSource();
            this.tasksSource = @__ctrl;
            global::System.Web.UI.TemplateControl @__parser = this;
            @__ctrl.TemplateControl = @__parser;
            @__ctrl.ID = "tasksSource";
            // Because SelectCommandType is StoredProcedure, SelectCommand is a procedure name
            // rather than SQL text, and the parameters are passed by name.
            @__ctrl.SelectCommand = "Task_GetProjectTasks";
            @__ctrl.SelectCommandType = System.Web.UI.WebControls.SqlDataSourceCommandType.StoredProcedure;
            this.@__BuildControl__control24(@__ctrl.SelectParameters);
            // DataSelecting runs before each select and receives the command about to execute,
            // where parameter values can still be changed.
            @__ctrl.Selecting += new System.Web.UI.WebControls.SqlDataSourceSelectingEventHandler(this.DataSelecting);
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the MainContent placeholder. The calls run in markup order, so render order is:
        /// button table, two breaks, rounded header, framed grid, then the data source, which
        /// renders nothing visible, and trailing breaks.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControldataContent(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            // Raw HTML around the buttons is added as literal controls, so the table tags are
            // split across several literals between the button controls.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <table cellspacing=\"0\" cellpadding=\"0\"><tr>\r\n        <td>\r\n            "));
            System.Web.UI.WebControls.Button @__ctrl1 = this.@__BuildControlbtnSave();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            "));
            System.Web.UI.WebControls.Button @__ctrl2 = this.@__BuildControlbtnPrintVersion();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    "));
            roundedheader_ascx @__ctrl3 = this.@__BuildControlroundedHeader();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            System.Web.UI.WebControls.Panel @__ctrl4 = this.@__BuildControlPanel1();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            // The data source is added after the grid that refers to it; resolving DataSourceID by
            // ID works in either order, since binding happens after the tree is built.
            System.Web.UI.WebControls.SqlDataSource @__ctrl5 = this.@__BuildControltasksSource();
            @__parser.AddParsedSubObject(@__ctrl5);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <br />\r\n    <br />    \r\n"));
        }

        /// <summary>
        /// Sets page-level options, then registers the content template; the template runs later,
        /// when the master page instantiates it, not inside this method.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(tasks_aspx @__ctrl) {
            // The master page must be set here, before the page's controls are created, because
            // the page framework rejects a MasterPageFile change after its PreInit stage.
            @__ctrl.MasterPageFile = "Filtered.master";
            // UICulture "auto" takes the culture from the browser's Accept-Language header, which
            // decides which local resource set the lookups use.
            @__ctrl.UICulture = "auto";
            @__ctrl.Theme = "DefaultTheme";
            // View state for this page is never encrypted, whatever the controls request.
            @__ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            @__ctrl.MaintainScrollPositionOnPostBack = true;
            // InitializeCulture runs after UICulture is set and before any GetLocalResourceObject
            // call, so the title and all control captions use the request's culture.
            this.InitializeCulture();
            // "MainContent" must match a content placeholder name in the master chain.
            this.AddContentTemplate(@"MainContent", new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControldataContent)));
            // The page title is the PAGE_NAME resource; a missing resource gives an empty title,
            // since Convert.ToString turns null into an empty string.
            @__ctrl.Title = System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), global::System.Globalization.CultureInfo.CurrentCulture);
        }

        #endregion

        #region Framework Housekeeping
        
        /// <summary>
        /// Order matters: the base setup first, then the string resource pointer, then the control
        /// tree, then the shared file dependencies, and finally request input validation.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(tasks_aspx.@__stringResource, 0);
            this.@__BuildControlTree(this);
            this.AddWrappedFileDependencies(tasks_aspx.@__fileDependencies);
            // ValidateInput turns on validation of the form, query string and cookie collections,
            // which are checked when they are read later in the request, not at this point.
            this.Request.ValidateInput();
        }
        
        /// <summary>
        /// Returns a fixed constant instead of computing a hash, so the value stays the same across
        /// requests and instances of this page type.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            return -614398675;
        }
        
        /// <summary>
        /// Handles the request through the base page pipeline without extra work.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(global::System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
        #endregion
    }
}

#pragma warning restore 1591
