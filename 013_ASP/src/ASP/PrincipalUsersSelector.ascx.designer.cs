namespace ASP {
    using System;
    using System.Web;
    using System.Web.SessionState;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls.WebParts;

    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class principalusersselector_ascx : PrincipalUsersSelector {
        
        private static bool __initialized;
        
        private static object __stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public principalusersselector_ascx() {
            this.AppRelativeVirtualPath = "~/PrincipalUsersSelector.ascx";
            if ((global::ASP.principalusersselector_ascx.__initialized == false)) {
                global::ASP.principalusersselector_ascx.__stringResource = null;
                global::ASP.principalusersselector_ascx.__initialized = true;
            }
        }


        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private global::ASP.roundedheader_ascx __BuildControlroundedHeader() {
            global::ASP.roundedheader_ascx @__ctrl;
            @__ctrl = new global::ASP.roundedheader_ascx();
            this.roundedHeader = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "roundedHeader";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControlLabel4() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.Label4 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Label4";
            @__ctrl.Text = "Пользователи";
            @__ctrl.CssClass = "SectionInlineHeader";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("GROUP_USERS_HEADER.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.LinkButton __BuildControllbtnSelect() {
            System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.LinkButton();
            this.lbtnSelect = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnSelect";
            @__ctrl.Text = "Выбрать...";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("GROUP_USERS_SELECTORBTN.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel __BuildControlPanel2() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel2 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel2";
            @__ctrl.CssClass = "TableHeader";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                "));

            System.Web.UI.WebControls.Label __ctrl1;

            __ctrl1 = this.__BuildControlLabel4();
@__parser.AddParsedSubObject(__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                <span class=\"width30\"></span>\r\n                "));

            System.Web.UI.WebControls.LinkButton __ctrl2;

            __ctrl2 = this.__BuildControllbtnSelect();
@__parser.AddParsedSubObject(__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control4() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;

            @__ctrl.SetStaticString(0, "\r\n                        ");
            @__ctrl.SetStaticString(1, "\r\n                    ");

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBind__control4);

            return @__ctrl;
        }

        public void __DataBind__control4(object sender, System.EventArgs e) {

            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));

            System.Web.UI.WebControls.GridViewRow Container;
            Container = ((System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            #line 28 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(this.GetLocalResourceObject("MSG_NO_USERS"), System.Globalization.CultureInfo.CurrentCulture));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control3(System.Web.UI.Control __ctrl) {

            System.Web.UI.DataBoundLiteralControl __ctrl1;

            __ctrl1 = this.__BuildControl__control4();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
@__parser.AddParsedSubObject(__ctrl1);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.LinkButton __BuildControl__control8() {
            System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.LinkButton();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.CssClass = "inListDeleteBtn";
            @__ctrl.Text = "X";
            @__ctrl.ID = "btnDelete";

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBinding__control8);
            @__ctrl.Click += new System.EventHandler(this.btnDelete_Click);

            return @__ctrl;
        }

        public void __DataBinding__control8(object sender, System.EventArgs e) {

            System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.LinkButton)(sender));

            System.Web.UI.IDataItemContainer Container;
            Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            #line 43 "PrincipalUsersSelector.ascx"
            @__ctrl.CommandArgument = global::System.Convert.ToString(this.Eval("Id"), System.Globalization.CultureInfo.CurrentCulture);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control9() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;

            @__ctrl.SetStaticString(0, "\r\n                                ");
            @__ctrl.SetStaticString(1, "\r\n                            ");

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBind__control9);

            return @__ctrl;
        }

        public void __DataBind__control9(object sender, System.EventArgs e) {

            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));

            System.Web.UI.IDataItemContainer Container;
            Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            #line 46 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), System.Globalization.CultureInfo.CurrentCulture));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control7(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                                "));

            System.Web.UI.WebControls.LinkButton __ctrl1;

            __ctrl1 = this.__BuildControl__control8();
@__parser.AddParsedSubObject(__ctrl1);

            System.Web.UI.DataBoundLiteralControl __ctrl2;

            __ctrl2 = this.__BuildControl__control9();
