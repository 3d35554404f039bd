public partial class PeriodFilter {
    
    /// <summary>
    /// Label1 control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::System.Web.UI.WebControls.Label Label1;
    
    /// <summary>
    /// dateFrom control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::ASP.dateselector_ascx dateFrom;
    
    /// <summary>
    /// dateTo control.
    /// </summary>
    /// <remarks>
    /// Auto-generated field.
    /// To modify move field declaration from designer file to code-behind file.
    /// </remarks>
    protected global::ASP.dateselector_ascx dateTo;
    
    /// <summary>
    /// Profile property.
    /// </summary>
    /// <remarks>
    /// Auto-generated property.
    /// </remarks>
    protected new global::System.Web.Profile.DefaultProfile Profile {
        get {
            return ((global::System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }
    
    /// <summary>
    /// ApplicationInstance property.
    /// </summary>
    /// <remarks>
    /// Auto-generated property.
    /// </remarks>
    protected new global::ASP.global_asax ApplicationInstance {
        get {
            return ((global::ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }
}

namespace ASP {
    /// <summary>
    /// periodfilter_ascx class.
    /// </summary>
    /// <remarks>
    /// Auto-generated class.
    /// </remarks>
    [global::System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class periodfilter_ascx : global::PeriodFilter {
        
        private static bool @__initialized;
        
        [global::System.Diagnostics.DebuggerNonUserCode()]
        public periodfilter_ascx() {
            this.AppRelativeVirtualPath = "~/PeriodFilter.ascx";
            if ((global::ASP.periodfilter_ascx.@__initialized == false)) {
                global::ASP.periodfilter_ascx.@__initialized = true;
            }
        }
        
        /// <summary>
        /// BuildControlTree method.
        /// </summary>
        /// <remarks>
        /// Auto-generated method.
        /// </remarks>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::System.Web.UI.WebControls.Label __BuildControlLabel1() {
            global::System.Web.UI.WebControls.Label @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.Label();
            this.Label1 = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "Label1";
            @__ctrl.CssClass = "filterParameterHeader";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "PERIOD_HEADER"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlTree method.
        /// </summary>
        /// <remarks>
        /// Auto-generated method.
        /// </remarks>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::ASP.dateselector_ascx __BuildControldateFrom() {
            global::ASP.dateselector_ascx @__ctrl;
            @__ctrl = ((global::ASP.dateselector_ascx)(this.LoadControl("~/DateSelector.ascx")));
            this.dateFrom = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "dateFrom";
            @__ctrl.DateDescription = global::System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "DATE_FROM"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlTree method.
        /// </summary>
        /// <remarks>
        /// Auto-generated method.
        /// </remarks>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private global::ASP.dateselector_ascx __BuildControldateTo() {
            global::ASP.dateselector_ascx @__ctrl;
            @__ctrl = ((global::ASP.dateselector_ascx)(this.LoadControl("~/DateSelector.ascx")));
            this.dateTo = @__ctrl;
            @__ctrl.InitializeAsUserControl(this.Page);
            @__ctrl.ID = "dateTo";
            @__ctrl.DefaultTime = "23:59:59";
            @__ctrl.DateDescription = global::System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "DATE_TO"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// BuildControlTree method.
        /// </summary>
        /// <remarks>
        /// Auto-generated method.
        /// </remarks>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControlTree(global::ASP.periodfilter_ascx __ctrl) {
            global::System.Web.UI.IParserAccessor __parser = ((global::System.Web.UI.IParserAccessor)(__ctrl));
            __parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n\r\n<div class=\"filterHeaders\">\r\n    "));
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.__BuildControlLabel1();
            __parser.AddParsedSubObject(@__ctrl1);
            __parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n</div>\r\n\r\n<div class=\"filterParameterBody\">\r\n    <table cellpadding=\"0\" cellspacing" +
                    "=\"0\"><tr>\r\n        <td align=\"right\">\r\n            "));
            global::ASP.dateselector_ascx @__ctrl2 = this.__BuildControldateFrom();
            __parser.AddParsedSubObject(@__ctrl2);
            __parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        </td></tr>\r\n        <tr><td align=\"right\">\r\n            "));
            global::ASP.dateselector_ascx @__ctrl3 = this.__BuildControldateTo();
            __parser.AddParsedSubObject(@__ctrl3);
            __parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n        </td></tr>\r\n    </table>\r\n</div>\r\n\r\n"));
        }
        
        /// <summary>
        /// FrameworkInitialize method.
        /// </summary>
        /// <remarks>
        /// Auto-generated method.
        /// </remarks>
        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
