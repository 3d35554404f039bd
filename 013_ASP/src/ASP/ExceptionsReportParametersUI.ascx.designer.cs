namespace ASP {
    using System;
    
    
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class exceptionsreportparametersui_ascx : ExceptionsReportParametersUI {
        
        private static bool __initialized;
        
        private static object __stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public exceptionsreportparametersui_ascx() {
            this.AppRelativeVirtualPath = "~/ExceptionsReportParametersUI.ascx";
            if ((__initialized == false)) {
                __stringResource = null;
                __initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControllblProject() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.lblProject = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblProject";
            @__ctrl.CssClass = "lblProject";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("Style", "text-align: left; display: block;");
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_LBL_PROJECT"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private projectselector_ascx __BuildControlprojectSelector() {
            ASP.projectselector_ascx @__ctrl;
            @__ctrl = ((ASP.projectselector_ascx)(this.LoadControl("~/ProjectSelector.ascx")));
            this.projectSelector = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "projectSelector";
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(320D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private dateintervalselector_ascx __BuildControlDateIntervalSelector() {
            ASP.dateintervalselector_ascx @__ctrl;
            @__ctrl = new ASP.dateintervalselector_ascx();
            this.DateIntervalSelector = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "DateIntervalSelector";
            @__ctrl.Width = "320px";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.CheckBox __BuildControlchkDetails() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            this.chkDetails = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkDetails";
            @__ctrl.Visible = false;
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("MSG_CHK_DOCUMENTTYPE_DETAILS.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Label __BuildControllitVerificatorPrompt() {
            System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Label();
            this.litVerificatorPrompt = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "litVerificatorPrompt";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("Style", "text-align: left; display: block;");
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("MSG_SENIORVERIFICATOR_PROMPT.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private seniorverificatorselector_ascx __BuildControlSeniorVerificatorSelector() {
            ASP.seniorverificatorselector_ascx @__ctrl;
            @__ctrl = ((ASP.seniorverificatorselector_ascx)(this.LoadControl("~/SeniorVerificatorSelector.ascx")));
            this.SeniorVerificatorSelector = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "SeniorVerificatorSelector";
            @__ctrl.Width = new System.Web.UI.WebControls.Unit(320D, System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Button __BuildControlbtnShowReport() {
            System.Web.UI.WebControls.Button @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Button();
            this.btnShowReport = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnShowReport";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_BUTTON_SHOWREPORT"), System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new System.EventHandler(this.btnShowReport_Click);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControlTree(ASP.exceptionsreportparametersui_ascx @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<div style=\"padding-left: 15px\">\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControllblProject());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControlprojectSelector());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </div>\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControlDateIntervalSelector());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControlchkDetails());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </div>\r\n    <div style=\"padding-top: 10px\">\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControllitVerificatorPrompt());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        "));
            @__parser.AddParsedSubObject(this.__BuildControlSeniorVerificatorSelector());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </div>\r\n</div>\r\n<div style=\"padding-top: 15px; padding-bottom: 15px; padding-left: 15px\">\r\n    "));
            @__parser.AddParsedSubObject(this.__BuildControlbtnShowReport());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</div>\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}