@__parser.AddParsedSubObject(__ctrl2);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control6() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control7), null);
            @__ctrl.SortExpression = "Name";
            @__ctrl.HeaderText = "Имя";
            @__ctrl.HeaderStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_LOGIN.HeaderText"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.BoundField __BuildControl__control10() {
            System.Web.UI.WebControls.BoundField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.BoundField();
            @__ctrl.DataField = "FullName";
            @__ctrl.HeaderText = "Описание";
            @__ctrl.SortExpression = "FullName";
            @__ctrl.ItemStyle.HorizontalAlign = System.Web.UI.WebControls.HorizontalAlign.Left;
            @__ctrl.ItemStyle.Width = System.Web.UI.WebControls.Unit.Percentage(100);
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_FULLNAME.HeaderText"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control5(System.Web.UI.WebControls.DataControlFieldCollection __ctrl) {

            System.Web.UI.WebControls.TemplateField __ctrl1;

            __ctrl1 = this.__BuildControl__control6();
            __ctrl.Add(__ctrl1);

            System.Web.UI.WebControls.BoundField __ctrl2;

            __ctrl2 = this.__BuildControl__control10();
            __ctrl.Add(__ctrl2);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.GridView __BuildControlusersView() {
            System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.GridView();
            this.usersView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control3));
            @__ctrl.ID = "usersView";
            @__ctrl.AutoGenerateColumns = false;
            @__ctrl.DataKeyNames = new string[] {
                    "Id"};
            @__ctrl.CellPadding = 4;
            @__ctrl.AllowSorting = true;
            @__ctrl.AllowPaging = true;
            @__ctrl.PageSize = 20;

            this.__BuildControl__control5(@__ctrl.Columns);

            @__ctrl.Sorting += new System.Web.UI.WebControls.GridViewSortEventHandler(this.usersView_Sorting);
            @__ctrl.PageIndexChanging += new System.Web.UI.WebControls.GridViewPageEventHandler(this.usersView_PageIndexChanging);

            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel __BuildControlPanel1() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.Panel1 = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.SkinID = "TableFramePanel";
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Panel1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));

            System.Web.UI.WebControls.Panel __ctrl1;

            __ctrl1 = this.__BuildControlPanel2();
@__parser.AddParsedSubObject(__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                "));

            System.Web.UI.WebControls.GridView __ctrl2;

            __ctrl2 = this.__BuildControlusersView();
@__parser.AddParsedSubObject(__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControllblPopUpTitle() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblPopUpTitle = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblPopUpTitle";
            @__ctrl.Text = "Пользователи";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("SELECTED_USERS.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.LinkButton __BuildControllbtnClose() {
            System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.LinkButton();
            this.lbtnClose = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnClose";
            @__ctrl.Text = "X";
            @__ctrl.CssClass = "modalWindowCloseBtn";

            @__ctrl.Click += new System.EventHandler(this.btnPanelCancel_Click);

            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TextBox __BuildControltxtFind() {
            System.Web.UI.WebControls.TextBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TextBox();
            this.txtFind = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtFind";
            @__ctrl.Text = "";
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlbtnFind() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnFind = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.Text = "Find";
            @__ctrl.ID = "btnFind";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_SEEK.Text"), System.Globalization.CultureInfo.CurrentCulture);

            @__ctrl.Click += new System.EventHandler(this.btnFind_Click);

            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control12() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(2, 1);
            @__ctrl.TemplateControl = this;

            @__ctrl.SetStaticString(0, "\r\n                    ");
            @__ctrl.SetStaticString(1, "\r\n                ");

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBind__control12);

            return @__ctrl;
        }

        public void __DataBind__control12(object sender, System.EventArgs e) {

            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));

            System.Web.UI.WebControls.GridViewRow Container;
            Container = ((System.Web.UI.WebControls.GridViewRow)(@__ctrl.BindingContainer));
            #line 130 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(this.GetLocalResourceObject("MSG_NO_USERS"), System.Globalization.CultureInfo.CurrentCulture));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control11(System.Web.UI.Control __ctrl) {

            System.Web.UI.DataBoundLiteralControl __ctrl1;

            __ctrl1 = this.__BuildControl__control12();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
@__parser.AddParsedSubObject(__ctrl1);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.CheckBox __BuildControl__control16() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkSelected";

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBinding__control16);

            return @__ctrl;
        }

        public void __DataBinding__control16(object sender, System.EventArgs e) {

            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = ((System.Web.UI.WebControls.CheckBox)(sender));

            System.Web.UI.IDataItemContainer Container;
            Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            #line 134 "PrincipalUsersSelector.ascx"
            @__ctrl.Checked = ((bool)(this.Eval("Checked")));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control17() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(3, 2);
            @__ctrl.TemplateControl = this;

            @__ctrl.SetStaticString(0, "\r\n                            <span title=\"");
            @__ctrl.SetStaticString(1, "\">");
            @__ctrl.SetStaticString(2, "</span>\r\n                        ");

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBind__control17);

            return @__ctrl;
        }

        public void __DataBind__control17(object sender, System.EventArgs e) {

            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));

            System.Web.UI.IDataItemContainer Container;
            Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            #line 137 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), System.Globalization.CultureInfo.CurrentCulture));
            #line 137 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(1, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("Name")), System.Globalization.CultureInfo.CurrentCulture));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control15(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n                            "));

            System.Web.UI.WebControls.CheckBox __ctrl1;

            __ctrl1 = this.__BuildControl__control16();
