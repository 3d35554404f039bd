/*
 * Sets up the home page. The constructor records the page path, builds the shared list of files
 * the page depends on once per application domain, and raises the script timeout.
 * FrameworkInitialize then applies page settings, registers a template for the ProjectContent
 * region of the master page and turns on input validation. That template lays out four user
 * controls in two columns. Each control comes from its own builder method, which also stores it in
 * a page field. ProcessRequest hands the request to the base page, which runs this setup.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

namespace ASP
{
    [System.Runtime.CompilerServices.CompilerGlobalScope]
    public class home_aspx : global::Home, System.Web.IHttpHandler
    {
        /// <summary>
        /// Static, so the first instance builds the dependency list and every later request in the
        /// application domain reuses it.
        /// </summary>
        private static bool __initialized;

        private static object __stringResource;

        /// <summary>
        /// Wrapped form of the eighteen paths below. FrameworkInitialize adds it to every instance.
        /// </summary>
        private static object __fileDependencies;

        public home_aspx()
        {
            this.AppRelativeVirtualPath = "~/Home.aspx";
            if (!__initialized)
            {
                __stringResource = null;
                // Lists the page, both master pages, the user controls and their code files. The
                // array size must equal the highest index plus one.
                string[] dependencies = new string[18];
                dependencies[0] = "~/StagesBrief.ascx.cs";
                dependencies[1] = "~/RoundedFooter.ascx";
                dependencies[2] = "~/ActiveStations.ascx.cs";
                dependencies[3] = "~/ErrorLog.ascx.cs";
                dependencies[4] = "~/Project.master";
                dependencies[5] = "~/Home.aspx";
                dependencies[6] = "~/Monitoring.master";
                dependencies[7] = "~/RoundedHeader.ascx.cs";
                dependencies[8] = "~/Home.aspx.cs";
                dependencies[9] = "~/ErrorLog.ascx";
                dependencies[10] = "~/RoundedHeader.ascx";
                dependencies[11] = "~/Project.master.cs";
                dependencies[12] = "~/RoundedFooter.ascx.cs";
                dependencies[13] = "~/StagesBrief.ascx";
                dependencies[14] = "~/Productivity.ascx.cs";
                dependencies[15] = "~/Monitoring.master.cs";
                dependencies[16] = "~/Productivity.ascx";
                dependencies[17] = "~/ActiveStations.ascx";
                __fileDependencies = this.GetWrappedFileDependencies(dependencies);
                __initialized = true;
            }
            // ScriptTimeout is in seconds, so 30000000 is about 347 days.
            this.Server.ScriptTimeout = 30000000;
        }

        /// <summary>
        /// Loads StagesBrief.ascx, keeps it in the stages field so page code can reach it, ties it
        /// to this page and gives it the ID stages. The other three builders follow the same steps
        /// for their own control and field.
        /// </summary>
        private stagesbrief_ascx __BuildControlstages()
        {
            stagesbrief_ascx @__ctrl;
            @__ctrl = ((stagesbrief_ascx)(this.LoadControl("~/StagesBrief.ascx")));
            
stages = @__ctrl;
@__ctrl.InitializeAsUserControl(this.Page);
@__ctrl.ID = "stages";
            
            return @__ctrl;
        }
        
        private errorlog_ascx __BuildControlerrorLog()
        {
            errorlog_ascx @__ctrl;
            @__ctrl = ((errorlog_ascx)(this.LoadControl("~/ErrorLog.ascx")));
            
errorLog = @__ctrl;
@__ctrl.InitializeAsUserControl(this.Page);
@__ctrl.ID = "errorLog";
            
            return @__ctrl;
        }
        
        private productivity_ascx __BuildControlproductivity()
        {
            productivity_ascx @__ctrl;
            @__ctrl = ((productivity_ascx)(this.LoadControl("~/Productivity.ascx")));
            
productivity = @__ctrl;
@__ctrl.InitializeAsUserControl(this.Page);
@__ctrl.ID = "productivity";
            
            return @__ctrl;
        }
        
        private activestations_ascx __BuildControlactiveStations()
        {
            activestations_ascx @__ctrl;
            @__ctrl = ((activestations_ascx)(this.LoadControl("~/ActiveStations.ascx")));
            
activeStations = @__ctrl;
@__ctrl.InitializeAsUserControl(this.Page);
@__ctrl.ID = "activeStations";
            
            return @__ctrl;
        }
        
        /// <summary>
        /// Fills the ProjectContent region. Literal markup opens the left column, which holds the
        /// stages and errorLog panels, then the right column with productivity and activeStations.
        /// Controls render in the order they are added, so moving a call moves its control in the
        /// HTML.
        /// </summary>
        private void __BuildControldataContent(System.Web.UI.Control __ctrl)
        {
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <div class=\"homeLeftColumn\">\r\n        <div class=\"stagesPanel\">\r\n " +
                        "           "));
            
            stagesbrief_ascx @__ctrl0;
            @__ctrl0 = this.__BuildControlstages();
            __parser.AddParsedSubObject(@__ctrl0);
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n         </div>\r\n         <div class=\"errorLogPanel\">\r\n            "));
            
            errorlog_ascx @__ctrl1;
            @__ctrl1 = this.__BuildControlerrorLog();
            __parser.AddParsedSubObject(@__ctrl1);
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n         </div>\r\n    </div>\r\n    <div class=\"homeRightColumn\">\r\n        <" +
                        "div class=\"productivityPanel\">\r\n            "));
            
            productivity_ascx @__ctrl2;
            @__ctrl2 = this.__BuildControlproductivity();
            __parser.AddParsedSubObject(@__ctrl2);
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n        <div class=\"activeStationPanel\">\r\n            "));
            
            activestations_ascx @__ctrl3;
            @__ctrl3 = this.__BuildControlactiveStations();
            __parser.AddParsedSubObject(@__ctrl3);
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </div>\r\n    </div>    \r\n"));
        }
        
        /// <summary>
        /// Sets the master page, theme, view state and scroll options before any content is built
        /// from the tree.
        /// </summary>
        private void __BuildControlTree(home_aspx __ctrl)
        {
            __ctrl.MasterPageFile = "Project.master";

            __ctrl.UICulture = "auto";
            __ctrl.Theme = "DefaultTheme";
            __ctrl.ViewStateEncryptionMode = System.Web.UI.ViewStateEncryptionMode.Never;
            __ctrl.MaintainScrollPositionOnPostBack = true;
            // Runs after UICulture is set, so the auto value is applied before the title resource
            // is read below.
            this.InitializeCulture();
            // The builder does not run here. It is stored and called when the master page creates
            // its ProjectContent placeholder.
            this.AddContentTemplate("ProjectContent", new System.Web.UI.CompiledTemplateBuilder(new System.Web.UI.BuildTemplateMethod(this.__BuildControldataContent)));
            System.Web.UI.IParserAccessor __parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            
            __parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n"));
            
            // Reads the PAGE_NAME.Title entry from the page's local resources using the current
            // culture. A missing entry gives an empty title, because Convert.ToString returns an
            // empty string for null.
            __ctrl.Title = System.Convert.ToString(this.GetLocalResourceObject("PAGE_NAME.Title"), System.Globalization.CultureInfo.CurrentCulture);
        }
        
        /// <summary>
        /// Order matters: base setup first, then the control tree, then the file dependencies.
        /// ValidateInput comes last; it turns on request validation, so posted form, query and
        /// cookie values are checked when they are first read.
        /// </summary>
        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(__stringResource, 0);
            this.__BuildControlTree(this);
            this.AddWrappedFileDependencies(__fileDependencies);
            this.Request.ValidateInput();
        }
        
        /// <summary>
        /// Returns a fixed value that identifies this page type to the framework. It does not vary
        /// per instance.
        /// </summary>
        public override int GetTypeHashCode()
        {
            return 621452130;
        }
        
        /// <summary>
        /// Delegates to the base page, which runs the page lifecycle, including
        /// FrameworkInitialize.
        /// </summary>
        public override void ProcessRequest(global::System.Web.HttpContext context)
        {
            base.ProcessRequest(context);
        }
    }
}
