/*
 * Builds the child controls of the archive date selector user control: a drop-down of five choices
 * whose captions come from local resources, then a span date selector, both inside a non-wrapping
 * span. FrameworkInitialize starts the build. Each builder stores its control in an inherited
 * field (ddlDateType, dsDate) and wires that control's event to a handler on the base class, so
 * the base class code can read the controls and react to them. The drop-down posts back on every
 * change, and the date selector starts disabled.
 */
namespace ASP {
    [System.Runtime.CompilerServices.CompilerGlobalScope()]
    public class archivedateselector_ascx : ArchiveDateSelector {
        
        /// <summary>
        /// Shared by all instances. The constructor checks it so the static resource setup runs
        /// while the flag is still false and is skipped after that.
        /// </summary>
        private static bool __initialized;
        
        private static object __stringResource;
        
        [System.Diagnostics.DebuggerNonUserCode()]
        public archivedateselector_ascx() {
            // Set on every instance, before any resource lookup, because local resources such as
            // OTHER_DATE_ITEM.Text are resolved relative to this control's virtual path.
            this.AppRelativeVirtualPath = "~/ArchiveDateSelector.ascx";
            if ((global::ASP.archivedateselector_ascx.__initialized == false)) {
                global::ASP.archivedateselector_ascx.__stringResource = null;
                global::ASP.archivedateselector_ascx.__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control3() {
            System.Web.UI.WebControls.ListItem __ctrl;
            __ctrl = new System.Web.UI.WebControls.ListItem();
            // Items carry the values 0 to 4 in the order they are added, so each Value string
            // matches the item's index in Items. Convert.ToString turns a null resource into an
            // empty caption.
            __ctrl.Value = "0";
            __ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("OTHER_DATE_ITEM.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control4() {
            System.Web.UI.WebControls.ListItem __ctrl;
            __ctrl = new System.Web.UI.WebControls.ListItem();
            // The item with value "1" is the only one marked Selected, so it is the initial choice
            // before any postback.
            __ctrl.Selected = true;
            __ctrl.Value = "1";
            __ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("TWOWEEKS_DATE_ITEM.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control5() {
            System.Web.UI.WebControls.ListItem __ctrl;
            __ctrl = new System.Web.UI.WebControls.ListItem();
            __ctrl.Value = "2";
            __ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("MONTH_DATE_ITEM.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control6() {
            System.Web.UI.WebControls.ListItem __ctrl;
            __ctrl = new System.Web.UI.WebControls.ListItem();
            __ctrl.Value = "3";
            __ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("TWOMONTHS_DATE_ITEM.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.ListItem __BuildControl__control7() {
            System.Web.UI.WebControls.ListItem __ctrl;
            __ctrl = new System.Web.UI.WebControls.ListItem();
            __ctrl.Value = "4";
            __ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("THREEMONTHS_DATE_ITEM.Text"), System.Globalization.CultureInfo.CurrentCulture);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControl__control2(System.Web.UI.WebControls.ListItemCollection __ctrl) {
            // Adds the five items in a fixed order. Changing this order changes which index maps
            // to which value.
            System.Web.UI.WebControls.ListItem @__ctrl1 = this.__BuildControl__control3();
            __ctrl.Add(@__ctrl1);
            System.Web.UI.WebControls.ListItem @__ctrl2 = this.__BuildControl__control4();
            __ctrl.Add(@__ctrl2);
            System.Web.UI.WebControls.ListItem @__ctrl3 = this.__BuildControl__control5();
            __ctrl.Add(@__ctrl3);
            System.Web.UI.WebControls.ListItem @__ctrl4 = this.__BuildControl__control6();
            __ctrl.Add(@__ctrl4);
            System.Web.UI.WebControls.ListItem ctrl5 = this.__BuildControl__control7();
            __ctrl.Add(ctrl5);
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private System.Web.UI.WebControls.DropDownList __BuildControlddlDateType() {
            System.Web.UI.WebControls.DropDownList __ctrl;
            __ctrl = new System.Web.UI.WebControls.DropDownList();
            this.ddlDateType = __ctrl;
            // The theme skin is applied before ID and the other properties are set, so the
            // explicit values assigned below override what the skin supplies.
            __ctrl.ApplyStyleSheetSkin(this.Page);
            __ctrl.ID = "ddlDateType";
            // With AutoPostBack, each selection change posts the form at once. This raises
            // SelectedIndexChanged, which runs ddlDateType_SelectedIndexChanged on the server.
            __ctrl.AutoPostBack = true;
            this.__BuildControl__control2(__ctrl.Items);
            __ctrl.SelectedIndexChanged += new System.EventHandler(this.ddlDateType_SelectedIndexChanged);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private spandateselector_ascx __BuildControldsDate() {
            global::ASP.spandateselector_ascx __ctrl;
            __ctrl = new global::ASP.spandateselector_ascx();
            this.dsDate = __ctrl;
            // Ties the nested control to this page before its properties are assigned.
            __ctrl.InitializeAsUserControl(this.Page);
            __ctrl.ID = "dsDate";
            __ctrl.DateDescription = "";
            __ctrl.DefaultTime = "";
            ((System.Web.UI.IAttributeAccessor)(__ctrl)).SetAttribute("InputFieldWidth", "70px");
            // Starts with Enabled and IsEnabledHandInput both false, and with an empty
            // DateDescription and DefaultTime. Any other state has to be set by code at run time.
            __ctrl.Enabled = false;
            __ctrl.IsEnabledHandInput = false;
            __ctrl.DateChanged += new global::SpanDateSelector.SpanDateSelectorDateChangedEventHandler(this.dsDate_DateChanged);
            return __ctrl;
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        private void __BuildControlTree(global::ASP.archivedateselector_ascx __ctrl) {
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(__ctrl));
            // Markup literals and controls are appended in document order: opening span,
            // drop-down, date selector, closing span. Reordering these calls reorders the rendered
            // HTML.
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    <span style=\"white-space:nowrap\">\r\n    "));
            global::System.Web.UI.WebControls.DropDownList @__ctrl1 = this.__BuildControlddlDateType();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            global::ASP.spandateselector_ascx @__ctrl2 = this.__BuildControldsDate();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </span>\r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void FrameworkInitialize() {
            // Base setup runs first, then the resource pointer, then the tree build, so the
            // children and their fields exist before later page stages use them.
            base.FrameworkInitialize();
            this.SetStringResourcePointer(global::ASP.archivedateselector_ascx.__stringResource, 0);
            this.__BuildControlTree(this);
        }
    }
}
