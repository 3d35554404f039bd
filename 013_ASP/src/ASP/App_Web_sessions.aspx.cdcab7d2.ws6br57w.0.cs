/*
 * Builds and renders the server control tree of the session administration page on top of
 * AdministrationSessions, whose members (Save, PrintVersion, Delete, RowCreated, ViewSorted,
 * DataSelecting, GetBatchTypeName and the control fields) it connects to the controls it creates.
 * FrameworkInitialize runs the tree builder, which sets the master page, culture, theme and title,
 * and registers a template for the MainContent placeholder. When the master page instantiates that
 * template, it creates three buttons, a rounded header, a framed panel holding a sortable,
 * pageable GridView, and a SqlDataSource that calls a stored procedure with five parameters. The
 * grid finds that source through the ID string sessionsSource. The content render method then
 * writes inline script and markup and renders the six content children by index, so their add
 * order and render order must agree.
 */
#pragma warning disable 1591

namespace ASP {
    
    
    /// <summary>
    /// sessions_aspx class.
    /// </summary>
    /// <remarks>
    /// Auto-generated class.
    /// </remarks>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class sessions_aspx : global::AdministrationSessions, global::System.Web.IHttpHandler {
        /// <summary>
        /// Shared by every instance in the application domain. It is false until the first
        /// constructor has filled the dependency list, so later instances skip that block and reuse
        /// the cached static values.
        /// </summary>
        private static bool @__initialized;
        /// <summary>
        /// Passed to SetStringResourcePointer in FrameworkInitialize; the constructor stores null
        /// here before any instance reaches that call.
        /// </summary>
        private static object @__stringResource;
        
        /// <summary>
        /// Holds the wrapped form of the sixteen dependency paths. It is built once by the first
        /// constructor and attached to each page instance in FrameworkInitialize, so a change to
        /// any listed file invalidates the compiled page.
        /// </summary>
        private static object @__fileDependencies;
        
