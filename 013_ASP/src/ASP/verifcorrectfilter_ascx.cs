/*
 * Builds the filter control's children: a header row with two labels, a body with a from/to pair
 * of date selectors in a two-row table, and a second body holding an operator selector. Each
 * builder stores its control in a field of the VerifCorrectFilter base class, which is how that
 * class reads the chosen dates and operator when it shows or saves a filter. Label and date
 * captions come from the global FiltersResource file, and the nested controls are loaded by
 * virtual path.
 */
namespace ASP {
    [System.Runtime.CompilerServices.CompilerGlobalScope()]
    public class verifcorrectfilter_ascx : VerifCorrectFilter {
        
        /// <summary>
        /// Shared across instances. The constructor sets the static resource field while this is
        /// false and leaves it alone after that.
        /// </summary>
        private static bool __initialized;
        
        private static object __stringResource;
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public verifcorrectfilter_ascx() {
            this.AppRelativeVirtualPath = "~/VerifCorrectFilter.ascx";
            if ((global::ASP.verifcorrectfilter_ascx.__initialized == false)) {
                global::ASP.verifcorrectfilter_ascx.__stringResource = null;
                global::ASP.verifcorrectfilter_ascx.__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControlLabel1() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            this.Label1 = __ctrl;
            // The skin is applied first, so the CssClass and Text set below win over any skin
            // values.
            __ctrl.ApplyStyleSheetSkin(this.Page);
            __ctrl.ID = "Label1";
            // Both header labels use filterParameterHeader. Only Label1 also gets greyBorderRight,
            // matching the grey right border on the date body div below it.
            __ctrl.CssClass = "filterParameterHeader greyBorderRight";
            // Looked up by class name FiltersResource and key. Convert.ToString gives an empty
            // string when the lookup returns null.
            __ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "PERIOD_HEADER"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.Label __BuildControlLabel2() {
            System.Web.UI.WebControls.Label __ctrl;
            __ctrl = new System.Web.UI.WebControls.Label();
            this.Label2 = __ctrl;
            __ctrl.ApplyStyleSheetSkin(this.Page);
            __ctrl.ID = "Label2";
            __ctrl.CssClass = "filterParameterHeader";
            __ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "OPERATOR_NAME"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private dateselector_ascx __BuildControldateFrom() {
            global::ASP.dateselector_ascx __ctrl;
            // dateFrom and dateTo are separate instances loaded from the same DateSelector.ascx
            // path. Each is stored in its own field, so the two keep their own state.
            __ctrl = ((global::ASP.dateselector_ascx)(this.LoadControl("~/DateSelector.ascx")));
            this.dateFrom = __ctrl;
            __ctrl.InitializeAsUserControl(this.Page);
            __ctrl.ID = "dateFrom";
            __ctrl.DateDescription = System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "DATE_FROM"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private dateselector_ascx __BuildControldateTo() {
            global::ASP.dateselector_ascx __ctrl;
            __ctrl = ((global::ASP.dateselector_ascx)(this.LoadControl("~/DateSelector.ascx")));
            this.dateTo = __ctrl;
            __ctrl.InitializeAsUserControl(this.Page);
            __ctrl.ID = "dateTo";
            // Only dateTo sets DefaultTime, to 23:59:59. dateFrom keeps the selector's own
            // default, so the two ends of the period are configured differently.
            __ctrl.DefaultTime = "23:59:59";
            __ctrl.DateDescription = System.Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "DATE_TO"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private operatorselector_ascx __BuildControloperatorSelector() {
            global::ASP.operatorselector_ascx __ctrl;
            // The cast needs OperatorSelector.ascx to resolve to operatorselector_ascx. Otherwise
            // it throws InvalidCastException here.
            __ctrl = ((global::ASP.operatorselector_ascx)(this.LoadControl("~/OperatorSelector.ascx")));
            this.operatorSelector = __ctrl;
            __ctrl.InitializeAsUserControl(this.Page);
            __ctrl.ID = "operatorSelector";
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControlTree(global::ASP.verifcorrectfilter_ascx __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // Children are appended in markup order: the headers div, the date table with dateFrom
            // and dateTo in separate rows, then the operator div. Moving a call moves that control
            // in the HTML.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<div class=\"filterHeaders\">\r\n    "));
            global::System.Web.UI.WebControls.Label @__ctrl1 = this.__BuildControlLabel1();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            global::System.Web.UI.WebControls.Label @__ctrl2 = this.__BuildControlLabel2();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</div>\r\n\r\n<div class=\"filterParameterBody greyBorderRight\">\r\n    <table cellpadding=\"0\" cellspacing=\"0\"><tr>\r\n        <td align=\"right\">\r\n            "));
            global::ASP.dateselector_ascx @__ctrl3 = this.__BuildControldateFrom();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td></tr>\r\n        <tr><td align=\"right\">\r\n            "));
            global::ASP.dateselector_ascx @__ctrl4 = this.__BuildControldateTo();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n        </td></tr>\r\n    </table>\r\n</div>\r\n\r\n<div class=\"filterParameterBody\">\r\n    "));
            global::ASP.operatorselector_ascx ctrl5 = this.__BuildControloperatorSelector();
            @__parser.AddParsedSubObject(ctrl5);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n</div>\r\n\r\n\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            // Base setup runs, then the resource pointer, then the tree build. The fields
            // VerifCorrectFilter uses are assigned only once this has run.
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.verifcorrectfilter_ascx.__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}
