/*
 * Builds the event-log write-mode page. It uses Monitoring.master, fills the master's
 * MonitoringContent placeholder with a toolkit script manager and the write-event mode selector
 * control, and takes its title from a local resource. The constructor fills the shared list of
 * source files while the static flag is false. FrameworkInitialize builds the tree, attaches those
 * file dependencies and turns on request validation. The content builder is passed as a template,
 * so it runs when the master instantiates that template.
 */
namespace ASP {
    [System.Runtime.CompilerServices.CompilerGlobalScope()]
    public class eventlogwritemode_aspx : EventLogWriteMode, System.Web.IHttpHandler {
        
        private static bool __initialized;
        
        private static object __stringResource;
        
        /// <summary>
        /// Wrapped list of the page's markup, code, master and nested control files. It is computed
        /// while the flag is false and attached to every instance, which ties the compiled page to
        /// changes in any of these files.
        /// </summary>
        private static object __fileDependencies;
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public eventlogwritemode_aspx() {
            this.AppRelativeVirtualPath = "~/EventLogWriteMode.aspx";
            if ((global::ASP.eventlogwritemode_aspx.__initialized == false)) {
                global::ASP.eventlogwritemode_aspx.__stringResource = null;
                string[] dependencies;
                dependencies = new string[6];
                dependencies[0] = "~/EventLogWriteMode.aspx";
                dependencies[1] = "~/Monitoring.master";
                dependencies[2] = "~/Monitoring.master.cs";
                dependencies[3] = "~/EventLogWriteMode.aspx.cs";
                dependencies[4] = "~/EventLogWriteEventModeSelector.ascx";
                dependencies[5] = "~/EventLogWriteEventModeSelector.ascx.cs";
                global::ASP.eventlogwritemode_aspx.__fileDependencies = this.GetWrappedFileDependencies(dependencies);
                global::ASP.eventlogwritemode_aspx.__initialized = true;
            }
            // Set on every construction, outside the static guard. Server.ScriptTimeout is in
            // seconds, so 30000000 allows about 347 days before a request times out.
            this.Server.ScriptTimeout = 30000000;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private AjaxControlToolkit.ToolkitScriptManager __BuildControlmainScriptManager() {
            AjaxControlToolkit.ToolkitScriptManager __ctrl;
            __ctrl = new AjaxControlToolkit.ToolkitScriptManager();
            this.mainScriptManager = __ctrl;
            __ctrl.TemplateControl = this;
            __ctrl.ApplyStyleSheetSkin(this.Page);
            __ctrl.ID = "mainScriptManager";
            // Lets update panels on this page refresh parts of it through asynchronous postbacks.
            __ctrl.EnablePartialRendering = true;
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private global::ASP.eventlogwriteeventmodeselector_ascx __BuildControlWriteEventModeSelector() {
            global::ASP.eventlogwriteeventmodeselector_ascx __ctrl;
            // Loaded by virtual path and cast to the control's class. The cast throws
            // InvalidCastException if the path resolves to a different type.
            __ctrl = ((global::ASP.eventlogwriteeventmodeselector_ascx)(this.LoadControl("~/EventLogWriteEventModeSelector.ascx")));
            this.WriteEventModeSelector = __ctrl;
            __ctrl.InitializeAsUserControl(this.Page);
            __ctrl.ID = "WriteEventModeSelector";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControldataContent(System.Web.UI.Control __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            AjaxControlToolkit.ToolkitScriptManager @__ctrl1 = this.__BuildControlmainScriptManager();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            global::ASP.eventlogwriteeventmodeselector_ascx @__ctrl2 = this.__BuildControlWriteEventModeSelector();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />    \r\n    <br />\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControlTree(global::ASP.eventlogwritemode_aspx __ctrl) {
            // Title is cleared here and filled only at the end, after InitializeCulture has
            // applied the "auto" UI culture from the request, so the resource lookup returns text
            // in the browser's language.
            __ctrl.Title = "";
            __ctrl.MasterPageFile = "~/Monitoring.master";
            __ctrl.UICulture = "auto";
            __ctrl.Theme = "DefaultTheme";
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            __ctrl.MaintainScrollPositionOnPostBack = true;
            this.InitializeCulture();
            // MonitoringContent must match a ContentPlaceHolder ID in Monitoring.master. The
            // delegate builds the script manager and selector into that placeholder.
            this.AddContentTemplate("MonitoringContent", new global::System.Web.UI.CompiledTemplateBuilder(new global::System.Web.UI.BuildTemplateMethod(this.__BuildControldataContent)));
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n"));
            __ctrl.Title = System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), System.Globalization.CultureInfo.CurrentCulture);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.eventlogwritemode_aspx.__stringResource, 0);
            this.__BuildControlTree(this);
            this.AddWrappedFileDependencies(global::ASP.eventlogwritemode_aspx.__fileDependencies);
            // Turns on request validation, so later reads of form, query string or cookie values
            // throw HttpRequestValidationException when they hold markup-like input.
            this.Request.ValidateInput();
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public override int GetTypeHashCode() {
            return -2004926213;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public override void ProcessRequest(System.Web.HttpContext context) {
            base.ProcessRequest(context);
        }
    }
}
