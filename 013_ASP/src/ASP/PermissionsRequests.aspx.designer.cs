using System;
using System.Globalization;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    /// <summary>
    /// permissionsrequests_aspx class.
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class permissionsrequests_aspx : global::PermissionsRequests {

        public permissionsrequests_aspx() {
            this.AppRelativeVirtualPath = "~/PermissionsRequests.aspx";
        }

        private string LocalText(string key) {
            return Convert.ToString(this.GetLocalResourceObject(key), CultureInfo.CurrentCulture);
        }

        private Label BuildRequestsLabel() {
            Label label = new Label();
            this.lblRequests = label;
            label.TemplateControl = this;
            label.ApplyStyleSheetSkin(this);
            label.ID = "lblRequests";
            label.CssClass = "RequestsHeader";
            label.Text = LocalText("PERMISSIONS_REQUESTS_LBL.Text");
            return label;
        }

        private DropDownList BuildFilterList() {
            DropDownList list = new DropDownList();
            this.cmbFilter = list;
            list.TemplateControl = this;
            list.ApplyStyleSheetSkin(this);
            list.ID = "cmbFilter";
            list.AutoPostBack = true;
            list.CssClass = "RequestsHeader";
            list.SelectedIndexChanged += new EventHandler(this.cmbFilter_SelectedIndexChanged);
            return list;
        }

        private void BuildRuleTemplate(Control container) {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("<hr />"));
        }

        private Label BuildNumberLabel() {
            Label label = new Label();
            label.TemplateControl = this;
            label.ApplyStyleSheetSkin(this);
            label.ID = "lblNuber";
            label.Text = LocalText("NUMBER_LBL.Text");
            return label;
        }

        private DataBoundLiteralControl BuildStateLiteral() {
            DataBoundLiteralControl literal = new DataBoundLiteralControl(5, 4);
            literal.TemplateControl = this;
            literal.SetStaticString(0, " ");
            literal.SetStaticString(1, ", \r\n        ");
            literal.SetStaticString(2, ",  \r\n        ");
            literal.SetStaticString(3, "\r\n        ");
            literal.SetStaticString(4, "</span>\r\n        <br /><br class=\"RequestsSep\" />\r\n        ");
            literal.DataBinding += new EventHandler(this.BindStateLiteral);
            return literal;
        }

        public void BindStateLiteral(object sender, EventArgs e) {
            DataBoundLiteralControl literal = (DataBoundLiteralControl)sender;
            bool isProcessed = Convert.ToInt32(this.Eval("IsProcessed")) == 1;
            literal.SetDataBoundString(0, Convert.ToString(Convert.ToInt32(this.Eval("Id")), CultureInfo.CurrentCulture));
            literal.SetDataBoundString(1, isProcessed ? GetLocalResourceString("MSG_PROCESSED") : GetLocalResourceString("MSG_ACTIVE"));
            literal.SetDataBoundString(2, isProcessed ? GetLocalResourceString("MSG_PROCESSED") : GetLocalResourceString("MSG_CREATED"));
            literal.SetDataBoundString(3, Convert.ToString(isProcessed ? this.Eval("ProcessedDate") : this.Eval("CreationDate"), CultureInfo.CurrentCulture));
        }

        private Label BuildUserLabel() {
            Label label = new Label();
            label.TemplateControl = this;
            label.ApplyStyleSheetSkin(this);
            label.ID = "lblUser";
            label.Text = LocalText("USER_LBL.Text");
            return label;
        }

        private DataBoundLiteralControl BuildUserLiteral() {
            DataBoundLiteralControl literal = new DataBoundLiteralControl(6, 5);
            literal.TemplateControl = this;
            literal.SetStaticString(0, " <b>");
            literal.SetStaticString(1, "</b> <br /><br class=\"RequestsSep\" />\r\n        ");
            literal.SetStaticString(2, " <br /><br class=\"RequestsSep\" />\r\n        <a href='UserPrincipal.aspx?Id=");
            literal.SetStaticString(3, "&fromRq=1");
            literal.SetStaticString(4, "'>\r\n        ");
            literal.SetStaticString(5, "\r\n        </a><br /><br class=\"RequestsSep\" />\r\n        ");
            literal.DataBinding += new EventHandler(this.BindUserLiteral);
            return literal;
        }

        public void BindUserLiteral(object sender, EventArgs e) {
            DataBoundLiteralControl literal = (DataBoundLiteralControl)sender;
            literal.SetDataBoundString(0, Convert.ToString(HttpUtility.HtmlEncode(this.Eval("Name")), CultureInfo.CurrentCulture));
            literal.SetDataBoundString(1, Convert.ToString(HttpUtility.HtmlEncode(this.Eval("Text")), CultureInfo.CurrentCulture));
            literal.SetDataBoundString(2, Convert.ToString(Convert.ToInt32(this.Eval("PrincipalId")), CultureInfo.CurrentCulture));
            literal.SetDataBoundString(3, cmbFilter.SelectedValue == "2" ? "" : "&IsProcessed=" + cmbFilter.SelectedValue);
            literal.SetDataBoundString(4, GetLocalResourceString("GO_USERPERMISSION_HREF.Text"));
        }

        private Button BuildProcessButton() {
            Button button = new Button();
            button.TemplateControl = this;
            button.ApplyStyleSheetSkin(this);
            button.ID = "btnProcess";
            button.Text = LocalText("PROCESS_BTN.Text");
            button.DataBinding += new EventHandler(this.BindProcessButton);
            button.Click += new EventHandler(this.Process_Click);
            return button;
        }

        public void BindProcessButton(object sender, EventArgs e) {
            Button button = (Button)sender;
            button.CommandArgument = Convert.ToString(this.Eval("Id"), CultureInfo.CurrentCulture);
            button.Visible = Convert.ToInt32(this.Eval("IsProcessed")) != 1;
        }

        private void BuildItemTemplate(Control container) {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("<div class=\"RequestsBody\"><span class=\"RequestsProperty\">\r\n        "));
            parser.AddParsedSubObject(BuildNumberLabel());
            parser.AddParsedSubObject(BuildStateLiteral());
            parser.AddParsedSubObject(BuildUserLabel());
            parser.AddParsedSubObject(BuildUserLiteral());
            parser.AddParsedSubObject(BuildProcessButton());
            parser.AddParsedSubObject(new LiteralControl("</div>\r\n    "));
        }

        private Repeater BuildRequestsList() {
            Repeater repeater = new Repeater();
            this.requestsList = repeater;
            repeater.TemplateControl = this;
            repeater.HeaderTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(this.BuildRuleTemplate));
            repeater.ItemTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(this.BuildItemTemplate));
            repeater.SeparatorTemplate = new CompiledTemplateBuilder(new BuildTemplateMethod(this.BuildRuleTemplate));
            repeater.ID = "requestsList";
            return repeater;
        }

        private void BuildProjectContent(Control container) {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(new LiteralControl("\r\n    <table><tr><td style=\"vertical-align:middle\">"));
            parser.AddParsedSubObject(BuildRequestsLabel());
            parser.AddParsedSubObject(new LiteralControl("</td>\r\n    <td style=\"vertical-align:middle\">"));
            parser.AddParsedSubObject(BuildFilterList());
            parser.AddParsedSubObject(new LiteralControl("</td></tr></table>\r\n    "));
            parser.AddParsedSubObject(BuildRequestsList());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }

        private void BuildControlTree() {
            this.MasterPageFile = "~/Project.master";
            this.UICulture = "auto";
            this.Theme = "DefaultTheme";
            this.ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
            this.MaintainScrollPositionOnPostBack = true;
            this.InitializeCulture();
            this.AddContentTemplate("ProjectContent", new CompiledTemplateBuilder(new BuildTemplateMethod(this.BuildProjectContent)));
            IParserAccessor parser = this;
            parser.AddParsedSubObject(new LiteralControl("\r\n\r\n"));
            this.Title = LocalText("PAGE_NAME.Title");
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            BuildControlTree();
            Request.ValidateInput();
        }
    }
}
