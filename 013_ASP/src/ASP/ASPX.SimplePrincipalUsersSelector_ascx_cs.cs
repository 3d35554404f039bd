/*
 * Builds the control tree for a user-picker widget. An UpdatePanel holds a select link, a repeater
 * of chosen users with a delete link per entry, and a hidden panel that a ModalPopupExtender shows
 * as a dialog. The dialog holds a paged grid of users with checkboxes and OK/Cancel buttons.
 * FrameworkInitialize calls __BuildControlTree, whose UpdatePanel template calls each child
 * builder in page order. Each builder stores its control in the matching field inherited from
 * SimplePrincipalUsersSelector, so the base class can reach the controls. Per-row text is filled
 * later, when data binding raises the __DataBind handlers, which read fields of the current data
 * item through Eval. Click and paging events are wired to handlers inherited from the base class.
 */
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace ASP {
    
    
    /// <summary>
    /// simpleprincipalusersselector_ascx 的声明性帮助器类。
    /// </summary>
    [CompilerGlobalScopeAttribute()]
    public class simpleprincipalusersselector_ascx : global::SimplePrincipalUsersSelector {
        
        /// <summary>
        /// Shared by all instances; the first constructor call sets it to true, and later calls
        /// leave it unchanged.
        /// </summary>
        private static bool @__initialized;
        [DebuggerNonUserCodeAttribute()]
        public simpleprincipalusersselector_ascx() {
            // ASP.NET resolves GetLocalResourceObject against this app-relative path, so every
            // resource-keyed text below depends on it matching the control's markup location.
            this.AppRelativeVirtualPath = "~/SimplePrincipalUsersSelector.ascx";
            if ((global::ASP.simpleprincipalusersselector_ascx.@__initialized == false)) {
                global::ASP.simpleprincipalusersselector_ascx.@__initialized = true;
            }
        }
        
        /// <summary>
        /// Creates the link that opens the dialog. It stores the link in lbtnSelect, and
        /// ModalPopupExtender finds it by the ID "lbtnSelect".
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.LinkButton @__BuildControllbtnSelect() {
            global::System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.LinkButton();
            this.lbtnSelect = @__ctrl;
            // Makes this user control the owner template for the link, the same as for the other
            // templated children below.
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnSelect";
            // This literal text is overwritten on the next line; when the resource lookup gives
            // null, Convert.ToString turns it into an empty string, not this literal.
            @__ctrl.Text = "Выбрать...";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("GROUP_USERS_SELECTORBTN.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Header template of usersView: renders one line break before the first item, once per
        /// bind.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control3(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("<br />"));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control5() {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            // Three static strings interleave with two bound slots in the order static0, bound0,
            // static1, bound1, static2, producing <span title='…'>…</span> for each repeater item.
            @__ctrl = new global::System.Web.UI.DataBoundLiteralControl(3, 2);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                <span title=\'");
            @__ctrl.SetStaticString(1, "\'>\r\n                    ");
            @__ctrl.SetStaticString(2, "</span>\r\n                ");
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBind__control5);
            return @__ctrl;
        }
        
        /// <summary>
        /// Runs for each repeater item as it binds. It fills the span's title with the item's Email
        /// and the span's text with a display name.
        /// </summary>
        public void @__DataBind__control5(object sender, global::System.EventArgs e) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((global::System.Web.UI.DataBoundLiteralControl)(sender));
            global::System.Web.UI.WebControls.RepeaterItem Container;
            Container = ((global::System.Web.UI.WebControls.RepeaterItem)(@__ctrl.BindingContainer));
            // The tooltip is empty when Email is null or empty. Otherwise the Email value is
            // HTML-encoded before it is placed in the single-quoted title attribute.
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(
                            (!string.IsNullOrEmpty(global::System.Convert.ToString(this.Eval("Email"))) ? this.Eval("Email") : "")), global::System.Globalization.CultureInfo.CurrentCulture));
            // Shows FullName, or falls back to Name when FullName is null or empty. For example,
            // FullName "" and Name "jdoe" render as jdoe. Either value is HTML-encoded.
            @__ctrl.SetDataBoundString(1, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(
                                    (!string.IsNullOrEmpty(global::System.Convert.ToString(this.Eval("FullName"))) ? this.Eval("FullName") : this.Eval("Name"))), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.LinkButton @__BuildControl__control6() {
            global::System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.LinkButton();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.CssClass = "inListDeleteBtn";
            @__ctrl.Text = "X";
            @__ctrl.ID = "btnDelete";
            // The data-binding hook must be attached here, because CommandArgument can only be set
            // once the item has a data item to evaluate.
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control6);
            // Every delete link shares one click handler. It can tell the items apart only through
            // the CommandArgument set at bind time.
            @__ctrl.Click += new global::System.EventHandler(this.btnDelete_Click);
            return @__ctrl;
        }
        
        public void @__DataBinding__control6(object sender, global::System.EventArgs e) {
            global::System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = ((global::System.Web.UI.WebControls.LinkButton)(sender));
            global::System.Web.UI.WebControls.RepeaterItem Container;
            Container = ((global::System.Web.UI.WebControls.RepeaterItem)(@__ctrl.BindingContainer));
            // Puts the current item's Id on the link as a culture-formatted string, so a click
            // carries the Id of the user on that row.
            @__ctrl.CommandArgument = global::System.Convert.ToString(this.Eval("Id"), global::System.Globalization.CultureInfo.CurrentCulture);
        }
        
        /// <summary>
        /// Item template of usersView. Per item it adds the name span, then the delete link, then
        /// trailing whitespace, so the X follows the name it removes.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control4(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control5();
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            global::System.Web.UI.WebControls.LinkButton @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control6();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            "));
        }
        
        /// <summary>
        /// Separator template: puts a semicolon between consecutive items but not after the last
        /// one, so two users render like "A X; B X".
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control7(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                ;"));
        }
        
        /// <summary>
        /// Creates the repeater of selected users and stores it in usersView. It has header, item
        /// and separator templates and no footer.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Repeater @__BuildControlusersView() {
            global::System.Web.UI.WebControls.Repeater @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Repeater();
            this.usersView = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.HeaderTemplate = new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control3));
            @__ctrl.ItemTemplate = new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control4));
            @__ctrl.SeparatorTemplate = new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control7));
            @__ctrl.ID = "usersView";
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the dialog's title label and stores it in lblPopUpTitle. The literal text is
        /// replaced by the SELECTED_USERS resource text, or by an empty string when the resource
        /// gives null.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Label @__BuildControllblPopUpTitle() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.lblPopUpTitle = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPopUpTitle";
            @__ctrl.Text = "Пользователи";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("SELECTED_USERS.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the X link in the dialog's title bar.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.LinkButton @__BuildControllbtnClose() {
            global::System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.LinkButton();
            this.lbtnClose = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnClose";
            @__ctrl.Text = "X";
            @__ctrl.CssClass = "modalWindowCloseBtn";
            // Wired to the same handler as the Cancel button, so closing with X and pressing
            // Cancel follow the same path.
            @__ctrl.Click += new global::System.EventHandler(this.btnPanelCancel_Click);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control9() {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            // Two static strings around one bound slot. It wraps the "no users" message in
            // whitespace.
            @__ctrl = new global::System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                        ");
            @__ctrl.SetStaticString(1, "\r\n                    ");
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBind__control9);
            return @__ctrl;
        }
        
        /// <summary>
        /// Runs when the grid has no rows to show and binds its empty-data row. It reads
        /// MSG_NO_USERS from the local resources and does not look at any data item.
        /// </summary>
        public void @__DataBind__control9(object sender, global::System.EventArgs e) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((global::System.Web.UI.DataBoundLiteralControl)(sender));
            global::System.Web.UI.WebControls.GridViewRow Container;
            Container = ((global::System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(this.GetLocalResourceObject("MSG_NO_USERS"), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control8(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control9();
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.CheckBox @__BuildControl__control13() {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkSelected";
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBinding__control13);
            return @__ctrl;
        }
        
        public void @__DataBinding__control13(object sender, global::System.EventArgs e) {
            global::System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = ((global::System.Web.UI.WebControls.CheckBox)(sender));
            global::System.Web.UI.IDataItemContainer Container;
            Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            // Sets the checkbox from the item's Checked field by a direct cast, so every bound
            // item must expose Checked as a non-null bool, or binding throws.
            @__ctrl.Checked = ((bool)(this.Eval("Checked")));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control14() {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            // Name cell: the same span layout as the repeater, but with a double-quoted title
            // attribute.
            @__ctrl = new global::System.Web.UI.DataBoundLiteralControl(3, 2);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                                <span title=\"");
            @__ctrl.SetStaticString(1, "\">\r\n                                    ");
            @__ctrl.SetStaticString(2, "</span>\r\n                            ");
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBind__control14);
            return @__ctrl;
        }
        
        /// <summary>
        /// Uses the item's Name for both the tooltip and the visible text, each HTML-encoded. Long
        /// names stay readable on hover when the cell CSS cuts them.
        /// </summary>
        public void @__DataBind__control14(object sender, global::System.EventArgs e) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((global::System.Web.UI.DataBoundLiteralControl)(sender));
            global::System.Web.UI.IDataItemContainer Container;
            Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), global::System.Globalization.CultureInfo.CurrentCulture));
            @__ctrl.SetDataBoundString(1, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        /// <summary>
        /// Item template of the login column. Per row it adds whitespace, the checkbox and the name
        /// span, in that order.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control12(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                                "));
            global::System.Web.UI.WebControls.CheckBox @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control13();
            @__parser.AddParsedSubObject(@__ctrl1);
            global::System.Web.UI.DataBoundLiteralControl @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control14();
            @__parser.AddParsedSubObject(@__ctrl2);
        }
        
        /// <summary>
        /// Login column: checkbox plus Name, styled by the modalTableNameCell class.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control11() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();
            // A null extract-values delegate means this template gives nothing back for two-way
            // binding. Checkbox state has to be read from the row controls themselves.
            @__ctrl.ItemTemplate = new global::System.Web.UI.CompiledBindableTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control12), null);
            @__ctrl.ItemStyle.CssClass = "modalTableNameCell";
            // The column header comes from the USER_LOGIN.HeaderText local resource. A missing
            // value gives an empty header.
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_LOGIN.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control17() {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new global::System.Web.UI.DataBoundLiteralControl(3, 2);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                                <span title=\"");
            @__ctrl.SetStaticString(1, "\">\r\n                                    ");
            @__ctrl.SetStaticString(2, "</span>\r\n                            ");
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBind__control17);
            return @__ctrl;
        }
        
        public void @__DataBind__control17(object sender, global::System.EventArgs e) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((global::System.Web.UI.DataBoundLiteralControl)(sender));
            global::System.Web.UI.IDataItemContainer Container;
            Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            // FullName goes through Convert.ToString before encoding, so a null field renders as
            // an empty span instead of failing.
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("FullName"))), global::System.Globalization.CultureInfo.CurrentCulture));
            @__ctrl.SetDataBoundString(1, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("FullName"))), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control16(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control17();
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control15() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new global::System.Web.UI.CompiledBindableTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control16), null);
            @__ctrl.ItemStyle.CssClass = "modalTableNormDescCell";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_FULLNAME.HeaderText"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.DataBoundLiteralControl @__BuildControl__control20() {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            // Two static strings around one bound slot. The email cell has no tooltip, unlike the
            // name cells.
            @__ctrl = new global::System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;
            @__ctrl.SetStaticString(0, "\r\n                                ");
            @__ctrl.SetStaticString(1, "\r\n                            ");
            @__ctrl.DataBinding += new global::System.EventHandler(this.@__DataBind__control20);
            return @__ctrl;
        }
        
        public void @__DataBind__control20(object sender, global::System.EventArgs e) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((global::System.Web.UI.DataBoundLiteralControl)(sender));
            global::System.Web.UI.IDataItemContainer Container;
            Container = ((global::System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            // Shows the HTML-encoded Email as plain text. A null Email becomes an empty cell.
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(global::System.Convert.ToString(this.Eval("Email"))), global::System.Globalization.CultureInfo.CurrentCulture));
        }
        
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control19(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.DataBoundLiteralControl @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control20();
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.TemplateField @__BuildControl__control18() {
            global::System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new global::System.Web.UI.CompiledBindableTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control19), null);
            // The only header here that is a fixed string, not a resource, so it reads the same in
            // every culture.
            @__ctrl.HeaderText = "E-mail";
            @__ctrl.ItemStyle.CssClass = "modalTableNormDescCell";
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the grid's column collection in display order: login with checkbox, full name,
        /// then email.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control10(global::System.Web.UI.WebControls.DataControlFieldCollection @__ctrl) {
            global::System.Web.UI.WebControls.TemplateField @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control11();
            @__ctrl.Add(@__ctrl1);
            global::System.Web.UI.WebControls.TemplateField @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control15();
            @__ctrl.Add(@__ctrl2);
            global::System.Web.UI.WebControls.TemplateField @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control18();
            @__ctrl.Add(@__ctrl3);
        }
        
        /// <summary>
        /// Creates the grid of users inside the dialog and stores it in selectedUsersView.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.GridView @__BuildControlselectedUsersView() {
            global::System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.GridView();
            this.selectedUsersView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            // Shown in place of all rows when the bound data source is empty.
            @__ctrl.EmptyDataTemplate = new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control8));
            @__ctrl.ID = "selectedUsersView";
            // Turned off so that only the three template columns render, not one column per
            // data-item property.
            @__ctrl.AutoGenerateColumns = false;
            // Makes each row's Id available through DataKeys by row index, so row positions can be
            // mapped back to users.
            @__ctrl.DataKeyNames = new string[] {
                    "Id"};
            @__ctrl.CellPadding = 4;
            // With paging on and 17 rows per page, 40 users give pages of 17, 17 and 6. Only the
            // current page's rows, and their checkboxes, exist on a postback.
            @__ctrl.AllowPaging = true;
            @__ctrl.PageSize = 17;
            this.@__BuildControl__control10(@__ctrl.Columns);
            // Changing page raises PageIndexChanging, and the inherited handler has to set the new
            // index and rebind the grid.
            @__ctrl.PageIndexChanging += new global::System.Web.UI.WebControls.GridViewPageEventHandler(this.selectedUsersView_PageIndexChanging);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the OK button, 100 pixels wide, and stores it in btnPanelOk. Its text comes from
        /// BTN_OK.Text.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnPanelOk() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnPanelOk = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPanelOk";
            @__ctrl.Text = "Ok";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(100, global::System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_OK.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnPanelOk_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the Cancel button, 100 pixels wide, and stores it in btnPanelCancel. Its text
        /// comes from BTN_CANCEL.Text.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Button @__BuildControlbtnPanelCancel() {
            global::System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Button();
            this.btnPanelCancel = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPanelCancel";
            @__ctrl.Text = "Отмена";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(100, global::System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_CANCEL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnPanelCancel_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the dialog body in the order: title-bar table with label and X link, the grid in
        /// a div, then right-aligned OK and Cancel separated by two non-breaking spaces.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.Panel @__BuildControlpnlUsersList() {
            global::System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Panel();
            this.pnlUsersList = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlUsersList";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("Style", "display: none");
            // The display:none style set just above keeps the panel hidden on first render, until
            // ModalPopupExtender shows it. This class only styles the popup.
            @__ctrl.CssClass = "modalPopupUsers";
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            <table cellpadding=\"0\" cellspacing=\"0\" width=\"100%\">\r\n                <tr sty" +
                        "le=\"padding-bottom: 5px; padding-top: 5px\">\r\n                    <td>\r\n          " +
                        "              <span class=\"PopUpTitle\">\r\n                            "));
            global::System.Web.UI.WebControls.Label @__ctrl1;
            @__ctrl1 = this.@__BuildControllblPopUpTitle();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("</span>\r\n                    </td>\r\n                    <td style=\"text-a" +
                        "lign: right\">\r\n                        "));
            global::System.Web.UI.WebControls.LinkButton @__ctrl2;
            @__ctrl2 = this.@__BuildControllbtnClose();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n                    </td>\r\n                </tr>\r\n            </table>\r\n     " +
                        "       <!--<div class=\"modalWindowSelectedList\">-->\r\n            <div>\r\n         " +
                        "       "));
            global::System.Web.UI.WebControls.GridView @__ctrl3;
            @__ctrl3 = this.@__BuildControlselectedUsersView();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            </div>\r\n            <br />\r\n            <div style=\"text-align:" +
                        " right\" class=\"modalWindowSelectedWidth\">\r\n                "));
            global::System.Web.UI.WebControls.Button @__ctrl4;
            @__ctrl4 = this.@__BuildControlbtnPanelOk();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("&nbsp;&nbsp;\r\n                "));
            global::System.Web.UI.WebControls.Button @__ctrl5;
            @__ctrl5 = this.@__BuildControlbtnPanelCancel();
            @__parser.AddParsedSubObject(@__ctrl5);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n            </div>\r\n        "));
            return @__ctrl;
        }
        
        /// <summary>
        /// Creates the AjaxControlToolkit extender that shows pnlUsersList as a modal dialog when
        /// lbtnSelect is clicked in the browser, over a modalBackground overlay with a drop shadow.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::AjaxControlToolkit.ModalPopupExtender @__BuildControlModalPopupExtender() {
            global::AjaxControlToolkit.ModalPopupExtender @__ctrl;
            @__ctrl = new global::AjaxControlToolkit.ModalPopupExtender();
            this.ModalPopupExtender = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "ModalPopupExtender";
            // Both IDs refer to controls built in the same UpdatePanel template as this extender.
            // Renaming either control requires changing these strings to match.
            @__ctrl.TargetControlID = "lbtnSelect";
            @__ctrl.PopupControlID = "pnlUsersList";
            @__ctrl.BackgroundCssClass = "modalBackground";
            @__ctrl.DropShadow = true;
            return @__ctrl;
        }
        
        /// <summary>
        /// Content template of the UpdatePanel. It adds the select link, the repeater, the hidden
        /// panel, and last the extender, after the two controls it refers to.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(global::System.Web.UI.Control @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        "));
            global::System.Web.UI.WebControls.LinkButton @__ctrl1;
            @__ctrl1 = this.@__BuildControllbtnSelect();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        "));
            global::System.Web.UI.WebControls.Repeater @__ctrl2;
            @__ctrl2 = this.@__BuildControlusersView();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        <!--Панель для модального окна-->\r\n        "));
            global::System.Web.UI.WebControls.Panel @__ctrl3;
            @__ctrl3 = this.@__BuildControlpnlUsersList();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        "));
            global::AjaxControlToolkit.ModalPopupExtender @__ctrl4;
            @__ctrl4 = this.@__BuildControlModalPopupExtender();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n    "));
        }
        
        /// <summary>
        /// Creates the UpdatePanel and stores it in UP. All clickable children sit inside it, so
        /// their postbacks can refresh just this region. Rendering it requires a ScriptManager on
        /// the page.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.UpdatePanel @__BuildControlUP() {
            global::System.Web.UI.UpdatePanel @__ctrl;
            @__ctrl = new global::System.Web.UI.UpdatePanel();
            this.UP = @__ctrl;
            @__ctrl.ContentTemplate = new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.@__BuildControl__control2));
            @__ctrl.ID = "UP";
            return @__ctrl;
        }
        
        /// <summary>
        /// Root of the tree: adds the UpdatePanel and a trailing newline to this user control.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.simpleprincipalusersselector_ascx @__ctrl) {
            global::System.Web.UI.UpdatePanel @__ctrl1;
            @__ctrl1 = this.@__BuildControlUP();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
        }
        
        /// <summary>
        /// The base initialization runs first, then the whole tree is built. This is what makes the
        /// inherited fields non-null before the base class's Init and Load handlers run.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.@__BuildControlTree(this);
        }
    }
}
