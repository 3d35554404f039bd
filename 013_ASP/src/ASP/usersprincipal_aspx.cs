/*
 * Builds the user-list page: a script manager, a header control, a framed panel with a search box,
 * buttons, an import control, a delete button with its server validator, and a paged, sortable
 * grid of users read from a stored procedure. FrameworkInitialize calls __BuildControlTree, which
 * registers a content template for the master page's "ProjectContent" placeholder. When that
 * template is instantiated, __BuildControldataContent adds four top-level controls in a fixed
 * order and installs __RenderdataContent, which renders them by index around inline script and
 * table markup. Each builder stores its control in an inherited field, applies the theme skin,
 * sets properties, and wires events to handlers in UsersPrincipal. Grid rows are filled through
 * Eval on the current data item.
 */
namespace ASP
{
    using System;
    using System.Diagnostics;
    using System.Globalization;
    using System.Resources;
    using System.Runtime.CompilerServices;
    using System.Web;
    using System.Web.Caching;
    using System.Web.DynamicData;
    using System.Web.Profile;
    using System.Web.Security;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;

    [CompilerGlobalScope]
    public class usersprincipal_aspx : UsersPrincipal, IHttpHandler
    {
        /// <summary>
        /// BuildControlmainScriptManager Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private AjaxControlToolkit.ToolkitScriptManager __BuildControlmainScriptManager() {
            AjaxControlToolkit.ToolkitScriptManager @__ctrl;
            // Each builder first assigns the new control to the inherited field and only then
            // configures it, so base-class handlers always see the same instance that ends up in
            // the tree.
            @__ctrl = new AjaxControlToolkit.ToolkitScriptManager();
            this.mainScriptManager = @__ctrl;
            @__ctrl.TemplateControl = this;
            // The theme skin is applied before any explicit property is set, so the values
            // assigned below override whatever the skin supplies.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "mainScriptManager";
            // Partial rendering lets postbacks from update panels refresh only part of the page
            // rather than reloading the whole document.
            @__ctrl.EnablePartialRendering = true;
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlroundedHeader Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private roundedheader_ascx __BuildControlroundedHeader() {
            roundedheader_ascx @__ctrl;
            @__ctrl = new roundedheader_ascx();
            this.roundedHeader = @__ctrl;
            // A user control must be initialized against the page before its ID is set and before
            // it is added to a parent; the calling order here keeps to that.
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "roundedHeader";
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlLabel4 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControlLabel4() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.Label4 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Label4";
            // The literal text is overwritten two lines later by the localized resource, so the
            // resource always wins; a null resource becomes the empty string through
            // Convert.ToString.
            @__ctrl.Text = "Пользователи";
            @__ctrl.CssClass = "SectionHeader";
            @__ctrl.Text = Convert.ToString(GetLocalResourceObject("USER_TITLE.Text"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlPanel2 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Panel __BuildControlPanel2() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel2 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel2";
            @__ctrl.CssClass = "TableHeader";
            // Child content is added through IParserAccessor in markup order: whitespace literals
            // and the header label become the panel's children in the exact sequence they are
            // rendered.
            System.Web.UI.IParserAccessor @__parser = @__ctrl;
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Label @__ctrl1;
            // The label is built by its own builder so that the Label4 field is set as a side
            // effect, before the panel returns.
            @__ctrl1 = this.__BuildControlLabel4();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                    "));
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControltxtName Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TextBox __BuildControltxtName() {
            System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TextBox();
            this.txtName = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtName";
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlbtnSeek Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Button __BuildControlbtnSeek() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnSeek = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnSeek";
            @__ctrl.Text = "Найти";
            // As with the other captions, the hard-coded text only exists until the localized
            // value replaces it.
            @__ctrl.Text = Convert.ToString(GetLocalResourceObject("BTN_SEEK.Text"), CultureInfo.CurrentCulture);
            // Clicking runs btnSeek_Click in the base class during the postback event phase, after
            // view state and the txtName value have been loaded.
            @__ctrl.Click += new System.EventHandler(this.btnSeek_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlbtnNew Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Button __BuildControlbtnNew() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnNew = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnNew";
            @__ctrl.Text = "Новый пользователь";
            @__ctrl.Text = Convert.ToString(GetLocalResourceObject("BTN_NEW_USER.Text"), CultureInfo.CurrentCulture);
            // The new-user click goes to btnNew_Click; this button has no validation group, so no
            // validators run for it.
            @__ctrl.Click += new System.EventHandler(this.btnNew_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlImport Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private principalimport_ascx __BuildControlImport() {
            principalimport_ascx @__ctrl;
            @__ctrl = new principalimport_ascx();
            this.Import = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "Import";
            // ImportOkEvent is a custom event of the import control; the page listens with
            // Import_OnImportOkEvent so it can react once an import has finished successfully.
            @__ctrl.ImportOkEvent += new PrincipalImport.ImportOkEventHandler(this.Import_OnImportOkEvent);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlbtnDelete Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Button __BuildControlbtnDelete() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnDelete = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnDelete";
            @__ctrl.Text = "Удалить";
            // The button starts disabled on the server; the inline checkUser script enables it on
            // the client once at least one row checkbox is ticked.
            @__ctrl.Enabled = false;
            // Sharing the "DeleteValidation" group with enableDeleteValidator means a click
            // validates only that group, so other validators on the page cannot block a delete.
            @__ctrl.ValidationGroup = "DeleteValidation";
            @__ctrl.Text = Convert.ToString(GetLocalResourceObject("BTN_DELETE.Text"), CultureInfo.CurrentCulture);
            @__ctrl.Click += new System.EventHandler(this.btnDelete_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlenableDeleteValidator Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.CustomValidator __BuildControlenableDeleteValidator() {
            System.Web.UI.WebControls.CustomValidator @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CustomValidator();
            this.enableDeleteValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "enableDeleteValidator";
            // The validator has no ControlToValidate, so its ServerValidate handler runs on every
            // validation of this group regardless of any input value.
            @__ctrl.ValidationGroup = "DeleteValidation";
            // Dynamic display reserves no space in the layout while the validator is valid; the
            // message takes space only when it appears.
            @__ctrl.Display = System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            // The error text comes from the global "Resource" file, not from the page-local
            // resources used for the captions.
            @__ctrl.ErrorMessage = Convert.ToString(GetGlobalResourceObject("Resource", "USER_USER_HAS_OPEN_SESSION"), CultureInfo.CurrentCulture);
            // EnableDeleteValidate decides args.IsValid; when it sets false, Page.IsValid for the
            // group becomes false before btnDelete_Click runs.
            @__ctrl.ServerValidate += new System.Web.UI.WebControls.ServerValidateEventHandler(this.EnableDeleteValidate);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control3 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control3() {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            // Two static strings and one bound string are rendered interleaved: static 0, bound 0,
            // static 1, so the message sits between the two whitespace runs.
            __ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            __ctrl.TemplateControl = this;
            __ctrl.SetStaticString(0, "\r\n                            ");
            __ctrl.SetStaticString(1, "\r\n                        ");
            // The localized text is filled in during DataBinding, which happens when the grid
            // instantiates its empty-data template because the source returned no rows.
            __ctrl.DataBinding += new System.EventHandler(this.__DataBind__control3);
            return __ctrl;
        }

        public void __DataBind__control3(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            __ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            GridViewRow Container;
            Container = ((GridViewRow)(__ctrl.BindingContainer));
            // Slot 0 receives the "no users found" resource; a null resource renders as an empty
            // string.
            __ctrl.SetDataBoundString(0, Convert.ToString(GetLocalResourceObject("MSG_NO_USERS_FOUND"), CultureInfo.CurrentCulture));
        }
        
        /// <summary>
        /// BuildControl__control2 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control2(System.Web.UI.Control __ctrl) {
            System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.__BuildControl__control3();
            // The template container passed in by the grid becomes the parent of the literal; the
            // builder creates it fresh for each instantiation.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControl__control7 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.CheckBox __BuildControl__control7() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkSelectAll";
            // Static client-ID mode keeps the browser id exactly "chkSelectAll" rather than a
            // container-prefixed id, so script can find it by that fixed name; it appears only
            // once, in the header row.
            @__ctrl.ClientIDMode = System.Web.UI.ClientIDMode.Static;
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control6 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control6(System.Web.UI.Control __ctrl) {
            // This method builds the header template of the first column; the grid calls it once
            // when it creates the header row.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                    "));
            System.Web.UI.WebControls.CheckBox @__ctrl1;
            @__ctrl1 = this.__BuildControl__control7();
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControl__control9 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.CheckBox __BuildControl__control9() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            // The per-row checkbox keeps the default client-ID mode, so each row gets a distinct
            // container-prefixed id even though every row uses the same server ID.
            @__ctrl.ID = "chkDelete";
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control8 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control8(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                    "));
            System.Web.UI.WebControls.CheckBox @__ctrl1;
            @__ctrl1 = this.__BuildControl__control9();
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControl__control5 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control5() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            // The header template is built with a plain template builder, while the item template
            // below uses the bindable variant with no value extractor, so no two-way binding is
            // read back from these cells.
            @__ctrl.HeaderTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control6));
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control8), null);
            // Each checkbox cell is centred and fixed at 50 pixels, matching the header width so
            // the column does not shift between rows.
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.ItemStyle.Width = new System.Web.UI.WebControls.Unit(50, System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.HeaderStyle.Width = new System.Web.UI.WebControls.Unit(50, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control12 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control12() {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            // Three static and two bound strings interleave as static0, bound0, static1, bound1,
            // static2, giving an anchor whose query string and text come from the row.
            __ctrl = new System.Web.UI.DataBoundLiteralControl(3, 2);
            __ctrl.TemplateControl = this;
            __ctrl.SetStaticString(0, "\r\n                                    <a href=\"UserPrincipal.aspx?Id=");
            __ctrl.SetStaticString(1, "\">\r\n                                        ");
            __ctrl.SetStaticString(2, "</a>\r\n                                ");
            __ctrl.DataBinding += new System.EventHandler(this.__DataBind__control12);
            return __ctrl;
        }

        public void __DataBind__control12(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            __ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            System.Web.UI.IDataItemContainer __container;
            __container = ((System.Web.UI.IDataItemContainer)(__ctrl.BindingContainer));
            // Eval reads "Id" from the current data item; for Id 42 and Name "A&B" the output is
            // <a href="UserPrincipal.aspx?Id=42">A&amp;B</a>.
            __ctrl.SetDataBoundString(0, Convert.ToString(this.Eval("Id"), CultureInfo.CurrentCulture));
            // Only the name is HTML-encoded here; the id is written as Convert.ToString produces
            // it.
            __ctrl.SetDataBoundString(1, Convert.ToString(HttpUtility.HtmlEncode(this.Eval("Name")), CultureInfo.CurrentCulture));
        }
        
        /// <summary>
        /// BuildControl__control11 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control11(System.Web.UI.Control __ctrl) {
            System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.__BuildControl__control12();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // The item template is rebuilt for every data row, so each row owns its own literal
            // and its own DataBinding subscription.
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControl__control10 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control10() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control11), null);
            // SortExpression "Name" lets the header become a sort link even though this is a
            // template column; clicking it sorts the bound view by that column.
            @__ctrl.HeaderText = "Name";
            @__ctrl.SortExpression = "Name";
            @__ctrl.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_NAME.HeaderText"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control13 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.BoundField __BuildControl__control13() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            // A BoundField writes the "FullName" value as text through its own formatting, so no
            // template is needed for this column.
            @__ctrl.DataField = "FullName";
            @__ctrl.HeaderText = "FullName";
            @__ctrl.SortExpression = "FullName";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            // The literal header text is replaced by the localized header, as with the other
            // columns.
            @__ctrl.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_FULLNAME.HeaderText"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control16 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control16() {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            // Same interleaving as the name link: the encoded email appears once in the mailto
            // target and once as the visible link text.
            __ctrl = new System.Web.UI.DataBoundLiteralControl(3, 2);
            __ctrl.TemplateControl = this;
            __ctrl.SetStaticString(0, "\r\n                                    <a href=\"mailto:");
            __ctrl.SetStaticString(1, "\">\r\n                                        ");
            __ctrl.SetStaticString(2, "</a>\r\n                                ");
            __ctrl.DataBinding += new System.EventHandler(this.__DataBind__control16);
            return __ctrl;
        }

        public void __DataBind__control16(object sender, System.EventArgs e) {
            System.Web.UI.DataBoundLiteralControl __ctrl;
            __ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));
            System.Web.UI.IDataItemContainer __container;
            __container = ((System.Web.UI.IDataItemContainer)(__ctrl.BindingContainer));
            __ctrl.SetDataBoundString(0, Convert.ToString(HttpUtility.HtmlEncode(this.Eval("Email")), CultureInfo.CurrentCulture));
            __ctrl.SetDataBoundString(1, Convert.ToString(HttpUtility.HtmlEncode(this.Eval("Email")), CultureInfo.CurrentCulture));
        }
        
        /// <summary>
        /// BuildControl__control15 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control15(System.Web.UI.Control __ctrl) {
            System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.__BuildControl__control16();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControl__control14 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control14() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control15), null);
            @__ctrl.HeaderText = "E-mail";
            // Sorting by this column uses "Email", the raw field, not the rendered link.
            @__ctrl.SortExpression = "Email";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_EMAIL.HeaderText"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control19 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private principalgroups_ascx __BuildControl__control19() {
            principalgroups_ascx @__ctrl;
            // The groups control is loaded from its .ascx path on each row rather than constructed
            // directly, so its own markup is parsed and attached.
            @__ctrl = ((principalgroups_ascx)(this.LoadControl("~/PrincipalGroups.ascx")));
            // Initialization against the page happens before the ID is set and before the control
            // joins the row.
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "Groups";
            @__ctrl.DataBinding += new System.EventHandler(this.__DataBinding__control19);
            return @__ctrl;
        }

        public void __DataBinding__control19(object sender, System.EventArgs e) {
            principalgroups_ascx __ctrl;
            __ctrl = ((principalgroups_ascx)(sender));
            System.Web.UI.IDataItemContainer __container;
            __container = ((System.Web.UI.IDataItemContainer)(__ctrl.BindingContainer));
            // PrincipalId is set during the control's own DataBinding, before it binds its
            // children; a DBNull Id would make Convert.ToInt32 throw InvalidCastException.
            __ctrl.PrincipalId = Convert.ToInt32(this.Eval("Id"));
        }
        
        /// <summary>
        /// BuildControl__control18 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control18(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                    "));
            principalgroups_ascx @__ctrl1;
            @__ctrl1 = this.__BuildControl__control19();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                "));
        }
        