        /// <summary>
        /// Sets the page's virtual path on each instance, fills the shared dependency list only for
        /// the first instance, and raises the script timeout for every request this instance
        /// serves.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public sessions_aspx() {
            string[] dependencies;
            // GetLocalResourceObject looks up its resource file from the page's virtual path.
            // Every localized caption, header and message below depends on this value matching the
            // page's real location.
            this.AppRelativeVirtualPath = "~/Sessions.aspx";
            // The guard runs the block only while the static flag is false. The flag is set at the
            // end of the block, so the list is wrapped once and then reused by every later
            // instance.
            if ((global::ASP.sessions_aspx.@__initialized == false)) {
                global::ASP.sessions_aspx.@__stringResource = null;
                // The array length must equal the number of paths assigned below, indices 0 to 15.
                // Adding a seventeenth path without enlarging the array throws
                // IndexOutOfRangeException on the first request.
                dependencies = new string[16];
                dependencies[0] = "~/TableHeader.ascx";
                dependencies[1] = "~/Filtered.master";
                dependencies[2] = "~/BlueRoundedFooter.ascx";
                dependencies[3] = "~/Filtered.master.cs";
                dependencies[4] = "~/TableHeader.ascx.cs";
                dependencies[5] = "~/BlueRoundedHeader.ascx";
                dependencies[6] = "~/Sessions.aspx";
                dependencies[7] = "~/BlueRoundedFooter.ascx.cs";
                dependencies[8] = "~/Monitoring.master.cs";
                dependencies[9] = "~/Monitoring.master";
                dependencies[10] = "~/Project.master";
                dependencies[11] = "~/Project.master.cs";
                dependencies[12] = "~/BlueRoundedHeader.ascx.cs";
                dependencies[13] = "~/RoundedHeader.ascx.cs";
                dependencies[14] = "~/RoundedHeader.ascx";
                dependencies[15] = "~/Sessions.aspx.cs";
                // The wrapped list is cached in the static field. FrameworkInitialize hands the
                // same object to every instance instead of rebuilding it per request.
                global::ASP.sessions_aspx.@__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                global::ASP.sessions_aspx.@__initialized = true;
            }
            // HttpServerUtility.ScriptTimeout is measured in seconds. Setting it here applies the
            // value to every request this instance serves, before any page event runs.
            this.Server.ScriptTimeout = 30000000;
        }
        
        /// <summary>
        /// Creates the save button, stores it in the btnSave field so base-class code can reach it,
        /// localizes its caption and routes its click to the Save handler.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnSave() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            #line 107 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // Assigning the field right after construction makes the button reachable through
            // btnSave from this point on. Base-class handlers read it only after the content
            // template has been instantiated.
            this.btnSave = @__ctrl;
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // Binds the button to this page as its template control, so relative lookups and the
            // event handler below resolve against this page.
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // Any style-sheet skin of the page is applied first, so the explicit property values
            // set afterwards take precedence over the skin.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            @__ctrl.ID = "btnSave";
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // This literal is overwritten by the resource lookup further down. The caption shown
            // is the localized SAVE_BUTTON.Text; if the lookup yields null, Convert.ToString makes
            // the caption an empty string.
            @__ctrl.Text = "Save";
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // The click skips page validation, so the Save handler runs even when validators on
            // the page report errors.
            @__ctrl.CausesValidation = false;
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // With submit behavior off, the button renders as a plain button that posts back
            // through client-side postback script instead of acting as the form's native submit.
            @__ctrl.UseSubmitBehavior = false;
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("SAVE_BUTTON.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            #line default
            #line hidden
            #line 107 "Sessions.aspx"
            // Save is a base-class member. It runs during postback event handling when this button
            // caused the postback.
            @__ctrl.Click += new global::System.EventHandler(this.Save);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the print-version button with the same steps as the save button: field
        /// assignment, skin, fixed ID, localized caption, no validation, script postback, and its
        /// click routed to PrintVersion.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnPrintVersion() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            #line 108 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            this.btnPrintVersion = @__ctrl;
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.ID = "btnPrintVersion";
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            // Replaced below by the PRINT_VERSION_BUTTON.Text resource value, so this literal is
            // never what the user sees.
            @__ctrl.Text = "Print version";
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.CausesValidation = false;
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.UseSubmitBehavior = false;
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("PRINT_VERSION_BUTTON.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            #line default
            #line hidden
            #line 108 "Sessions.aspx"
            // PrintVersion, defined on the base class, handles this button's postback.
            @__ctrl.Click += new global::System.EventHandler(this.PrintVersion);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Instantiates the rounded header user control directly by type and keeps it in the
        /// roundedHeader field. It is placed as the third content child, which the render method
        /// emits after the button table.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::ASP.roundedheader_ascx @__BuildControlroundedHeader() {
            global::ASP.roundedheader_ascx @__ctrl;
            #line 110 "Sessions.aspx"
            @__ctrl = new global::ASP.roundedheader_ascx();
            #line default
            #line hidden
            #line 110 "Sessions.aspx"
            this.roundedHeader = @__ctrl;
            #line default
            #line hidden
            #line 110 "Sessions.aspx"
            // A user control created in code must be initialized against the hosting page before
            // use. This call runs the control's own initialization so its children exist when it
            // is rendered.
            @__ctrl.InitializeAsUserControl(this.Page);
            #line default
            #line hidden
            #line 110 "Sessions.aspx"
            @__ctrl.ID = "roundedHeader";
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Loads the table header user control from its virtual path, keeps it in the tableHeader
        /// field, initializes it against the page and gives it a localized caption. It ends up as a
        /// child of Panel2.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::ASP.tableheader_ascx @__BuildControltableHeader() {
            global::ASP.tableheader_ascx @__ctrl;
            #line 124 "Sessions.aspx"
            // LoadControl returns a Control. The cast throws InvalidCastException if the file at
            // this path compiles to a type other than tableheader_ascx.
            @__ctrl = ((global::ASP.tableheader_ascx)(this.LoadControl("~/TableHeader.ascx")));
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            this.tableHeader = @__ctrl;
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            @__ctrl.InitializeAsUserControl(this.Page);
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            @__ctrl.ID = "tableHeader";
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            // Immediately replaced by the SESSION_LIST_HEADER.Text resource value on the next
            // step, so only the localized text is rendered.
            @__ctrl.Text = "Сессии:";
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("SESSION_LIST_HEADER.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the header strip above the grid: a panel with CSS class TableHeader that contains
        /// whitespace, the table header control, and more whitespace. The result is the first
        /// non-whitespace child of Panel1.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Panel @__BuildControlPanel2() {
            global::System.Web.UI.WebControls.Panel @__ctrl;
            #line 127 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Panel();
            #line default
            #line hidden
            #line 127 "Sessions.aspx"
            this.Panel2 = @__ctrl;
            #line default
            #line hidden
            #line 127 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 127 "Sessions.aspx"
            @__ctrl.ID = "Panel2";
            #line default
            #line hidden
            #line 127 "Sessions.aspx"
            @__ctrl.CssClass = "TableHeader";
            
            #line default
            #line hidden
            // Children are added through the parser interface in markup order. Their index in
            // Controls is the order of these calls.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 129 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            // Building the table header here makes it a child of Panel2 rather than of the content
            // container. It therefore renders inside the styled panel.
            global::ASP.tableheader_ascx @__ctrl1 = this.@__BuildControltableHeader();
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the literal shown inside the grid's empty-data row. The constructor arguments
        /// reserve two static strings and one data-bound slot, rendered as static 0, bound 0,
        /// static 1. For example, with static strings of a newline plus indentation and a bound
        /// value of a message, the output is that whitespace, the message, then the closing
        /// whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control3() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            
            #line 147 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            
            #line default
            #line hidden
            
            #line 147 "Sessions.aspx"
            // Fills static slot 0, which is written before the data-bound text.
            @__ctrl.SetStaticString(0, "\r\n                ");
            
            #line default
            #line hidden
            
            #line 149 "Sessions.aspx"
            // Fills static slot 1, which is written after the data-bound text.
            @__ctrl.SetStaticString(1, "\r\n            ");
            
            #line default
            #line hidden
            
            #line 147 "Sessions.aspx"
            // The bound slot stays empty until the grid data-binds its empty row. The handler
            // below fills it then.
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBind__control3);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the single bound slot from Utility.IIF, given the grid's EmptyDataText and the
        /// localized MSG_NO_SESSIONS text, and converts the result to a string. It reads the
        /// sessionsView field, which is set by the time the grid instantiates its empty-data
        /// template.
        /// </summary>
        public void @__DataBind__control3(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            
            #line 147 "Sessions.aspx"
            System.Web.UI.WebControls.GridViewRow BindingContainer = ((System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 148 "Sessions.aspx"
            // ToString is called directly on the resource lookup here, unlike the other lookups
            // that go through Convert.ToString. A null lookup result would therefore raise
            // NullReferenceException rather than produce empty text.
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::Utility.IIF(this.sessionsView.EmptyDataText, this.GetLocalResourceObject("MSG_NO_SESSIONS").ToString()), global::System.Globalization.CultureInfo.CurrentCulture));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Body of the grid's EmptyDataTemplate. Each time the grid renders its empty row, it
        /// places one new bound literal into the container it passes in.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 146 "Sessions.aspx"
            System.Web.UI.DataBoundLiteralControl @__ctrl1 = this.@__BuildControl__control3();
            
            #line default
            #line hidden
            
            #line 146 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the select-all checkbox used in the header of the first grid column.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control7() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            #line 158 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            #line default
            #line hidden
            #line 158 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 158 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 158 "Sessions.aspx"
            @__ctrl.ID = "chkSelectAll";
            #line default
            #line hidden
            #line 158 "Sessions.aspx"
            // Static mode makes the rendered client id exactly chkSelectAll, whatever naming
            // containers the grid adds. Client script can therefore locate it by that fixed id.
            @__ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static;
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Header template body for the checkbox column: it adds one select-all checkbox to the
        /// header cell container.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control6(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 157 "Sessions.aspx"
            System.Web.UI.WebControls.CheckBox @__ctrl1 = this.@__BuildControl__control7();
            
            #line default
            #line hidden
            
            #line 157 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the per-row delete checkbox. It keeps the inherited client id mode, so each
        /// row's copy gets a distinct id derived from its row container.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control9() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            #line 163 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            #line default
            #line hidden
            #line 163 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 163 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 163 "Sessions.aspx"
            @__ctrl.ID = "chkDelete";
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Item template body for the checkbox column. It runs once per data row and adds that
        /// row's delete checkbox.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control8(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 162 "Sessions.aspx"
            System.Web.UI.WebControls.CheckBox @__ctrl1 = this.@__BuildControl__control9();
            
            #line default
            #line hidden
            
            #line 162 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the first grid column: select-all checkbox in the header, a delete checkbox in
        /// every row, both centred, and a 20-pixel header width. It has no sort expression, so its
        /// header is not a sort link.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control5() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 155 "Sessions.aspx"
            @__ctrl.HeaderTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control6));
            
            #line default
            #line hidden
            
            #line 160 "Sessions.aspx"
            // The bindable builder is given null as its extract method, so no two-way bound values
            // are collected from this template when rows are updated.
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control8), null);
            
            #line default
            #line hidden
            
            #line 155 "Sessions.aspx"
            @__ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 160 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 156 "Sessions.aspx"
            // Width is set on the header style only. The column width comes from the header cell,
            // because the item cells carry no width of their own.
            @__ctrl.HeaderStyle.Width = new System.Web.UI.WebControls.Unit(20, System.Web.UI.WebControls.UnitType.Pixel);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows a row's Id. Its text is filled only during data binding, by
        /// the handler below.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control12() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 175 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 175 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 175 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 175 "Sessions.aspx"
            @__ctrl.ID = "lblId";
            #line default
            #line hidden
            #line 175 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control12);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Sets the label's text from the current data item's Id field. Page.Eval needs a data item
        /// on the binding stack, so this works only while the grid is binding a row.
        /// </summary>
        public void @__DataBinding__control12(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 175 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 175 "Sessions.aspx"
            // Convert.ToString turns a DBNull Id into an empty string, so a row without an Id
            // shows a blank cell rather than failing.
            @__ctrl.Text = global::System.Convert.ToString(this.Eval("Id"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the Id column: whitespace literal, the Id label, then whitespace.
        /// The label becomes the second child of each cell container.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control11(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 168 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 175 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control12();
            
            #line default
            #line hidden
            
            #line 175 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 175 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the Id column: a template field showing lblId, centred, and sortable by the Id
        /// field.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control10() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 168 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control11), null);
            
            #line default
            #line hidden
            
            #line 168 "Sessions.aspx"
            @__ctrl.HeaderText = "Id";
            
            #line default
            #line hidden
            
            #line 168 "Sessions.aspx"
            @__ctrl.SortExpression = "Id";
            
            #line default
            #line hidden
            
            #line 170 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 168 "Sessions.aspx"
            // The HeaderText literal set above is replaced here by the GRID_FIELD_ID resource
            // value. Sorting still uses SortExpression, not the header text.
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_ID.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the creation-date column bound to CreationDate, left aligned and sortable by the
        /// same field. Without a format string, the value is shown with its default string
        /// conversion.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control13() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 180 "Sessions.aspx"
            @__ctrl.HeaderText = "CreationDate";
            
            #line default
            #line hidden
            
            #line 180 "Sessions.aspx"
            @__ctrl.DataField = "CreationDate";
            
            #line default
            #line hidden
            
            #line 182 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 181 "Sessions.aspx"
            @__ctrl.SortExpression = "CreationDate";
            
            #line default
            #line hidden
            
            #line 180 "Sessions.aspx"
            // Localized header text replaces the literal. BoundField encodes cell values as HTML
            // by default, so no explicit encoding is set here.
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_CREATION_DATE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the last-access column. It binds and sorts by LastAccess, while the literal
        /// header LastAccessDate is only a placeholder replaced by the localized text.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control14() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 187 "Sessions.aspx"
            @__ctrl.DataField = "LastAccess";
            
            #line default
            #line hidden
            
            #line 187 "Sessions.aspx"
            @__ctrl.HeaderText = "LastAccessDate";
            
            #line default
            #line hidden
            
            #line 189 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 188 "Sessions.aspx"
            @__ctrl.SortExpression = "LastAccess";
            
            #line default
            #line hidden
            
            #line 187 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_LASTACCESS_DATE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the user-name column, bound to, and sortable by, UserName, left aligned, with a
        /// localized header.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control15() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 194 "Sessions.aspx"
            @__ctrl.DataField = "UserName";
            
            #line default
            #line hidden
            
            #line 194 "Sessions.aspx"
            @__ctrl.HeaderText = "User name";
            
            #line default
            #line hidden
            
            #line 196 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 195 "Sessions.aspx"
            @__ctrl.SortExpression = "UserName";
            
            #line default
            #line hidden
            
            #line 194 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_USER.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the workstation column, bound to, and sortable by, Workstation, left aligned,
        /// with a localized header.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control16() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 201 "Sessions.aspx"
            @__ctrl.DataField = "Workstation";
            
            #line default
            #line hidden
            
            #line 201 "Sessions.aspx"
            @__ctrl.HeaderText = "Workstation";
            
            #line default
            #line hidden
            
            #line 203 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 202 "Sessions.aspx"
            @__ctrl.SortExpression = "Workstation";
            
            #line default
            #line hidden
            
            #line 201 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_WORKSTATION.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows the station type of a row. Its text is set during data
        /// binding from the row's type code and name.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control19() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 215 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 215 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 215 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 215 "Sessions.aspx"
            @__ctrl.ID = "lblStationType";
            #line default
            #line hidden
            #line 215 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control19);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Converts WorkstationType to int and HTML-encodes WorkstationName before passing both to
        /// ResourceHelper.LoadStationTypeName, then shows the result. Convert.ToInt32 yields 0 for
        /// a null field but throws InvalidCastException for DBNull, so the stored procedure must
        /// return a value for every row.
        /// </summary>
        public void @__DataBinding__control19(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 215 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 215 "Sessions.aspx"
            // The name is encoded before the helper sees it. Whatever the helper returns is
            // assigned to the label without further encoding.
            @__ctrl.Text = global::System.Convert.ToString(global::ResourceHelper.LoadStationTypeName(global::System.Convert.ToInt32(this.Eval("WorkstationType")), global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("WorkstationName")))), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the station-type column: whitespace, the station-type label, then
        /// whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control18(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 208 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 215 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control19();
            
            #line default
            #line hidden
            
            #line 215 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 215 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the station-type column. It sorts by the numeric WorkstationType rather than by
        /// the displayed name, so sorted order follows type codes, not alphabetical labels.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control17() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 208 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control18), null);
            
            #line default
            #line hidden
            
            #line 208 "Sessions.aspx"
            @__ctrl.HeaderText = "StationType";
            
            #line default
            #line hidden
            
            #line 210 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 209 "Sessions.aspx"
            @__ctrl.SortExpression = "WorkstationType";
            
            #line default
            #line hidden
            
            #line 208 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_STATION_TYPE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows a row's role. It follows the same pattern as the
        /// station-type label, with role fields.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control22() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 228 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 228 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 228 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 228 "Sessions.aspx"
            @__ctrl.ID = "lblRole";
            #line default
            #line hidden
            #line 228 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control22);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Converts RoleType to int and HTML-encodes RoleName before passing both to
        /// ResourceHelper.LoadRoleName, then shows the result. A DBNull RoleType throws
        /// InvalidCastException during binding.
        /// </summary>
        public void @__DataBinding__control22(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 228 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 228 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(global::ResourceHelper.LoadRoleName(global::System.Convert.ToInt32(this.Eval("RoleType")), global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("RoleName")))), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the role column: whitespace, the role label, then whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control21(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 221 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 228 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control22();
            
            #line default
            #line hidden
            
            #line 228 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 228 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the role column. Sorting uses the numeric RoleType, not the role name shown in
        /// the cell.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control20() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 221 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control21), null);
            
            #line default
            #line hidden
            
            #line 221 "Sessions.aspx"
            @__ctrl.HeaderText = "RoleName";
            
            #line default
            #line hidden
            
            #line 221 "Sessions.aspx"
            @__ctrl.SortExpression = "RoleType";
            
            #line default
            #line hidden
            
            #line 223 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 221 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_ROLE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows a row's stage. It follows the same pattern as the role
        /// label, with stage fields.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control25() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 241 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 241 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 241 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 241 "Sessions.aspx"
            @__ctrl.ID = "lblStage";
            #line default
            #line hidden
            #line 241 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control25);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Converts StageType to int and HTML-encodes StageName before passing both to
        /// ResourceHelper.LoadStageName, then shows the result. A DBNull StageType throws
        /// InvalidCastException during binding.
        /// </summary>
        public void @__DataBinding__control25(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 241 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 241 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(global::ResourceHelper.LoadStageName(global::System.Convert.ToInt32(this.Eval("StageType")), global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("StageName")))), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the stage column: whitespace, the stage label, then whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control24(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 234 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 241 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control25();
            
            #line default
            #line hidden
            
            #line 241 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 241 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the stage column. Sorting uses the numeric StageType, not the stage name shown in
        /// the cell.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control23() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 234 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control24), null);
            
            #line default
            #line hidden
            
            #line 234 "Sessions.aspx"
            @__ctrl.HeaderText = "StageName";
            
            #line default
            #line hidden
            
            #line 234 "Sessions.aspx"
            @__ctrl.SortExpression = "StageType";
            
            #line default
            #line hidden
            
            #line 236 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 234 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_STAGE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the current-task column bound to CurrentTaskId. It is centred like the Id column
        /// and sortable by the same field.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control26() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 247 "Sessions.aspx"
            @__ctrl.DataField = "CurrentTaskId";
            
            #line default
            #line hidden
            
            #line 247 "Sessions.aspx"
            @__ctrl.HeaderText = "CurrentTask";
            
            #line default
            #line hidden
            
            #line 249 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 248 "Sessions.aspx"
            @__ctrl.SortExpression = "CurrentTaskId";
            
            #line default
            #line hidden
            
            #line 247 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_TASK_ID.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the batch-name column, bound to, and sortable by, BatchName, left aligned, with a
        /// localized header.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.BoundField @__BuildControl__control27() {
            global::System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.BoundField();
            
            #line 254 "Sessions.aspx"
            @__ctrl.DataField = "BatchName";
            
            #line default
            #line hidden
            
            #line 254 "Sessions.aspx"
            @__ctrl.HeaderText = "BatchName";
            
            #line default
            #line hidden
            
            #line 255 "Sessions.aspx"
            @__ctrl.SortExpression = "BatchName";
            
            #line default
            #line hidden
            
            #line 256 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 254 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_BATCH_NAME.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows a row's batch type, computed from both batch fields during
        /// data binding.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control30() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 267 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 267 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 267 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 267 "Sessions.aspx"
            @__ctrl.ID = "lblBatchType";
            #line default
            #line hidden
            #line 267 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control30);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Passes BatchName and BatchTypeName, each converted to string (DBNull becomes empty), to
        /// the base-class GetBatchTypeName. The value it returns is HTML-encoded before display,
        /// unlike the ResourceHelper labels, where the name is encoded before the call.
        /// </summary>
        public void @__DataBinding__control30(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 267 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 267 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.GetBatchTypeName(global::System.Convert.ToString(this.Eval("BatchName")), global::System.Convert.ToString(this.Eval("BatchTypeName")))), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the batch-type column: whitespace, the batch-type label, then
        /// whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control29(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 260 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 267 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control30();
            
            #line default
            #line hidden
            
            #line 267 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 267 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the batch-type column. It sorts by the BatchTypeName field even though the cell
        /// shows the text computed by GetBatchTypeName.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control28() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 260 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control29), null);
            
            #line default
            #line hidden
            
            #line 260 "Sessions.aspx"
            @__ctrl.HeaderText = "BatchType";
            
            #line default
            #line hidden
            
            #line 260 "Sessions.aspx"
            @__ctrl.SortExpression = "BatchTypeName";
            
            #line default
            #line hidden
            
            #line 262 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            
            #line default
            #line hidden
            
            #line 260 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_BATCH_TYPE.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the label that shows a row's document and page counts together in one cell.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControl__control33() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            #line 273 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            #line default
            #line hidden
            #line 273 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 273 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 273 "Sessions.aspx"
            @__ctrl.ID = "lblDocCount";
            #line default
            #line hidden
            #line 273 "Sessions.aspx"
            @__ctrl.DataBinding += new System.EventHandler(this.@__DataBinding__control33);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Formats the count cell as the document count followed by the page count in parentheses.
        /// For DocCount 3 and PageCount 12, arg1 becomes "3 (", and the final text is "3 (12)".
        /// Either field being DBNull throws InvalidCastException in Convert.ToInt32.
        /// </summary>
        public void @__DataBinding__control33(object sender, System.EventArgs e) {
            System.Web.UI.WebControls.Label @__ctrl = ((System.Web.UI.WebControls.Label)(sender));
            
            #line 273 "Sessions.aspx"
            System.Web.UI.IDataItemContainer BindingContainer = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            System.Web.UI.WebControls.Label target = @__ctrl;
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            int arg0 = global::System.Convert.ToInt32(this.Eval("DocCount"));
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            string arg1 = (arg0.ToString() + " (");
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            int arg2 = global::System.Convert.ToInt32(this.Eval("PageCount"));
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            target.Text = global::System.Convert.ToString((arg1 + (arg2.ToString() + ")")), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Item template body for the count column: whitespace, the count label, then whitespace.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control32(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 266 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                        "));
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            System.Web.UI.WebControls.Label @__ctrl1 = this.@__BuildControl__control33();
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 273 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                    "));
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Builds the document and page count column, centred, with a localized header. It has no
        /// sort expression, so this header stays plain text even though sorting is enabled on the
        /// grid.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField @__BuildControl__control31() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            
            #line 266 "Sessions.aspx"
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control32), null);
            
            #line default
            #line hidden
            
            #line 266 "Sessions.aspx"
            @__ctrl.HeaderText = "DocPageCount";
            
            #line default
            #line hidden
            
            #line 268 "Sessions.aspx"
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            
            #line default
            #line hidden
            
            #line 266 "Sessions.aspx"
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("GRID_FIELD_DOCPAGE_COUNT.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the thirteen columns to the grid in display order: checkbox, Id, creation date,
        /// last access, user, workstation, station type, role, stage, task, batch name, batch type,
        /// counts. A column's cell index in each row is its position in this sequence, so
        /// reordering these calls moves the cells.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(System.Web.UI.WebControls.DataControlFieldCollection @__ctrl) {
            
            #line 154 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl1 = this.@__BuildControl__control5();
            
            #line default
            #line hidden
            
            #line 154 "Sessions.aspx"
            @__ctrl.Add(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 167 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl2 = this.@__BuildControl__control10();
            
            #line default
            #line hidden
            
            #line 167 "Sessions.aspx"
            @__ctrl.Add(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 179 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl3 = this.@__BuildControl__control13();
            
            #line default
            #line hidden
            
            #line 179 "Sessions.aspx"
            @__ctrl.Add(@__ctrl3);
            
            #line default
            #line hidden
            
            #line 186 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl4 = this.@__BuildControl__control14();
            
            #line default
            #line hidden
            
            #line 186 "Sessions.aspx"
            @__ctrl.Add(@__ctrl4);
            
            #line default
            #line hidden
            
            #line 193 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl5 = this.@__BuildControl__control15();
            
            #line default
            #line hidden
            
            #line 193 "Sessions.aspx"
            @__ctrl.Add(@__ctrl5);
            
            #line default
            #line hidden
            
            #line 200 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl6 = this.@__BuildControl__control16();
            
            #line default
            #line hidden
            
            #line 200 "Sessions.aspx"
            @__ctrl.Add(@__ctrl6);
            
            #line default
            #line hidden
            
            #line 207 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl7 = this.@__BuildControl__control17();
            
            #line default
            #line hidden
            
            #line 207 "Sessions.aspx"
            @__ctrl.Add(@__ctrl7);
            
            #line default
            #line hidden
            
            #line 220 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl8 = this.@__BuildControl__control20();
            
            #line default
            #line hidden
            
            #line 220 "Sessions.aspx"
            @__ctrl.Add(@__ctrl8);
            
            #line default
            #line hidden
            
            #line 233 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl9 = this.@__BuildControl__control23();
            
            #line default
            #line hidden
            
            #line 233 "Sessions.aspx"
            @__ctrl.Add(@__ctrl9);
            
            #line default
            #line hidden
            
            #line 246 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl10 = this.@__BuildControl__control26();
            
            #line default
            #line hidden
            
            #line 246 "Sessions.aspx"
            @__ctrl.Add(@__ctrl10);
            
            #line default
            #line hidden
            
            #line 253 "Sessions.aspx"
            System.Web.UI.WebControls.BoundField @__ctrl11 = this.@__BuildControl__control27();
            
            #line default
            #line hidden
            
            #line 253 "Sessions.aspx"
            @__ctrl.Add(@__ctrl11);
            
            #line default
            #line hidden
            
            #line 259 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl12 = this.@__BuildControl__control28();
            
            #line default
            #line hidden
            
            #line 259 "Sessions.aspx"
            @__ctrl.Add(@__ctrl12);
            
            #line default
            #line hidden
            
            #line 265 "Sessions.aspx"
            System.Web.UI.WebControls.TemplateField @__ctrl13 = this.@__BuildControl__control31();
            
            #line default
            #line hidden
            
            #line 265 "Sessions.aspx"
            @__ctrl.Add(@__ctrl13);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the sessions grid, keeps it in the sessionsView field, and configures its
        /// empty-row template, data source, key, sorting, paging, columns and row and sort events.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.GridView @__BuildControlsessionsView() {
            global::System.Web.UI.WebControls.GridView @__ctrl;
            #line 142 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.GridView();
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            this.sessionsView = @__ctrl;
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 145 "Sessions.aspx"
            // The template is instantiated only when the data source returns zero rows. It then
            // renders a single row with the no-sessions message instead of data rows.
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control2));
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            @__ctrl.ID = "sessionsView";
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            // The grid resolves this ID to the SqlDataSource at binding time by searching its
            // naming containers. The source is a sibling in the content container, not inside
            // Panel1, and renaming either side breaks the link.
            @__ctrl.DataSourceID = "sessionsSource";
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            // Each row's Id value is kept in the grid's DataKeys, so server code can identify a
            // row's session without reading the displayed cell.
            @__ctrl.DataKeyNames = new string[] {
                    "Id"};
            #line default
            #line hidden
            #line 143 "Sessions.aspx"
            // Only the thirteen columns added below appear; fields of the result set that no
            // column names are not shown.
            @__ctrl.AutoGenerateColumns = false;
            #line default
            #line hidden
            #line 143 "Sessions.aspx"
            // Header links post back with a column's SortExpression. In the data source's default
            // DataSet mode, that expression sorts the returned rows, so it must name a column of
            // the procedure's result.
            @__ctrl.AllowSorting = true;
            #line default
            #line hidden
            #line 144 "Sessions.aspx"
            @__ctrl.CellPadding = 4;
            #line default
            #line hidden
            #line 142 "Sessions.aspx"
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(100, System.Web.UI.WebControls.UnitType.Percentage);
            #line default
            #line hidden
            #line 143 "Sessions.aspx"
            // No page size is set, so the grid uses its default. In DataSet mode, each page is cut
            // from the full result set the procedure returned.
            @__ctrl.AllowPaging = true;
            #line default
            #line hidden
            #line 143 "Sessions.aspx"
            // The columns must be in place before the grid creates rows, because rows are built
            // from this collection.
            this.@__BuildControl__control4(@__ctrl.Columns);
            #line default
            #line hidden
            #line 272 "Sessions.aspx"
            // RowCreated is raised for every row the grid creates, including header, data, pager
            // and empty rows, both on first binding and when rows are rebuilt on postback.
            @__ctrl.RowCreated += new System.Web.UI.WebControls.GridViewRowEventHandler(this.RowCreated);
            #line default
            #line hidden
            #line 270 "Sessions.aspx"
            // ViewSorted runs after a header click has changed the sort, once the new sort
            // expression and direction are set.
            @__ctrl.Sorted += new System.EventHandler(this.ViewSorted);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Builds the framed container for the grid: a panel with skin TableFramePanel holding the
        /// header strip and then the grid, separated by whitespace literals. It becomes the fourth
        /// content child.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Panel @__BuildControlPanel1() {
            global::System.Web.UI.WebControls.Panel @__ctrl;
            #line 135 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Panel();
            #line default
            #line hidden
            #line 135 "Sessions.aspx"
            this.Panel1 = @__ctrl;
            #line default
            #line hidden
            #line 135 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 135 "Sessions.aspx"
            // SkinID is set before the skin is applied, because the skin applied is chosen by this
            // ID. Applying the skin first would use the default skin instead.
            @__ctrl.SkinID = "TableFramePanel";
            #line default
            #line hidden
            #line 135 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 135 "Sessions.aspx"
            @__ctrl.ID = "Panel1";
            #line default
            #line hidden
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 136 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            
            #line 137 "Sessions.aspx"
            // The header strip is added before the grid, so it renders above the grid inside the
            // frame.
            global::System.Web.UI.WebControls.Panel @__ctrl1 = this.@__BuildControlPanel2();
            
            #line default
            #line hidden
            
            #line 137 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 137 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            
            #line default
            #line hidden
            
            #line 141 "Sessions.aspx"
            global::System.Web.UI.WebControls.GridView @__ctrl2 = this.@__BuildControlsessionsView();
            
            #line default
            #line hidden
            
            #line 141 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 141 "Sessions.aspx"
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the delete button, stores it in btnDelete, localizes its caption and routes its
        /// click to the Delete handler. Client script enables or disables it according to the row
        /// checkboxes.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnDelete() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            #line 109 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            this.btnDelete = @__ctrl;
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.ID = "btnDelete";
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            // Replaced below by the DELETE_BUTTON.Text resource value.
            @__ctrl.Text = "Delete";
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.UseSubmitBehavior = false;
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.CausesValidation = false;
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            // Property changes made on the server during a request are not written to view state,
            // so they are not restored on the next postback and must be reapplied each request if
            // needed.
            @__ctrl.EnableViewState = false;
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("DELETE_BUTTON.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            #line default
            #line hidden
            #line 109 "Sessions.aspx"
            // Delete, a base-class member, handles this button's postback.
            @__ctrl.Click += new global::System.EventHandler(this.Delete);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the userId select parameter. With Type set to DBNull and no default value, it
        /// evaluates to DBNull.Value unless DataSelecting changes the command before it runs.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control35() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line 130 "Sessions.aspx"
            @__ctrl.Name = "userId";
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the stationType select parameter, which also evaluates to DBNull.Value by
        /// default.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control36() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line 131 "Sessions.aspx"
            @__ctrl.Name = "stationType";
            
            #line default
            #line hidden
            
            #line 131 "Sessions.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the roleType select parameter, which also evaluates to DBNull.Value by default.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control37() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line 132 "Sessions.aspx"
            @__ctrl.Name = "roleType";
            
            #line default
            #line hidden
            
            #line 132 "Sessions.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the stageType select parameter, which also evaluates to DBNull.Value by default.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control38() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line 133 "Sessions.aspx"
            @__ctrl.Name = "stageType";
            
            #line default
            #line hidden
            
            #line 133 "Sessions.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the batchTypeId select parameter, which also evaluates to DBNull.Value by
        /// default.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Parameter @__BuildControl__control39() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            
            #line 134 "Sessions.aspx"
            @__ctrl.Name = "batchTypeId";
            
            #line default
            #line hidden
            
            #line 134 "Sessions.aspx"
            @__ctrl.Type = System.TypeCode.DBNull;
            
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the five select parameters in a fixed order: user, station type, role type, stage
        /// type, batch type. For a stored procedure they are matched to its parameters by name, so
        /// each Name must equal the procedure's parameter name.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control34(System.Web.UI.WebControls.ParameterCollection @__ctrl) {
            
            #line 129 "Sessions.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl1 = this.@__BuildControl__control35();
            
            #line default
            #line hidden
            
            #line 129 "Sessions.aspx"
            @__ctrl.Add(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl2 = this.@__BuildControl__control36();
            
            #line default
            #line hidden
            
            #line 130 "Sessions.aspx"
            @__ctrl.Add(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 131 "Sessions.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl3 = this.@__BuildControl__control37();
            
            #line default
            #line hidden
            
            #line 131 "Sessions.aspx"
            @__ctrl.Add(@__ctrl3);
            
            #line default
            #line hidden
            
            #line 132 "Sessions.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl4 = this.@__BuildControl__control38();
            
            #line default
            #line hidden
            
            #line 132 "Sessions.aspx"
            @__ctrl.Add(@__ctrl4);
            
            #line default
            #line hidden
            
            #line 133 "Sessions.aspx"
            System.Web.UI.WebControls.Parameter @__ctrl5 = this.@__BuildControl__control39();
            
            #line default
            #line hidden
            
            #line 133 "Sessions.aspx"
            @__ctrl.Add(@__ctrl5);
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Creates the data source the grid binds to, keeps it in the sessionsSource field, and
        /// configures it to call the Session_GetSessions stored procedure with the five filter
        /// parameters.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.SqlDataSource @__BuildControlsessionsSource() {
            global::System.Web.UI.WebControls.SqlDataSource @__ctrl;
            #line 117 "Sessions.aspx"
            @__ctrl = new global::System.Web.UI.WebControls.SqlDataSource();
            #line default
            #line hidden
            #line 117 "Sessions.aspx"
            this.sessionsSource = @__ctrl;
            #line default
            #line hidden
            #line 117 "Sessions.aspx"
            @__ctrl.TemplateControl = this;
            #line default
            #line hidden
            #line 117 "Sessions.aspx"
            @__ctrl.ID = "sessionsSource";
            #line default
            #line hidden
            #line 118 "Sessions.aspx"
            // The select command is the name of a stored procedure, not SQL text, because the
            // command type below is StoredProcedure.
            @__ctrl.SelectCommand = "Session_GetSessions";
            #line default
            #line hidden
            #line 119 "Sessions.aspx"
            @__ctrl.SelectCommandType = System.Web.UI.WebControls.SqlDataSourceCommandType.StoredProcedure;
            #line default
            #line hidden
            #line 124 "Sessions.aspx"
            // Parameters are added before the Selecting handler is attached, so that handler can
            // see and change all five when the query runs.
            this.@__BuildControl__control34(@__ctrl.SelectParameters);
            #line default
            #line hidden
            #line 276 "Sessions.aspx"
            // Selecting is raised after the command and its parameters are prepared and before the
            // query executes. DataSelecting can change parameter values there, or cancel the
            // select.
            @__ctrl.Selecting += new System.Web.UI.WebControls.SqlDataSourceSelectingEventHandler(this.DataSelecting);
            #line default
            #line hidden
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the MainContent placeholder. It adds six children in the order save button, print
        /// button, rounded header, grid panel, delete button, data source, and then hands rendering
        /// to a custom method. The render method addresses these children as Controls[0] to
        /// Controls[5], so this add order must not change without updating it.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControldataContent(System.Web.UI.Control @__ctrl) {
            
            #line 107 "Sessions.aspx"
            System.Web.UI.WebControls.Button @__ctrl1 = this.@__BuildControlbtnSave();
            
            #line default
            #line hidden
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            
            #line 107 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl1);
            
            #line default
            #line hidden
            
            #line 108 "Sessions.aspx"
            System.Web.UI.WebControls.Button @__ctrl2 = this.@__BuildControlbtnPrintVersion();
            
            #line default
            #line hidden
            
            #line 108 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl2);
            
            #line default
            #line hidden
            
            #line 110 "Sessions.aspx"
            global::ASP.roundedheader_ascx @__ctrl3 = this.@__BuildControlroundedHeader();
            
            #line default
            #line hidden
            
            #line 110 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl3);
            
            #line default
            #line hidden
            
            #line 127 "Sessions.aspx"
            global::System.Web.UI.WebControls.Panel @__ctrl4 = this.@__BuildControlPanel1();
            
            #line default
            #line hidden
            
            #line 127 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl4);
            
            #line default
            #line hidden
            
            #line 109 "Sessions.aspx"
            System.Web.UI.WebControls.Button @__ctrl5 = this.@__BuildControlbtnDelete();
            
            #line default
            #line hidden
            
            #line 109 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl5);
            
            #line default
            #line hidden
            
            #line 117 "Sessions.aspx"
            System.Web.UI.WebControls.SqlDataSource @__ctrl6 = this.@__BuildControlsessionsSource();
            
            #line default
            #line hidden
            
            #line 117 "Sessions.aspx"
            @__parser.AddParsedSubObject(@__ctrl6);
            
            #line default
            #line hidden
            #line 113 "Sessions.aspx"
            // With a render delegate set, the container no longer renders its children one after
            // another. The method below writes the literal markup and renders each child by index
            // instead.
            @__ctrl.SetRenderMethodDelegate(new System.Web.UI.RenderMethod(this.@__RenderdataContent));
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Writes the page body: an inline script with two checkbox functions that embed the grid's
        /// client id, a two-cell table for the save and print buttons, then the header, the grid
        /// panel, the delete button and the data source, with line breaks in between.
        /// </summary>
        private void @__RenderdataContent(System.Web.UI.HtmlTextWriter @__w, System.Web.UI.Control parameterContainer) {
            #line 113 "Sessions.aspx"
            @__w.Write("\r\n    <script type=\"text/javascript\">\r\n        function checkSession(btnDeleteId) {\r\n " +
                    "           var gridRef = document.getElementById(\'");
            
            #line default
            #line hidden
            
            #line 123 "Sessions.aspx"
            // The grid's rendered id is inserted into the script, so getElementById finds the
            // grid's table even when naming containers prefix the id.
            @__w.Write(this.sessionsView.ClientID);
            
            #line default
            #line hidden
            
            #line 123 "Sessions.aspx"
            // checkSession scans every row after the first, skipping the header row that holds
            // select-all, and disables the delete button unless some checkbox is checked. If the
            // grid table is absent, gridRef is null, the loop is skipped, and the button ends up
            // disabled.
            @__w.Write("');\r\n            var anyChecked = false;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && inputs[i].checked) anyChecked = true;\r\n            }\r\n            document.getElementById(btnDeleteId).disabled = !anyChecked;\r\n        }\r\n\r\n        function checkAllSession(btnDeleteId, selectAllId) {\r\n            var gridRef = document.getElementById('");
            
            #line default
            #line hidden
            
            #line 126 "Sessions.aspx"
            @__w.Write(this.sessionsView.ClientID);
            
            #line default
            #line hidden
            
            #line 126 "Sessions.aspx"
            // checkAllSession copies the select-all state to every enabled checkbox in the rows
            // after the first, leaving disabled ones untouched, then calls checkSession so the
            // delete button matches the new selection.
            @__w.Write("');\r\n            var isChecked = document.getElementById(selectAllId).checked;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && !inputs[i].disabled) inputs[i].checked = isChecked;\r\n            }\r\n            checkSession(btnDeleteId);\r\n        }\r\n    </script>\r\n    <table cellpadding=\"0\" cellspacing=\"0\"><tr>\r\n        <td>\r\n            ");
            
            #line default
            #line hidden
            
            #line 107 "Sessions.aspx"
            // Index 0 is the save button, rendered inside the first table cell.
            parameterContainer.Controls[0].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 108 "Sessions.aspx"
            @__w.Write("\r\n        </td>\r\n        <td width=\"2\"></td>\r\n        <td>\r\n            ");
            
            #line default
            #line hidden
            
            #line 110 "Sessions.aspx"
            // Index 1 is the print-version button, rendered in the second cell after a two-pixel
            // spacer cell.
            parameterContainer.Controls[1].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 113 "Sessions.aspx"
            @__w.Write("\r\n        </td>\r\n    </tr></table>\r\n    <br />\r\n    <br />\r\n    ");
            
            #line default
            #line hidden
            
            #line 127 "Sessions.aspx"
            // Index 2 is the rounded header, rendered after the button table and two line breaks.
            parameterContainer.Controls[2].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 141 "Sessions.aspx"
            @__w.Write("\r\n    ");
            
            #line default
            #line hidden
            
            #line 109 "Sessions.aspx"
            // Index 3 is the framed panel holding the header strip and the grid.
            parameterContainer.Controls[3].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 280 "Sessions.aspx"
            @__w.Write("\r\n    <br />\r\n    <br />\r\n    ");
            
            #line default
            #line hidden
            
            #line 117 "Sessions.aspx"
            // Index 4 is the delete button, placed below the grid after two line breaks.
            parameterContainer.Controls[4].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 118 "Sessions.aspx"
            @__w.Write("\r\n    ");
            
            #line default
            #line hidden
            
            #line 119 "Sessions.aspx"
            // Index 5 is the data source control, rendered last in the content area.
            parameterContainer.Controls[5].RenderControl(@__w);
            
            #line default
            #line hidden
            
            #line 114 "Sessions.aspx"
            @__w.Write("\r\n    <br />\r\n    <br />    \r\n");
            
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Applies the page-level settings to this instance and registers the MainContent template.
        /// The content controls themselves are not built here; they are built later when the master
        /// page instantiates that template.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.sessions_aspx @__ctrl) {
            #line 3 "Sessions.aspx"
            // The master page can only be set before the page's PreInit stage ends. Setting it
            // during framework initialization satisfies that.
            @__ctrl.MasterPageFile = "Filtered.master";
            #line default
            #line hidden
            #line 3 "Sessions.aspx"
            // With auto, the UI culture is taken from the browser's preferred languages on each
            // request. That culture selects which localized resource values the page shows.
            @__ctrl.UICulture = "auto";
            #line default
            #line hidden
            #line 3 "Sessions.aspx"
            // The DefaultTheme theme is applied to the page; its skins override matching control
            // properties set in the builders.
            @__ctrl.Theme = "DefaultTheme";
            #line default
            #line hidden
            #line 3 "Sessions.aspx"
            // View state is never encrypted for this page, even if a control asks for encryption.
            @__ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            #line default
            #line hidden
            #line 3 "Sessions.aspx"
            // On postback, the browser scroll position is restored, so actions such as sorting or
            // deleting do not jump back to the top of the page.
            @__ctrl.MaintainScrollPositionOnPostBack = true;
            #line default
            #line hidden
            #line 105 "Sessions.aspx"
            // The culture is initialized after UICulture is set and before the title lookup below,
            // so the title comes from the resource file of the request's language.
            @__ctrl.InitializeCulture();
            #line default
            #line hidden
            #line 105 "Sessions.aspx"
            // The template is only registered here. The master page instantiates it into its
            // MainContent placeholder, and until then fields such as btnSave and sessionsView are
            // still null.
            @__ctrl.AddContentTemplate("MainContent", new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.@__BuildControldataContent)));
            #line default
            #line hidden
            #line 4 "Sessions.aspx"
            // The page title is read from the PAGE_NAME.Title local resource. A missing value
            // becomes an empty title through Convert.ToString.
            @__ctrl.Title = global::System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), global::System.Globalization.CultureInfo.CurrentCulture);
            #line default
            #line hidden
        }
        
        /// <summary>
        /// Runs once per request before the page lifecycle starts, in this order: base setup,
        /// string resources, control tree, file dependencies, input validation. Building the tree
        /// here means the master page and content template are registered before PreInit.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            // Passes the shared string-resource value stored by the constructor, with offset 0.
            this.SetStringResourcePointer(global::ASP.sessions_aspx.@__stringResource, 0);
            this.@__BuildControlTree(this);
            // Attaches the dependency list built by the first constructor, so changes to any of
            // the sixteen files invalidate this page.
            this.AddWrappedFileDependencies(global::ASP.sessions_aspx.@__fileDependencies);
            // Marks the request collections for validation. Reading Form, QueryString or Cookies
            // values that look like markup then throws HttpRequestValidationException, and this is
            // armed before any page code reads input.
            this.Request.ValidateInput();
        }
        
        /// <summary>
        /// Returns a constant for this page type. The framework uses it in view-state checks, so it
        /// must stay stable between the request that renders the page and the postback that returns
        /// its view state.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            return -104690076;
        }
        
        /// <summary>
        /// Delegates directly to the base page, which runs the full page lifecycle for this request
        /// through the IHttpHandler entry point.
        /// </summary>
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(global::System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
