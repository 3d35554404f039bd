#pragma warning disable 1591

using System;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    /// <summary>
    /// customreport_aspx class.
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class customreport_aspx : CustomReportPage {

        public customreport_aspx() {
            this.AppRelativeVirtualPath = "~/CustomReport.aspx";
            Server.ScriptTimeout = 30000000;
        }

        private string GetLocalText(string resourceKey) {
            return Convert.ToString(this.GetLocalResourceObject(resourceKey), CultureInfo.CurrentCulture);
        }

        private Label CreateLabel(string id, string resourceKey, bool ownedByPage) {
            Label label = new Label();
            if (ownedByPage)
                label.TemplateControl = this;
            label.ApplyStyleSheetSkin(this);
            label.ID = id;
            if (resourceKey != null)
                label.Text = GetLocalText(resourceKey);
            return label;
        }

        private static void AddLiteral(IParserAccessor container, string text) {
            container.AddParsedSubObject(new LiteralControl(text));
        }

        private HiddenField __BuildControlMonitoringOperator() {
            HiddenField field = new HiddenField();
            MonitoringOperator = field;
            field.TemplateControl = this;
            field.ID = "MonitoringOperator";
            field.Value = "true";
            return field;
        }

        private Label __BuildControllblNameValue() {
            Label label = CreateLabel("lblNameValue", null, true);
            lblNameValue = label;
            return label;
        }

        private Label __BuildControllblXMLReportFile() {
            Label label = CreateLabel("lblXMLReportFile", "CUSTOM_REPORT_FILE_DEF_NAME_PROMPT.Text", true);
            lblXMLReportFile = label;
            return label;
        }

        private Label __BuildControllblXMLReportFileValue() {
            Label label = CreateLabel("lblXMLReportFileValue", null, true);
            lblXMLReportFileValue = label;
            return label;
        }

        private Label __BuildControllblTypeReport() {
            Label label = CreateLabel("lblTypeReport", "CUSTOM_REPORT_TYPE_PROMPT.Text", true);
            lblTypeReport = label;
            return label;
        }

        private Label __BuildControllblTypeReportValue() {
            Label label = CreateLabel("lblTypeReportValue", null, true);
            lblTypeReportValue = label;
            return label;
        }

        private Label __BuildControllblCrystalReportFileName() {
            Label label = CreateLabel("lblCrystalReportFileName", "CUSTOM_REPORT_CR_FILE_PROMPT.Text", true);
            lblCrystalReportFileName = label;
            return label;
        }

        private Label __BuildControllblCrystalReportFileNameValue() {
            Label label = CreateLabel("lblCrystalReportFileNameValue", null, true);
            lblCrystalReportFileNameValue = label;
            return label;
        }

        private Label __BuildControllblDescriptionValue() {
            Label label = CreateLabel("lblDescriptionValue", null, true);
            lblDescriptionValue = label;
            return label;
        }

        private customparameters_ascx __BuildControlCustomParameters() {
            customparameters_ascx parameters = ((customparameters_ascx)(this.LoadControl("~/CustomParameters.ascx")));
            this.CustomParameters = parameters;
            parameters.InitializeAsUserControl(this.Page);
            parameters.ID = "CustomParameters";
            return parameters;
        }

        private Button __BuildControlbtnRunReport() {
            Button button = new Button();
            btnRunReport = button;
            button.ApplyStyleSheetSkin(this);
            button.ID = "btnRunReport";
            button.Text = Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_BUTTON_SHOWREPORT"), CultureInfo.CurrentCulture);
            button.Click += new EventHandler(btnRunReport_Click);
            return button;
        }

        private HtmlGenericControl __BuildControlspnNoError() {
            HtmlGenericControl span = new HtmlGenericControl("span");
            spnNoError = span;
            span.TemplateControl = this;
            span.ID = "spnNoError";
            IParserAccessor content = span;
            AddLiteral(content, "\r\n        ");
            content.AddParsedSubObject(__BuildControlCustomParameters());
            AddLiteral(content, "\r\n    <br />\r\n        ");
            content.AddParsedSubObject(__BuildControlbtnRunReport());
            AddLiteral(content, "\r\n    ");
            return span;
        }

        private Label __BuildControllblErrorPrompt() {
            Label label = CreateLabel("lblErrorPrompt", "CUSTOM_REPORT_XML_FILE_ERROR.Text", false);
            lblErrorPrompt = label;
            return label;
        }

        private Label __BuildControllblErrorValue() {
            Label label = CreateLabel("lblErrorValue", null, false);
            lblErrorValue = label;
            return label;
        }

        private Panel __BuildControlpnlErrors() {
            Panel panel = new Panel();
            pnlErrors = panel;
            panel.TemplateControl = this;
            panel.ApplyStyleSheetSkin(this);
            panel.ID = "pnlErrors";
            IParserAccessor content = panel;
            AddLiteral(content, "\r\n        ");
            content.AddParsedSubObject(__BuildControllblErrorPrompt());
            AddLiteral(content, "<br />\r\n        ");
            content.AddParsedSubObject(__BuildControllblErrorValue());
            AddLiteral(content, "\r\n    ");
            return panel;
        }

        private void __BuildControldataContent(Control container) {
            IParserAccessor content = container;
            AddLiteral(content, "\r\n    ");
            content.AddParsedSubObject(__BuildControlMonitoringOperator());
            AddLiteral(content, "\r\n    <table width=\"100%\" cellspacing=\"0\" cellpadding=\"2\" style=\"border: 1px solid #CECFCE\"> \r\n    <tr>\r\n        <td colspan=\"2\" class=\"crSectionTitle\" style=\"background-image:url('Images/grey_gradient.gif');background-repeat:repeat-x;\"> \r\n            ");
            content.AddParsedSubObject(__BuildControllblNameValue());
            AddLiteral(content, "\r\n        </td>\r\n    </tr>\r\n    <tr><td colspan=\"2\"></td></tr>\r\n    <tr>\r\n        <td class=\"crPropPrompt\">");
            content.AddParsedSubObject(__BuildControllblXMLReportFile());
            AddLiteral(content, "</td>\r\n        <td class=\"crPropValue\">");
            content.AddParsedSubObject(__BuildControllblXMLReportFileValue());
            AddLiteral(content, "</td>\r\n    </tr>\r\n    <tr>\r\n        <td class=\"crPropPrompt\">");
            content.AddParsedSubObject(__BuildControllblTypeReport());
            AddLiteral(content, "</td>\r\n        <td class=\"crPropValue\">");
            content.AddParsedSubObject(__BuildControllblTypeReportValue());
            AddLiteral(content, "</td>\r\n    </tr>\r\n    <tr>\r\n        <td class=\"crPropPrompt\">");
            content.AddParsedSubObject(__BuildControllblCrystalReportFileName());
            AddLiteral(content, "</td>\r\n        <td class=\"crPropValue\">");
            content.AddParsedSubObject(__BuildControllblCrystalReportFileNameValue());
            AddLiteral(content, "</td>\r\n    </tr>\r\n    <tr><td colspan=\"2\"></td></tr>\r\n    <tr>\r\n        <td class=\"crPropPrompt\" style=\"white-space:normal;\" colspan=\"2\" >");
            content.AddParsedSubObject(__BuildControllblDescriptionValue());
            AddLiteral(content, "</td>\r\n    </tr>\r\n    </table>\r\n    <br />\r\n    ");
            content.AddParsedSubObject(__BuildControlspnNoError());
            AddLiteral(content, "\r\n    ");
            content.AddParsedSubObject(__BuildControlpnlErrors());
            AddLiteral(content, "\r\n");
        }

        private void __BuildControlTree(customreport_aspx page) {
            page.MasterPageFile = "~/Monitoring.master";
            page.UICulture = "auto";
            page.Theme = "DefaultTheme";
            page.ViewStateEncryptionMode = ViewStateEncryptionMode.Never;
            page.MaintainScrollPositionOnPostBack = true;
            InitializeCulture();
            AddContentTemplate("MonitoringContent", new CompiledTemplateBuilder(new BuildTemplateMethod(__BuildControldataContent)));
            AddLiteral(page, "\r\n\r\n");
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            __BuildControlTree(this);
            Request.ValidateInput();
        }
    }
}

#pragma warning restore 1591
