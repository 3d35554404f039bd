/*
 * Builds a single 200-pixel drop-down of task states for the TaskStateSelector base class, stored
 * in the taskStatesList field. FrameworkInitialize calls __BuildControlTree, which creates the
 * list, and __BuildControl__control2 then adds five static items in a fixed order. The first item,
 * value "-1", stands for every state; the others carry the values 0, 1, 2 and 4. Each item's text
 * comes from the global resource class "Resource".
 */
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace ASP {
    
    
    /// <summary>
    /// taskstateselector_ascx 的声明性帮助器类。
    /// </summary>
    [CompilerGlobalScopeAttribute()]
    public class taskstateselector_ascx : global::TaskStateSelector {
        
        private static bool @__initialized;
        [DebuggerNonUserCodeAttribute()]
        public taskstateselector_ascx() {
            // Sets the control's app-relative path so the framework can tie this instance to its
            // markup location.
            this.AppRelativeVirtualPath = "~/TaskStateSelector.ascx";
            if ((global::ASP.taskstateselector_ascx.@__initialized == false)) {
                global::ASP.taskstateselector_ascx.@__initialized = true;
            }
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control3() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            // "-1" is the sentinel that TaskStateSelector.TaskState turns into an empty string on
            // read, and sets when given null or empty.
            @__ctrl.Value = "-1";
            @__ctrl.Text = "AllTaskStatesItem";
            // Overwrites the literal text on the previous line. If the global resource lookup
            // returns null, Convert.ToString yields an empty item text instead of the literal.
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "ALL_TASK_STATES_ITEM"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control4() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            // State values are sent as strings, so TaskState returns "0" for this item, not a
            // number.
            @__ctrl.Value = "0";
            @__ctrl.Text = "Creation";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "TASK_STATE_0"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control5() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "1";
            @__ctrl.Text = "Waiting";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "TASK_STATE_1"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control6() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "2";
            @__ctrl.Text = "InProcess";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "TASK_STATE_2"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.ListItem @__BuildControl__control7() {
            global::System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            // The values run -1, 0, 1, 2, 4 with no item for 3. Selecting a value that is not in
            // the list cannot select any item.
            @__ctrl.Value = "4";
            @__ctrl.Text = "Delayed";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "TASK_STATE_4"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Adds the items in display order. The "all states" entry goes first, so it is the default
        /// selection when nothing else is chosen.
        /// </summary>
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(global::System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            global::System.Web.UI.WebControls.ListItem @__ctrl1;
            @__ctrl1 = this.@__BuildControl__control3();
            @__ctrl.Add(@__ctrl1);
            global::System.Web.UI.WebControls.ListItem @__ctrl2;
            @__ctrl2 = this.@__BuildControl__control4();
            @__ctrl.Add(@__ctrl2);
            global::System.Web.UI.WebControls.ListItem @__ctrl3;
            @__ctrl3 = this.@__BuildControl__control5();
            @__ctrl.Add(@__ctrl3);
            global::System.Web.UI.WebControls.ListItem @__ctrl4;
            @__ctrl4 = this.@__BuildControl__control6();
            @__ctrl.Add(@__ctrl4);
            global::System.Web.UI.WebControls.ListItem @__ctrl5;
            @__ctrl5 = this.@__BuildControl__control7();
            @__ctrl.Add(@__ctrl5);
        }
        
        [DebuggerNonUserCodeAttribute()]
        private global::System.Web.UI.WebControls.DropDownList @__BuildControltaskStatesList() {
            global::System.Web.UI.WebControls.DropDownList @__ctrl;
            @__ctrl = new global::System.Web.UI.WebControls.DropDownList();
            this.taskStatesList = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "taskStatesList";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(200, global::System.Web.UI.WebControls.UnitType.Pixel);
            // If the list is data-bound later, the bound items are added after the five static
            // ones instead of replacing them.
            @__ctrl.AppendDataBoundItems = true;
            this.@__BuildControl__control2(@__ctrl.Items);
            return @__ctrl;
        }
        
        [DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(global::ASP.taskstateselector_ascx @__ctrl) {
            global::System.Web.UI.WebControls.DropDownList @__ctrl1;
            @__ctrl1 = this.@__BuildControltaskStatesList();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
        }
        
        [DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.@__BuildControlTree(this);
        }
    }
}
