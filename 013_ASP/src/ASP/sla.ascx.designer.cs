namespace ASP {
    using System;
    using System.Globalization;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    
    
    /// <summary>
    /// sla_ascx class.
    /// </summary>
    public class sla_ascx : global::SLA {
        
        public sla_ascx() {
            this.AppRelativeVirtualPath = "~/SLA.ascx";
        }
        
        private global::ASP.roundedheader_ascx __BuildControlroundedHeader() {
            global::ASP.roundedheader_ascx header = new global::ASP.roundedheader_ascx();
            this.roundedHeader = header;
            header.InitializeAsUserControl(this.Page);
            header.ID = "roundedHeader";
            return header;
        }
        
        private Label __BuildControllblSLAHeader() {
            Label label = new Label();
            this.lblSLAHeader = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblSLAHeader";
            label.CssClass = "SectionHeader";
            label.Text = Convert.ToString(this.GetLocalResourceObject("SLA_HEADER.Text"), CultureInfo.CurrentCulture);
            return label;
        }
        
        private LinkButton __BuildControlbtnMore() {
            LinkButton button = new LinkButton();
            this.btnMore = button;
            button.SkinID = "HomePageLink";
            button.ApplyStyleSheetSkin(this.Page);
            button.ID = "btnMore";
            button.PostBackUrl = "~/SLABatches.aspx";
            button.Text = Convert.ToString(this.GetLocalResourceObject("BUTTON_MORE.Text"), CultureInfo.CurrentCulture);
            return button;
        }
        
        private Label __BuildControllblSLAInfo() {
            Label label = new Label();
            this.lblSLAInfo = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblSLAInfo";
            label.Text = "Нет просроченных пакетов";
            label.EnableViewState = false;
            return label;
        }
        
        private Panel __BuildControlPanel2() {
            Panel panel = new Panel();
            this.Panel2 = panel;
            panel.ApplyStyleSheetSkin(this.Page);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            IParserAccessor parser = ((IParserAccessor)(panel));
            parser.AddParsedSubObject(new LiteralControl("\r\n        <table width=\"100%\" cellpadding=\"0\" cellspacing=\"0\"><tr>\r\n            <td>\r\n                "));
            parser.AddParsedSubObject(this.__BuildControllblSLAHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n            </td>\r\n            <td align=\"right\">\r\n                "));
            parser.AddParsedSubObject(this.__BuildControlbtnMore());
            parser.AddParsedSubObject(new LiteralControl("\r\n            </td>\r\n        </tr></table>\r\n        "));
            parser.AddParsedSubObject(this.__BuildControllblSLAInfo());
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            return panel;
        }
        
        private Panel __BuildControlPanel1() {
            Panel panel = new Panel();
            this.Panel1 = panel;
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(this.Page);
            panel.ID = "Panel1";
            panel.ScrollBars = ScrollBars.None;
            IParserAccessor parser = ((IParserAccessor)(panel));
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            parser.AddParsedSubObject(this.__BuildControlPanel2());
            parser.AddParsedSubObject(new LiteralControl("   \r\n"));
            return panel;
        }
        
        private void __BuildControlTree(sla_ascx control) {
            IParserAccessor parser = ((IParserAccessor)(control));
            parser.AddParsedSubObject(this.__BuildControlroundedHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            parser.AddParsedSubObject(this.__BuildControlPanel1());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }
        
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
