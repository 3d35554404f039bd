namespace ASP {
    using System;
    
    
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class summary_aspx : Summary, System.Web.IHttpHandler {
        
        private static bool __initialized;
        
        private static object __stringResource;

        private static object __fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public summary_aspx() {
            this.AppRelativeVirtualPath = "~/Summary.aspx";
            if ((__initialized == false)) {
                __stringResource = null;
                string[] dependencies;
                dependencies = new string[22];
                dependencies[0] = "~/StagesBrief.ascx.cs";
                dependencies[1] = "~/LicenseInfo.ascx";
                dependencies[2] = "~/RoundedFooter.ascx";
                dependencies[3] = "~/Summary.aspx.cs";
                dependencies[4] = "~/ActiveStations.ascx.cs";
                dependencies[5] = "~/ErrorLog.ascx.cs";
                dependencies[6] = "~/Project.master";
                dependencies[7] = "~/LicenseInfo.ascx.cs";
                dependencies[8] = "~/Monitoring.master";
                dependencies[9] = "~/RoundedHeader.ascx.cs";
                dependencies[10] = "~/Summary.aspx";
                dependencies[11] = "~/ErrorLog.ascx";
                dependencies[12] = "~/RoundedHeader.ascx";
                dependencies[13] = "~/Project.master.cs";
                dependencies[14] = "~/RoundedFooter.ascx.cs";
                dependencies[15] = "~/StagesBrief.ascx";
                dependencies[16] = "~/Productivity.ascx.cs";
                dependencies[17] = "~/Monitoring.master.cs";
                dependencies[18] = "~/SLA.ascx";
                dependencies[19] = "~/Productivity.ascx";
                dependencies[20] = "~/ActiveStations.ascx";
                dependencies[21] = "~/SLA.ascx.cs";
                __fileDependencies = this.GetWrappedFileDependencies(dependencies);
                __initialized = true;
            }
            this.Server.ScriptTimeout = 30000000;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private stagesbrief_ascx __BuildControlstages() {
            ASP.stagesbrief_ascx @__ctrl;
            @__ctrl = ((ASP.stagesbrief_ascx)(this.LoadControl("~/StagesBrief.ascx")));
            this.stages = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "stages";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private errorlog_ascx __BuildControlerrorLog() {
            ASP.errorlog_ascx @__ctrl;
            @__ctrl = ((ASP.errorlog_ascx)(this.LoadControl("~/ErrorLog.ascx")));
            this.errorLog = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "errorLog";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private sla_ascx __BuildControlsla() {
            ASP.sla_ascx @__ctrl;
            @__ctrl = new ASP.sla_ascx();
            this.sla = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "sla";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private licenseinfo_ascx __BuildControllicenseInfo() {
            ASP.licenseinfo_ascx @__ctrl;
            @__ctrl = new ASP.licenseinfo_ascx();
            this.licenseInfo = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "licenseInfo";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private productivity_ascx __BuildControlproductivity() {
            ASP.productivity_ascx @__ctrl;
            @__ctrl = ((ASP.productivity_ascx)(this.LoadControl("~/Productivity.ascx")));
            this.productivity = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "productivity";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private activestations_ascx __BuildControlactiveStations() {
            ASP.activestations_ascx @__ctrl;
            @__ctrl = ((ASP.activestations_ascx)(this.LoadControl("~/ActiveStations.ascx")));
            this.activeStations = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "activeStations";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControldataContent(System.Web.UI.Control @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <div class=\"homeLeftColumn\">\r\n        <div class=\"stagesPanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControlstages());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n         </div>\r\n         <div class=\"errorLogPanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControlerrorLog());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n         </div>\r\n         <div class=\"SLAPanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControlsla());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n         </div>\r\n    </div>\r\n    <div class=\"homeRightColumn\">\r\n        <div class=\"licensePanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControllicenseInfo());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n        <div class=\"productivityPanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControlproductivity());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n        <div class=\"activeStationPanel\">\r\n            "));
            @__parser.AddParsedSubObject(this.__BuildControlactiveStations());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n    </div>    \r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void __BuildControlTree(ASP.summary_aspx @__ctrl) {
            @__ctrl.MasterPageFile = "Project.master";
            @__ctrl.UICulture = "auto";
            @__ctrl.Theme = "DefaultTheme";
            @__ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            @__ctrl.MaintainScrollPositionOnPostBack = true;
            this.InitializeCulture();
            this.AddContentTemplate("ProjectContent", new System.Web.UI.CompiledTemplateBuilder(this.__BuildControldataContent));
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n"));
            @__ctrl.Title = System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(__stringResource, 0);
            this.__BuildControlTree(this);
            this.AddWrappedFileDependencies(__fileDependencies);
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override int GetTypeHashCode() {
            return 2031457155;
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