        /// <summary>
        /// BuildControl__control17 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control17() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control18), null);
            @__ctrl.HeaderText = "Участие в группах";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_GROUPS.HeaderText"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control22 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private principalroles_ascx __BuildControl__control22() {
            principalroles_ascx @__ctrl;
            // The roles control follows the same pattern as the groups control: loaded per row,
            // given the fixed ID "Roles", and bound to the row's Id.
            @__ctrl = ((principalroles_ascx)(this.LoadControl("~/PrincipalRoles.ascx")));
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "Roles";
            @__ctrl.DataBinding += new System.EventHandler(this.__DataBinding__control22);
            return @__ctrl;
        }

        public void __DataBinding__control22(object sender, System.EventArgs e) {
            principalroles_ascx __ctrl;
            __ctrl = ((principalroles_ascx)(sender));
            System.Web.UI.IDataItemContainer __container;
            __container = ((System.Web.UI.IDataItemContainer)(__ctrl.BindingContainer));
            // Converts the row's Id to an int for the roles control; this runs once per data row
            // as the grid binds.
            __ctrl.PrincipalId = Convert.ToInt32(this.Eval("Id"));
        }
        
        /// <summary>
        /// BuildControl__control21 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control21(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                    "));
            principalroles_ascx @__ctrl1;
            @__ctrl1 = this.__BuildControl__control22();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                                "));
        }
        
        /// <summary>
        /// BuildControl__control20 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control20() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control21), null);
            @__ctrl.HeaderText = "Разрешения";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Center;
            @__ctrl.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_PERMISSIONS.HeaderText"), CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control4 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control4(System.Web.UI.WebControls.DataControlFieldCollection __ctrl) {
            // Columns are added in display order: select checkbox, name link, full name, email,
            // groups, roles; reordering these calls reorders the grid.
            System.Web.UI.WebControls.TemplateField @__ctrl1;
            @__ctrl1 = this.__BuildControl__control5();
            __ctrl.Add(@__ctrl1);
            System.Web.UI.WebControls.TemplateField @__ctrl2;
            @__ctrl2 = this.__BuildControl__control10();
            __ctrl.Add(@__ctrl2);
            System.Web.UI.WebControls.BoundField @__ctrl3;
            @__ctrl3 = this.__BuildControl__control13();
            __ctrl.Add(@__ctrl3);
            System.Web.UI.WebControls.TemplateField @__ctrl4;
            @__ctrl4 = this.__BuildControl__control14();
            __ctrl.Add(@__ctrl4);
            System.Web.UI.WebControls.TemplateField @__ctrl5;
            @__ctrl5 = this.__BuildControl__control17();
            __ctrl.Add(@__ctrl5);
            System.Web.UI.WebControls.TemplateField @__ctrl6;
            @__ctrl6 = this.__BuildControl__control20();
            __ctrl.Add(@__ctrl6);
        }
        
        /// <summary>
        /// BuildControlusersView Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.GridView __BuildControlusersView() {
            System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.GridView();
            this.usersView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            // The empty-data template is used only when the source returns no rows, in place of
            // the header and data rows.
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control2));
            @__ctrl.ID = "usersView";
            @__ctrl.AutoGenerateColumns = false;
            // DataKeyNames keeps each row's Id in DataKeys, so handlers can read the key of a row
            // by index without a hidden column.
            @__ctrl.DataKeyNames = new string[1] {
                    "Id"};
            // The grid finds the data source by this ID in the same naming container, so
            // usersSource must keep that exact ID.
            @__ctrl.DataSourceID = "usersSource";
            @__ctrl.CellPadding = 4;
            // Paging shows 20 rows per page, with pagers both above and below; the grid pages over
            // the full result the procedure returns.
            @__ctrl.AllowPaging = true;
            @__ctrl.PagerSettings.Position = System.Web.UI.WebControls.PagerPosition.TopAndBottom;
            // Sorting uses the SortExpression of each column; the SqlDataSource's default DataSet
            // mode is what allows the returned rows to be sorted.
            @__ctrl.AllowSorting = true;
            @__ctrl.PageSize = 20;
            this.__BuildControl__control4(@__ctrl.Columns);
            // RowCreated runs for every row the grid creates, header and pager rows included, on
            // first load and on postbacks rebuilt from view state.
            @__ctrl.RowCreated += new System.Web.UI.WebControls.GridViewRowEventHandler(this.RowCreated);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlPanel1 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Panel __BuildControlPanel1() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel1 = @__ctrl;
            @__ctrl.TemplateControl = this;
            // SkinID is set before ApplyStyleSheetSkin so that the named "TableFramePanel" skin,
            // not the default panel skin, is chosen.
            @__ctrl.SkinID = "TableFramePanel";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel1";
            System.Web.UI.IParserAccessor @__parser = @__ctrl;
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                    "));
            System.Web.UI.WebControls.Panel @__ctrl1;
            @__ctrl1 = this.__BuildControlPanel2();
            @__parser.AddParsedSubObject(@__ctrl1);
            // The literal opens a div that is closed by a later literal, so the search box,
            // buttons, import control and validator all sit in one padded block.
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                    <div style=\"padding-bottom: 5px\">\r\n                        "));
            System.Web.UI.WebControls.TextBox @__ctrl2;
            @__ctrl2 = this.__BuildControltxtName();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Button @__ctrl3;
            @__ctrl3 = this.__BuildControlbtnSeek();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Button @__ctrl4;
            @__ctrl4 = this.__BuildControlbtnNew();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            principalimport_ascx @__ctrl5;
            @__ctrl5 = this.__BuildControlImport();
            @__parser.AddParsedSubObject(@__ctrl5);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.Button @__ctrl6;
            @__ctrl6 = this.__BuildControlbtnDelete();
            @__parser.AddParsedSubObject(@__ctrl6);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                        "));
            System.Web.UI.WebControls.CustomValidator @__ctrl7;
            @__ctrl7 = this.__BuildControlenableDeleteValidator();
            @__parser.AddParsedSubObject(@__ctrl7);
            // Closes the button row and places the grid below it; the HTML comment is written to
            // the page as-is.
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                    </div>\r\n                    <!--Width=\"538px\"-->\r\n                    "));
            System.Web.UI.WebControls.GridView @__ctrl8;
            @__ctrl8 = this.__BuildControlusersView();
            @__parser.AddParsedSubObject(@__ctrl8);
            @__parser.AddParsedSubObject(new LiteralControl("\r\n                "));
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control24 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Parameter __BuildControl__control24() {
            System.Web.UI.WebControls.Parameter @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Parameter();
            @__ctrl.Name = "Name";
            @__ctrl.Type = System.TypeCode.String;
            // When nothing else supplies a value, "Name" takes this default string; DataSelecting
            // can alter the command before it runs.
            @__ctrl.DefaultValue = "DBNull";
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControl__control23 Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControl__control23(System.Web.UI.WebControls.ParameterCollection __ctrl) {
            System.Web.UI.WebControls.Parameter @__ctrl1;
            @__ctrl1 = this.__BuildControl__control24();
            __ctrl.Add(@__ctrl1);
        }
        
        /// <summary>
        /// BuildControlusersSource Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private System.Web.UI.WebControls.SqlDataSource __BuildControlusersSource() {
            System.Web.UI.WebControls.SqlDataSource @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.SqlDataSource();
            this.usersSource = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ID = "usersSource";
            // The select command names a stored procedure, and the parameter below is passed to it
            // by name.
            @__ctrl.SelectCommand = "User_GetUsers";
            @__ctrl.SelectCommandType = System.Web.UI.WebControls.SqlDataSourceCommandType.StoredProcedure;
            this.__BuildControl__control23(@__ctrl.SelectParameters);
            // The Selecting event gives DataSelecting the command just before execution, so it can
            // adjust parameters or cancel the query.
            @__ctrl.Selecting += new System.Web.UI.WebControls.SqlDataSourceSelectingEventHandler(this.DataSelecting);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControldataContent Method.
        /// </summary>
        [DebuggerNonUserCode()]
        private void __BuildControldataContent(System.Web.UI.Control __ctrl) {
            AjaxControlToolkit.ToolkitScriptManager @__ctrl1;
            // The four controls are added in this fixed order with no literals between them, and
            // __RenderdataContent addresses them as Controls[0] to Controls[3].
            @__ctrl1 = this.__BuildControlmainScriptManager();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            roundedheader_ascx @__ctrl2;
            @__ctrl2 = this.__BuildControlroundedHeader();
            @__parser.AddParsedSubObject(@__ctrl2);
            System.Web.UI.WebControls.Panel @__ctrl3;
            @__ctrl3 = this.__BuildControlPanel1();
            @__parser.AddParsedSubObject(@__ctrl3);
            System.Web.UI.WebControls.SqlDataSource @__ctrl4;
            @__ctrl4 = this.__BuildControlusersSource();
            @__parser.AddParsedSubObject(@__ctrl4);
            // Installing a render delegate replaces default child rendering, so the markup and
            // script written there appear around the children in the order that method chooses.
            __ctrl.SetRenderMethodDelegate(new System.Web.UI.RenderMethod(this.__RenderdataContent));
        }
        /// <summary>
        /// Renders the content area: index 0 is the script manager, 1 the rounded header, 2 Panel1
        /// and 3 usersSource; adding or reordering children in __BuildControldataContent would
        /// render the wrong control at each slot.
        /// </summary>
        private void __RenderdataContent(System.Web.UI.HtmlTextWriter __w, System.Web.UI.Control parameterContainer) {
            __w.Write("\r\n    ");
            // The script manager renders first so that its script references come before the
            // inline functions and the grid.
            parameterContainer.Controls[0].RenderControl(__w);
            // checkUser scans the grid table from its second row onward for any checked checkbox
            // and disables the delete button whose id the caller passes when none are checked.
            __w.Write("\r\n    <script type=\"text/javascript\">\r\n        function checkUser(btnDeleteId" +
                    ") {\r\n            var gridRef = document.getElementById(\'");
            // The grid's ClientID is written in at render time, so the script matches whatever id
            // the naming containers produce.
            __w.Write(this.usersView.ClientID);
            __w.Write("');\r\n            var anyChecked = false;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && inputs[i].checked) anyChecked = true;\r\n            }\r\n            document.getElementById(btnDeleteId).disabled = !anyChecked;\r\n        }\r\n\r\n        function checkAllUser(btnDeleteId, selectAllId) {\r\n            var gridRef = document.getElementById('");
            __w.Write(this.usersView.ClientID);
            // checkAllUser copies the select-all state into every enabled checkbox from the second
            // row on, skips disabled ones, then calls checkUser to refresh the delete button.
            __w.Write("');\r\n            var isChecked = document.getElementById(selectAllId).checked;\r\n            for (var r = 1; gridRef && r < gridRef.rows.length; r++) {\r\n                var inputs = gridRef.rows[r].getElementsByTagName('input');\r\n                for (var i = 0; i < inputs.length; i++)\r\n                    if (inputs[i].type == 'checkbox' && !inputs[i].disabled) inputs[i].checked = isChecked;\r\n            }\r\n            checkUser(btnDeleteId);\r\n        }\r\n    </script>\r\n    <table width=\"100%\" cellpadding=\"0\" cellspacing=\"0\">\r\n        <tr>\r\n            <td>\r\n                ");
            // The header and the panel share one full-width table cell, so they stack inside it.
            parameterContainer.Controls[1].RenderControl(__w);
            __w.Write("\r\n                ");
            parameterContainer.Controls[2].RenderControl(__w);
            __w.Write("\r\n            </td>\r\n        </tr>\r\n    </table>\r\n    ");
            // The data source renders after the table; it has no visible output of its own.
            parameterContainer.Controls[3].RenderControl(__w);
            __w.Write("\r\n");
        }

        [DebuggerNonUserCode()]
        private void __BuildControlTree(usersprincipal_aspx __ctrl) {
            // Title is blanked first and set from the resource at the end, once InitializeCulture
            // has run.
            __ctrl.Title = "";
            __ctrl.MasterPageFile = "~/Project.master";
            // "auto" takes the UI culture from the browser's Accept-Language header, which selects
            // which localized resources apply.
            __ctrl.UICulture = "auto";
            __ctrl.Theme = "DefaultTheme";
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            __ctrl.MaintainScrollPositionOnPostBack = true;
            // InitializeCulture runs before any resource lookup in this method, so the title and
            // later captions are read in the chosen culture.
            this.InitializeCulture();
            // The template is only registered here; it is built into the master page's
            // "ProjectContent" placeholder when the master page is applied.
            this.AddContentTemplate("ProjectContent", new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControldataContent)));
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new LiteralControl("\r\n"));
            // The localized title replaces the empty one; a null resource leaves the empty string.
            __ctrl.Title = Convert.ToString(GetLocalResourceObject("PAGE_NAME.Title"), CultureInfo.CurrentCulture);
        }
        
        [DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            // The base setup runs first, then string resources, then the control tree; the tree
            // builders depend on the page being set up.
            base.FrameworkInitialize();
            // The shared string resource, which the constructor sets to null, is attached at
            // offset 0.
            this.SetStringResourcePointer(__stringResource, 0);
            this.__BuildControlTree(this);
            // Attaches the file list gathered by the first constructor to the response as file
            // dependencies for output caching.
            this.AddWrappedFileDependencies(__fileDependencies);
            // Turns on request validation, so the form, query string and cookie collections are
            // checked for markup-like input when they are first read.
            this.Request.ValidateInput();
        }
        
        [DebuggerNonUserCode()]
        public override int GetTypeHashCode() {
            // Returns a fixed value, so every instance of this page type reports the same hash.
            return -1072558481;
        }
        
        [DebuggerNonUserCode()]
        public override void ProcessRequest(HttpContext context) {
            // Delegates straight to the page pipeline, which runs FrameworkInitialize and the
            // life-cycle events.
            base.ProcessRequest(context);
        }
        
        /// <summary>
        /// Shared by all instances; the constructor sets it to null once, and FrameworkInitialize
        /// attaches it.
        /// </summary>
        static object __stringResource;
        
        /// <summary>
        /// Holds the wrapped dependency list, built once and reused by every request.
        /// </summary>
        static object __fileDependencies;
        
        /// <summary>
        /// Set once the statics have been filled; it is a plain static flag, checked and set
        /// without a lock.
        /// </summary>
        static bool __initialized;
        
        [DebuggerNonUserCode()]
        public usersprincipal_aspx() {
            this.AppRelativeVirtualPath = "~/UsersPrincipal.aspx";
            // Only the first instance in the application domain builds the dependency array; later
            // instances reuse the stored result.
            if ((usersprincipal_aspx.__initialized == false)) {
                usersprincipal_aspx.__stringResource = null;
                string[] dependencies;
                dependencies = new string[16];
                dependencies[0] = "~/UsersPrincipal.aspx";
                dependencies[1] = "~/RoundedHeader.ascx.cs";
                dependencies[2] = "~/ImportSettingsSelector.ascx.cs";
                dependencies[3] = "~/UsersPrincipal.aspx.cs";
                dependencies[4] = "~/ImportSettingsSelector.ascx";
                dependencies[5] = "~/PrincipalGroups.ascx.cs";
                dependencies[6] = "~/PrincipalImport.ascx.cs";
                dependencies[7] = "~/Monitoring.master";
                dependencies[8] = "~/Monitoring.master.cs";
                dependencies[9] = "~/PrincipalImport.ascx";
                dependencies[10] = "~/PrincipalGroups.ascx";
                dependencies[11] = "~/Project.master.cs";
                dependencies[12] = "~/Project.master";
                dependencies[13] = "~/PrincipalRoles.ascx.cs";
                dependencies[14] = "~/RoundedHeader.ascx";
                dependencies[15] = "~/PrincipalRoles.ascx";
                // Wraps the 16 paths into the object that AddWrappedFileDependencies consumes in
                // FrameworkInitialize.
                usersprincipal_aspx.__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                usersprincipal_aspx.__initialized = true;
            }
            // ScriptTimeout is measured in seconds, so this value lets a request run for a very
            // long time before the server ends it.
            this.Server.ScriptTimeout = 30000000;
        }
    }
}
