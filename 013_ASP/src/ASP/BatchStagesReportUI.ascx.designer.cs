using System;
using System.Globalization;
using System.Web.UI;
using System.Web.UI.WebControls;

namespace ASP {
    
    
    /// <summary>
    /// batchstagesreportui_ascx class.
    /// </summary>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class batchstagesreportui_ascx : global::BatchStagesReportUI {

        public batchstagesreportui_ascx() {
            this.AppRelativeVirtualPath = "~/BatchStagesReportUI.ascx";
        }

        private string GlobalText(string key) {
            return Convert.ToString(this.GetGlobalResourceObject("Resource", key), CultureInfo.CurrentCulture);
        }

        private dateintervalselector_ascx BuildDateIntervalSelector() {
            dateintervalselector_ascx selector = new dateintervalselector_ascx();
            this.DateIntervalSelector = selector;
            selector.InitializeAsUserControl(this.Page);
            selector.ID = "DateIntervalSelector";
            return selector;
        }

        private Label BuildBatchTypeLabel() {
            Label label = new Label();
            this.lbl = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lbl";
            label.Text = GlobalText("MSG_LBL_BATCHTYPE");
            return label;
        }

        private DropDownList BuildBatchTypeList() {
            DropDownList list = new DropDownList();
            this.ddlBatchType = list;
            list.ApplyStyleSheetSkin(this.Page);
            list.ID = "ddlBatchType";
            list.Width = new Unit(200d, UnitType.Pixel);
            return list;
        }

        private CheckBox BuildDocumentTypeDetailsCheckBox() {
            CheckBox checkBox = new CheckBox();
            this.chkDocumentTypeDetails = checkBox;
            checkBox.ApplyStyleSheetSkin(this.Page);
            checkBox.ID = "chkDocumentTypeDetails";
            checkBox.Text = GlobalText("MSG_CHK_DOCTYPEDETAILS");
            return checkBox;
        }

        private CheckBox BuildStageDetailsCheckBox() {
            CheckBox checkBox = new CheckBox();
            this.chkStageDetails = checkBox;
            checkBox.ApplyStyleSheetSkin(this.Page);
            checkBox.ID = "chkStageDetails";
            checkBox.Text = GlobalText("MSG_CHK_STAGESDETAILS");
            return checkBox;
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
            parser.AddParsedSubObject(new LiteralControl("\r\n<table>\r\n<tr>\r\n    <td valign=\"top\">"));
            parser.AddParsedSubObject(BuildDateIntervalSelector());
            parser.AddParsedSubObject(new LiteralControl("</td>\r\n    <td valign=\"top\">\r\n        "));
            parser.AddParsedSubObject(BuildBatchTypeLabel());
            parser.AddParsedSubObject(new LiteralControl("\r\n        "));
            parser.AddParsedSubObject(BuildBatchTypeList());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </td>\r\n    <td valign=\"top\">\r\n        "));
            parser.AddParsedSubObject(BuildDocumentTypeDetailsCheckBox());
            parser.AddParsedSubObject(new LiteralControl("<br />\r\n        "));
            parser.AddParsedSubObject(BuildStageDetailsCheckBox());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </td>\r\n    <td valign=\"top\" align=\"center\" >\r\n        "));
            parser.AddParsedSubObject(BuildShowReportButton());
            parser.AddParsedSubObject(new LiteralControl("\r\n    </td>\r\n</tr>\r\n</table>\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            BuildControlTree();
        }
    }
}