@__parser.AddParsedSubObject(__ctrl1);

            System.Web.UI.DataBoundLiteralControl __ctrl2;

            __ctrl2 = this.__BuildControl__control17();
@__parser.AddParsedSubObject(__ctrl2);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control14() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control15), null);
            @__ctrl.ItemStyle.CssClass = "modalTableNameCell";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_LOGIN.HeaderText"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.DataBoundLiteralControl __BuildControl__control20() {
            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = new System.Web.UI.DataBoundLiteralControl(3, 2);
            @__ctrl.TemplateControl = this;

            @__ctrl.SetStaticString(0, "\r\n                            <span title=\"");
            @__ctrl.SetStaticString(1, "\">");
            @__ctrl.SetStaticString(2, "</span>\r\n                        ");

            @__ctrl.DataBinding += new System.EventHandler(this.__DataBind__control20);

            return @__ctrl;
        }

        public void __DataBind__control20(object sender, System.EventArgs e) {

            System.Web.UI.DataBoundLiteralControl @__ctrl;
            @__ctrl = ((System.Web.UI.DataBoundLiteralControl)(sender));

            System.Web.UI.IDataItemContainer Container;
            Container = ((System.Web.UI.IDataItemContainer)(@__ctrl.BindingContainer));
            #line 150 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(0, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("FullName")), System.Globalization.CultureInfo.CurrentCulture));
            #line 150 "PrincipalUsersSelector.ascx"
            @__ctrl.SetDataBoundString(1, global::System.Convert.ToString(global::System.Web.HttpUtility.HtmlEncode(this.Eval("FullName")), System.Globalization.CultureInfo.CurrentCulture));
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control19(System.Web.UI.Control __ctrl) {

            System.Web.UI.DataBoundLiteralControl __ctrl1;

            __ctrl1 = this.__BuildControl__control20();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
@__parser.AddParsedSubObject(__ctrl1);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.TemplateField __BuildControl__control18() {
            System.Web.UI.WebControls.TemplateField @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.TemplateField();
            @__ctrl.ItemTemplate = new System.Web.UI.CompiledBindableTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control19), null);
            @__ctrl.ItemStyle.CssClass = "modalTableNormDescCell";
            @__ctrl.HeaderText = global::System.Convert.ToString(this.GetLocalResourceObject("USER_FULLNAME.HeaderText"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control13(System.Web.UI.WebControls.DataControlFieldCollection __ctrl) {

            System.Web.UI.WebControls.TemplateField __ctrl1;

            __ctrl1 = this.__BuildControl__control14();
            __ctrl.Add(__ctrl1);

            System.Web.UI.WebControls.TemplateField __ctrl2;

            __ctrl2 = this.__BuildControl__control18();
            __ctrl.Add(__ctrl2);
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.GridView __BuildControlselectedUsersView() {
            System.Web.UI.WebControls.GridView @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.GridView();
            this.selectedUsersView = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.EmptyDataTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control11));
            @__ctrl.ID = "selectedUsersView";
            @__ctrl.AutoGenerateColumns = false;
            @__ctrl.DataKeyNames = new string[] {
                    "Id"};
            @__ctrl.CellPadding = 4;
            @__ctrl.AllowPaging = true;
            @__ctrl.PageSize = 17;

            this.__BuildControl__control13(@__ctrl.Columns);

            @__ctrl.PageIndexChanging += new System.Web.UI.WebControls.GridViewPageEventHandler(this.selectedUsersView_PageIndexChanging);

            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlbtnPanelOk() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnPanelOk = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPanelOk";
            @__ctrl.Text = "Ok";
            @__ctrl.Width = System.Web.UI.WebControls.Unit.Pixel(100);
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_OK.Text"), System.Globalization.CultureInfo.CurrentCulture);

            @__ctrl.Click += new System.EventHandler(this.btnPanelOk_Click);

            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlbtnPanelCancel() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnPanelCancel = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnPanelCancel";
            @__ctrl.Text = "Отмена";
            @__ctrl.Width = System.Web.UI.WebControls.Unit.Pixel(100);
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_CANCEL.Text"), System.Globalization.CultureInfo.CurrentCulture);

            @__ctrl.Click += new System.EventHandler(this.btnPanelCancel_Click);

            return @__ctrl;
        }

        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel __BuildControlpnlUsersList() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.pnlUsersList = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlUsersList";
            @__ctrl.Attributes.Add("Style", "display: none");
            @__ctrl.CssClass = "modalPopupUsers";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        <table cellpadding=\"0\" cellspacing=\"0\" width=\"100%\"><tr style=\"padding-" +
                        "bottom:5px;padding-top:5px\">\r\n            <td><span class=\"PopUpTitle\">\r\n   " +
                        "             "));

            System.Web.UI.WebControls.Label __ctrl1;

            __ctrl1 = this.__BuildControllblPopUpTitle();
