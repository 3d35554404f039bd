using System;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    /// <summary>
    /// documentsreportsparametersui_ascx class.
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class documentsreportsparametersui_ascx : global::DocumentsReportsParametersUI {

        public documentsreportsparametersui_ascx() {
            this.AppRelativeVirtualPath = "~/DocumentsReportsParametersUI.ascx";
        }

        private string GlobalText(string key) {
            return Convert.ToString(this.GetGlobalResourceObject("Resource", key), CultureInfo.CurrentCulture);
        }

        private Label BuildProjectLabel() {
            Label label = new Label();
            this.lblProject = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblProject";
            label.CssClass = "lblProject";
            label.Attributes["Style"] = "text-align: left; display: block;";
            label.Text = GlobalText("MSG_LBL_PROJECT");
            return label;
        }

        private projectselector_ascx BuildProjectSelector() {
            projectselector_ascx selector = ((projectselector_ascx)(this.LoadControl("~/ProjectSelector.ascx")));
            this.projectSelector = selector;
            selector.InitializeAsUserControl(this.Page);
            selector.ID = "projectSelector";
            selector.Width = new Unit(320d, UnitType.Pixel);
            return selector;
        }

        private dateintervalselector_ascx BuildDateIntervalSelector() {
            dateintervalselector_ascx selector = new dateintervalselector_ascx();
            this.DateIntervalSelector = selector;
            selector.InitializeAsUserControl(this.Page);
            selector.ID = "DateIntervalSelector";
            selector.Width = "320px";
            return selector;
        }

        private clientidentifierselectorajax_ascx BuildClientIdentifierSelector() {
            clientidentifierselectorajax_ascx selector = ((clientidentifierselectorajax_ascx)(this.LoadControl("~/ClientIdentifierSelectorAjax.ascx")));
            this.ClientIdentifierSelector = selector;
            selector.InitializeAsUserControl(this.Page);
            selector.ID = "ClientIdentifierSelector";
            return selector;
        }

        private Button BuildShowReportButton() {
            Button button = new Button();
            this.btnShowReport = button;
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "btnShowReport";
            button.Text = GlobalText("MSG_BUTTON_SHOWREPORT");
            button.Click += new EventHandler(this.btnShowReport_Click);
            return button;
        }

        private void BuildControlTree() {
            IParserAccessor parser = this;
            parser.AddParsedSubObject(new LiteralControl("\r\n<div style=\"padding-left: 15px\">\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            parser.AddParsedSubObject(BuildProjectLabel());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildProjectSelector());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </div>\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            parser.AddParsedSubObject(BuildDateIntervalSelector());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </div>\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            parser.AddParsedSubObject(BuildClientIdentifierSelector());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </div>\r\n</div>\r\n<div style=\"padding-top: 15px; padding-bottom: 15px; padding-left: 15px\">\r\n    "));
            parser.AddParsedSubObject(BuildShowReportButton());
            parser.AddParsedSubObject(new LiteralControl("\r\n</div>\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            BuildControlTree();
        }
    }
}
