namespace ASP
{
    using System;
    using System.Web;
    using System.Web.UI;
    using System.Web.UI.WebControls;
    using System.Web.UI.WebControls.WebParts;
    using System.Web.UI.HtmlControls;
    using System.Web.SessionState;
    using System.DirectoryServices;
    using AjaxControlToolkit;
    using System.Globalization;


    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class monitoring_master : MonitoringMasterPage {
        
        private System.Web.UI.ITemplate @__Template_MonitoringContent;
        
        private static bool __initialized;
        
        private static object __stringResource;
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public monitoring_master() {
            AppRelativeVirtualPath = "~/Monitoring.master";
            if ((__initialized == false)) {
                __stringResource = null;
                __initialized = true;
            }
            ContentPlaceHolders.Add("monitoringcontent");
        }
        
        /// <summary>
        /// Template MonitoringContent.
        /// </summary>
        [System.Web.UI.TemplateContainer(typeof(System.Web.UI.MasterPage))]
        [System.Web.UI.TemplateInstanceAttribute(TemplateInstance.Single)]
        public virtual System.Web.UI.ITemplate Template_MonitoringContent {
            get {
                return this.@__Template_MonitoringContent;
            }
            set {
                this.@__Template_MonitoringContent = value;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlMeta @__BuildControl__control2() {
            HtmlMeta @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlMeta();
            @__ctrl.Attributes.Add("http-equiv", "expires");
            @__ctrl.Content = "0";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlMeta @__BuildControl__control3() {
            HtmlMeta @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlMeta();
            @__ctrl.Attributes.Add("http-equiv", "X-UA-Compatible");
            @__ctrl.Content = "IE=EmulateIE7";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlMeta @__BuildControl__control4() {
            HtmlMeta @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlMeta();
            @__ctrl.Attributes.Add("http-equiv", "Page-Enter");
            @__ctrl.Content = "RevealTrans(Duration=0,Transition=0)";
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlLink @__BuildControl__control5() {
            HtmlLink @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlLink();
            @__ctrl.Attributes.Add("rel", "SHORTCUT ICON");
            @__ctrl.Href = "~/Images/Logo_StMonitoring_16x16.ico";
            @__ctrl.Attributes.Add("type", "image/x-icon");
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlHead @__BuildControlHead1() {
            HtmlHead @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlHead("head");
            this.Head1 = @__ctrl;
            @__ctrl.ID = "Head1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(this.@__BuildControl__control2());
            @__parser.AddParsedSubObject(this.@__BuildControl__control3());
            @__parser.AddParsedSubObject(this.@__BuildControl__control4());
            @__parser.AddParsedSubObject(this.@__BuildControl__control5());
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private Image @__BuildControlimgLogo() {
            Image @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Image();
            this.imgLogo = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "imgLogo";
            @__ctrl.ImageUrl = "~/Images/6080e_MonitoringStationLogo.png";
            @__ctrl.CssClass = "logo";
            @__ctrl.EnableViewState = false;
            @__ctrl.AlternateText = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MONITORING_STATION_HEADER"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private DropDownList @__BuildControllanguagesList() {
            DropDownList @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.DropDownList();
            this.languagesList = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "languagesList";
            @__ctrl.CssClass = "langButton";
            @__ctrl.EnableViewState = true;
            @__ctrl.AppendDataBoundItems = false;
            @__ctrl.AutoPostBack = true;
            @__ctrl.CausesValidation = false;
            @__ctrl.SelectedIndexChanged += this.languagesList_SelectedIndexChanged;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control9() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Summary.aspx";
            @__ctrl.Value = "SummaryItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_SUMMARY"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control10() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "MonitoringBatches.aspx";
            @__ctrl.Value = "BatchesItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_BATCHES"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control11() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Tasks.aspx";
            @__ctrl.Value = "TasksItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_TASKS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control12() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Sessions.aspx";
            @__ctrl.Value = "SessionsItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_SESSIONS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control13() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Stages.aspx";
            @__ctrl.Value = "StagesItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_STAGES"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control14() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "EventLog.aspx";
            @__ctrl.Value = "EventLogItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_EVENTLOG"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control15() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "FullErrorLog.aspx";
            @__ctrl.Value = "ErrorLogItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_ERRORLOG"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control8(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control9();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control10();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control11();
            @__ctrl.Add(@__ctrl3);
            MenuItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control12();
            @__ctrl.Add(@__ctrl4);
            MenuItem @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control13();
            @__ctrl.Add(@__ctrl5);
            MenuItem @__ctrl6;
            @__ctrl6 = this.@__BuildControl__control14();
            @__ctrl.Add(@__ctrl6);
            MenuItem @__ctrl7;
            @__ctrl7 = this.@__BuildControl__control15();
            @__ctrl.Add(@__ctrl7);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control7() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "MonitoringItem";
            @__ctrl.NavigateUrl = "#";
            this.@__BuildControl__control8(@__ctrl.ChildItems);
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_MONITORING"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control18() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "OperatorsReport.aspx";
            @__ctrl.Value = "OperatorsReportItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_OPERATORS_REPORT_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control19() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "DocumentsReport.aspx";
            @__ctrl.Value = "DocumentsReportItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_DOCUMENTS_REPORT_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control20() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "ClientDocumentsReport.aspx";
            @__ctrl.Value = "ClientDocumentsReportItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_CLIENTDOCUMENTS_REPORT_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control21() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "ExceptionsReport.aspx";
            @__ctrl.Value = "ExceptionsReportItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_EXCEPTIONS_REPORT_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control22() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "WorkstationsReport.aspx";
            @__ctrl.Value = "WorkstationsReportItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_WORKSTATIONS_REPORT_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control23() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "OtherReports.aspx";
            @__ctrl.Value = "OtherReportsItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_WORKSTATIONS_OTHER_REPORTS_TITLE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control17(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control18();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control19();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control20();
            @__ctrl.Add(@__ctrl3);
            MenuItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control21();
            @__ctrl.Add(@__ctrl4);
            MenuItem @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control22();
            @__ctrl.Add(@__ctrl5);
            MenuItem @__ctrl6;
            @__ctrl6 = this.@__BuildControl__control23();
            @__ctrl.Add(@__ctrl6);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control16() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "ReportsItem";
            @__ctrl.NavigateUrl = "#";
            this.@__BuildControl__control17(@__ctrl.ChildItems);
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_REPORTS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control26() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "DBConnection.aspx";
            @__ctrl.Value = "DBItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_DB"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control27() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Cleanup.aspx";
            @__ctrl.Value = "CleanupItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_ARCHIVE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control28() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "OutOfProcDocuments.aspx";
            @__ctrl.Value = "OutOfProcDocuments";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_NO_PROCESS_DOCUMENTS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control29() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "EventLogWriteMode.aspx";
            @__ctrl.Value = "ArchiveItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_EVENT_LOG_WRITE_MODE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control30() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "Notifications.aspx";
            @__ctrl.Value = "NotificationsItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_NOTIFICATION"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control25(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control26();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control27();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control28();
            @__ctrl.Add(@__ctrl3);
            MenuItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control29();
            @__ctrl.Add(@__ctrl4);
            MenuItem @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control30();
            @__ctrl.Add(@__ctrl5);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control24() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "SettingsItem";
            @__ctrl.NavigateUrl = "#";
            this.@__BuildControl__control25(@__ctrl.ChildItems);
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_SERVICE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control33() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "UsersPrincipal.aspx";
            @__ctrl.Value = "UsersPrincipalItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_USERS_PRINCIPAL"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control34() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "GroupsPrincipal.aspx";
            @__ctrl.Value = "GroupsPrincipalItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_GROUPS_PRINCIPAL"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control35() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.NavigateUrl = "PermissionsRequests.aspx";
            @__ctrl.Value = "PermissionsRequestsItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_PERMISSIONS_REQUESTS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control32(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control33();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control34();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control35();
            @__ctrl.Add(@__ctrl3);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control31() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "PermissionsItem";
            @__ctrl.NavigateUrl = "#";
            this.@__BuildControl__control32(@__ctrl.ChildItems);
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_PERMISSION"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control36() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "DownloadsItem";
            @__ctrl.NavigateUrl = "Downloads.aspx";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_DOWNLOADS"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control6(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control7();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control16();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control24();
            @__ctrl.Add(@__ctrl3);
            MenuItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control31();
            @__ctrl.Add(@__ctrl4);
            MenuItem @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control36();
            @__ctrl.Add(@__ctrl5);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private Menu @__BuildControlmainMenu() {
            Menu @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Menu();
            this.mainMenu = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "mainMenu";
            @__ctrl.Attributes.Add("CssSelectorClass", "StationMainMenu");
            @__ctrl.Orientation = System.Web.UI.WebControls.Orientation.Horizontal;
            @__ctrl.EnableViewState = false;
            @__ctrl.Font.Bold = false;
            this.@__BuildControl__control6(@__ctrl.Items);
            @__ctrl.MenuItemClick += this.MenuItemClick;
            @__ctrl.Load += this.mainMenu_Load;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private ContentPlaceHolder @__BuildControlMonitoringContent() {
            ContentPlaceHolder @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ContentPlaceHolder();
            this.MonitoringContent = @__ctrl;
            @__ctrl.ID = "MonitoringContent";
            if ((this.ContentTemplates != null)) {
                this.@__Template_MonitoringContent = ((System.Web.UI.ITemplate)(this.ContentTemplates["MonitoringContent"]));
            }
            if ((this.@__Template_MonitoringContent != null)) {
                InstantiateInContentPlaceHolder(@__ctrl, this.@__Template_MonitoringContent);
            }
            else {
                System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
                @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
        "));
            }
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control38() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "HelpItem";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_HELP"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control39() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "Technical support";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_TECH_SUPPORT"), System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.NavigateUrl = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "URL_TORLATIX_SUPPORT_PAGE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control40() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "TorlatixHome";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_TORLATIX_HOME"), System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.NavigateUrl = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "URL_TORLATIX_HOME_PAGE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private MenuItem @__BuildControl__control41() {
            MenuItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.MenuItem();
            @__ctrl.Value = "About";
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MENU_ITEM_ABOUT"), System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.NavigateUrl = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "URL_TORLATIX_ABOUT_WELLELIA_PAGE"), System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControl__control37(MenuItemCollection @__ctrl) {
            MenuItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control38();
            @__ctrl.Add(@__ctrl1);
            MenuItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control39();
            @__ctrl.Add(@__ctrl2);
            MenuItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control40();
            @__ctrl.Add(@__ctrl3);
            MenuItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control41();
            @__ctrl.Add(@__ctrl4);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private Menu @__BuildControlBottomMenu() {
            Menu @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Menu();
            this.BottomMenu = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "BottomMenu";
            @__ctrl.Attributes.Add("CssSelectorClass", "StationBottomMenu");
            @__ctrl.Orientation = System.Web.UI.WebControls.Orientation.Horizontal;
            @__ctrl.EnableViewState = false;
            this.@__BuildControl__control37(@__ctrl.Items);
            @__ctrl.MenuItemClick += this.MenuItemClick;
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private HtmlForm @__BuildControlform1() {
            HtmlForm @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlForm();
            this.form1 = @__ctrl;
            @__ctrl.ID = "form1";
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
        <div class=""mainHeader"">
            "));
            @__parser.AddParsedSubObject(this.@__BuildControlimgLogo());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
            "));
            @__parser.AddParsedSubObject(this.@__BuildControllanguagesList());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
            "));
            @__parser.AddParsedSubObject(this.@__BuildControlmainMenu());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
    </div>
    
    <div class=""mainContent"">
        "));
            @__parser.AddParsedSubObject(this.@__BuildControlMonitoringContent());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
    </div>
        
    <div class=""mainFooter"">
        "));
            @__parser.AddParsedSubObject(this.@__BuildControlBottomMenu());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
    </div>
    "));
            return @__ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void @__BuildControlTree(monitoring_master @__ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">


<html xmlns=""http://www.w3.org/1999/xhtml"" >
"));
            @__parser.AddParsedSubObject(this.@__BuildControlHead1());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
<body>
    "));
            @__parser.AddParsedSubObject(this.@__BuildControlform1());
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl(@"
</body>
</html>
"));
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            SetStringResourcePointer(__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}