@__parser.AddParsedSubObject(__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</span></td>\r\n            <td style=\"text-align:right\">"));

            System.Web.UI.WebControls.LinkButton __ctrl2;

            __ctrl2 = this.__BuildControllbtnClose();
@__parser.AddParsedSubObject(__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("</td>\r\n        </table>\r\n        <!--<div class=\"modalWindowSelectedList\">-->" +
                        "\r\n        <div>\r\n            "));

            System.Web.UI.WebControls.TextBox __ctrl3;

            __ctrl3 = this.__BuildControltxtFind();
@__parser.AddParsedSubObject(__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));

            System.Web.UI.WebControls.Button __ctrl4;

            __ctrl4 = this.__BuildControlbtnFind();
@__parser.AddParsedSubObject(__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n            "));

            System.Web.UI.WebControls.GridView __ctrl5;

            __ctrl5 = this.__BuildControlselectedUsersView();
@__parser.AddParsedSubObject(__ctrl5);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div><br />\r\n        <div style=\"text-align:right\" class=\"modalWin" +
                        "dowSelectedWidth\">\r\n            "));

            System.Web.UI.WebControls.Button __ctrl6;

            __ctrl6 = this.__BuildControlbtnPanelOk();
@__parser.AddParsedSubObject(__ctrl6);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("&nbsp;&nbsp;\r\n            "));

            System.Web.UI.WebControls.Button __ctrl7;

            __ctrl7 = this.__BuildControlbtnPanelCancel();
@__parser.AddParsedSubObject(__ctrl7);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private AjaxControlToolkit.ModalPopupExtender __BuildControlModalPopupExtender() {
            AjaxControlToolkit.ModalPopupExtender @__ctrl;
            @__ctrl = new AjaxControlToolkit.ModalPopupExtender();
            this.ModalPopupExtender = @__ctrl;
            @__ctrl.TemplateControl = this;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "ModalPopupExtender";
            @__ctrl.TargetControlID = "lbtnSelect";
            @__ctrl.PopupControlID = "pnlUsersList";
            @__ctrl.BackgroundCssClass = "modalBackground";
            @__ctrl.DropShadow = true;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControl__control2(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <table><tr><td>\r\n        "));

            global::ASP.roundedheader_ascx __ctrl1;

            __ctrl1 = this.__BuildControlroundedHeader();
@__parser.AddParsedSubObject(__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));

            System.Web.UI.WebControls.Panel __ctrl2;

            __ctrl2 = this.__BuildControlPanel1();
@__parser.AddParsedSubObject(__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </td></tr></table>\r\n    <!--Панель для модального окна-->\r\n    "));

            System.Web.UI.WebControls.Panel __ctrl3;

            __ctrl3 = this.__BuildControlpnlUsersList();
@__parser.AddParsedSubObject(__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));

            AjaxControlToolkit.ModalPopupExtender __ctrl4;

            __ctrl4 = this.__BuildControlModalPopupExtender();
@__parser.AddParsedSubObject(__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.UpdatePanel __BuildControlUP() {
            System.Web.UI.UpdatePanel @__ctrl;
            @__ctrl = new System.Web.UI.UpdatePanel();
            this.UP = @__ctrl;
            @__ctrl.ContentTemplate = new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControl__control2));
            @__ctrl.ID = "UP";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControlTree(global::ASP.principalusersselector_ascx __ctrl) {

            System.Web.UI.UpdatePanel __ctrl1;

            __ctrl1 = this.__BuildControlUP();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.principalusersselector_ascx.__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}
