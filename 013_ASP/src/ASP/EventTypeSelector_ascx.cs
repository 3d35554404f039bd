/*
 * Builds a user control whose only child is a check-box list of event types. Each item pairs a
 * fixed numeric Value with display text taken from the global resource class "Resource".
 * FrameworkInitialize drives construction: it calls the tree builder, which creates the list,
 * stores it in the inherited eventTypesList field and fills its Items through one helper that
 * appends the item factories in a fixed order. That order is the display order. The values skip
 * 16, 21, 26 and 27, so an item's index and its Value agree only up to 15. Each resource key ends
 * in its item's Value, so the two must change together.
 */
namespace ASP {
    using System;
    
    
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class eventtypeselector_ascx : EventTypeSelector {
        
        /// <summary>
        /// This flag is static, so only the first instance created in the application domain
        /// performs the reset below, and every later instance skips it.
        /// </summary>
        private static bool @__initialized;
        
        /// <summary>
        /// This pointer is passed to SetStringResourcePointer on each initialization, and nothing
        /// shown here assigns it anything but null.
        /// </summary>
        private static object @__stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public eventtypeselector_ascx() {
            // ASP.NET uses this path to resolve the control's app-relative URLs and its local
            // resources.
            this.AppRelativeVirtualPath = "~/EventTypeSelector.ascx";
            // The null assignment runs only on the first construction, because afterwards the flag
            // stays true for as long as the static field lives.
            if ((eventtypeselector_ascx.@__initialized == false)) {
                eventtypeselector_ascx.@__stringResource = null;
                eventtypeselector_ascx.@__initialized = true;
            }
        }
        
        /// <summary>
        /// This builds the first item, at index 0 with Value "0". The literal Text never reaches
        /// the page, because the next assignment replaces it with the EVENT_TYPE_0 entry of the
        /// global resource class Resource, looked up for the current UI culture.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control3() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "0";
            @__ctrl.Text = "OpenSession";
            
            #line default
            #line hidden
            // Convert.ToString turns a null lookup result into an empty string, so a missing entry
            // would show as a blank label rather than the literal above.
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_0"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "1" and key EVENT_TYPE_1. In every item here the digits after
        /// EVENT_TYPE_ equal the Value, so renumbering an item means editing both strings.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control4() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "1";
            @__ctrl.Text = "CloseSession";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_1"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Index 2 and Value "2" coincide here, as they do for each item up to Value 15. After
        /// that, only Value identifies an event type.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control5() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "2";
            @__ctrl.Text = "AddDocument";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_2"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Server code sees Value "3" for this entry whatever language its Text is shown in, so
        /// translations can change without affecting the selection.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control6() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "3";
            @__ctrl.Text = "DeleteDocument";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_3"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "4". Each factory returns a new ListItem and Add does not reject
        /// duplicates, so calling a factory twice would list the same Value twice.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control7() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "4";
            @__ctrl.Text = "UpdateDocument";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_4"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "5". Selected keeps its default of false, so the box starts unticked
        /// unless posted data or view state ticks it.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control8() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "5";
            @__ctrl.Text = "RouteDocument";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_5"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "6". Its text is fetched while FrameworkInitialize builds the tree,
        /// so the culture in effect at that moment decides the label.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control9() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "6";
            @__ctrl.Text = "CreateTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_6"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "7". Its position in the list comes only from where
        /// __BuildControl__control2 adds it, not from the number in this method's name.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control10() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "7";
            @__ctrl.Text = "GetTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_7"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "8". Up to Value 15, the number in each factory's name is three more
        /// than its Value, which follows only from the order in which they were written.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control11() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "8";
            @__ctrl.Text = "ReturnTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_8"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "9". The key is read from the class "Resource", so every supported
        /// culture needs an EVENT_TYPE_9 entry there to show text.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control12() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "9";
            @__ctrl.Text = "CancelTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_9"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Value "10" is the first two-digit value. Values are strings, so code that needs numbers
        /// must parse them; for example, int.Parse("10") gives 10.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control13() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "10";
            @__ctrl.Text = "Error";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_10"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "11". Items are separated only by their order of addition, and the
        /// list draws no headings or dividers between any entries.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control14() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "11";
            @__ctrl.Text = "Warning";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_11"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "12", at index 12.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control15() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "12";
            @__ctrl.Text = "Information";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_12"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "13", at index 13.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control16() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "13";
            @__ctrl.Text = "EndTaskProcessing";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_13"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "14", at index 14.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control17() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "14";
            @__ctrl.Text = "PostponeTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_14"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// Value "15" is the last item whose index equals its Value. The next item added sits at
        /// index 16.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control18() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "15";
            @__ctrl.Text = "SendTask";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_15"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// There is no Value 16, so this item has Value "17" but sits at index 16. From here on,
        /// index and Value differ; for example, Items[16].Value is "17".
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control19() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "17";
            @__ctrl.Text = "UserAdded";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_17"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "18" at index 17, one above its index.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control20() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "18";
            @__ctrl.Text = "UserDeleted";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_18"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "19" at index 18.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control21() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "19";
            @__ctrl.Text = "ProjectSettingsChanged";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_19"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "20" at index 19. The next item jumps to 22, so 21 is never offered.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control22() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "20";
            @__ctrl.Text = "AccessRightsChanged";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_20"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "22" at index 20. The gap between index and Value is now two,
        /// because both 16 and 21 are skipped.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control23() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "22";
            @__ctrl.Text = "GroupAdded";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_22"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "23" at index 21.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control24() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "23";
            @__ctrl.Text = "GroupDeleted";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_23"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "24" at index 22.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control25() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "24";
            @__ctrl.Text = "CreateBatch";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_24"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This item has Value "25" at index 23. The next item jumps to 28, skipping 26 and 27.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control26() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "25";
            @__ctrl.Text = "DeleteBatch";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_25"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This is the last item: Value "28" at index 24, which makes 25 entries in all. Its
        /// literal Text contains spaces, but like the others it is replaced by a resource, here
        /// EVENT_TYPE_28.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.ListItem @__BuildControl__control27() {
            System.Web.UI.WebControls.ListItem @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "28";
            @__ctrl.Text = "Return postponed task";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetGlobalResourceObject("Resource", "EVENT_TYPE_28"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This fills the collection it receives by calling each factory and adding its result at
        /// once. The list order is therefore exactly the call order below, and moving a pair of
        /// lines moves the checkbox on the page and shifts the index of every later item.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControl__control2(System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            System.Web.UI.WebControls.ListItem @__ctrl3 = this.@__BuildControl__control3();
            @__ctrl.Add(@__ctrl3);
            System.Web.UI.WebControls.ListItem @__ctrl4 = this.@__BuildControl__control4();
            @__ctrl.Add(@__ctrl4);
            System.Web.UI.WebControls.ListItem @__ctrl5 = this.@__BuildControl__control5();
            @__ctrl.Add(@__ctrl5);
            System.Web.UI.WebControls.ListItem @__ctrl6 = this.@__BuildControl__control6();
            @__ctrl.Add(@__ctrl6);
            System.Web.UI.WebControls.ListItem @__ctrl7 = this.@__BuildControl__control7();
            @__ctrl.Add(@__ctrl7);
            System.Web.UI.WebControls.ListItem @__ctrl8 = this.@__BuildControl__control8();
            @__ctrl.Add(@__ctrl8);
            System.Web.UI.WebControls.ListItem @__ctrl9 = this.@__BuildControl__control9();
            @__ctrl.Add(@__ctrl9);
            System.Web.UI.WebControls.ListItem @__ctrl10 = this.@__BuildControl__control10();
            @__ctrl.Add(@__ctrl10);
            System.Web.UI.WebControls.ListItem @__ctrl11 = this.@__BuildControl__control11();
            @__ctrl.Add(@__ctrl11);
            System.Web.UI.WebControls.ListItem @__ctrl12 = this.@__BuildControl__control12();
            @__ctrl.Add(@__ctrl12);
            System.Web.UI.WebControls.ListItem @__ctrl13 = this.@__BuildControl__control13();
            @__ctrl.Add(@__ctrl13);
            System.Web.UI.WebControls.ListItem @__ctrl14 = this.@__BuildControl__control14();
            @__ctrl.Add(@__ctrl14);
            System.Web.UI.WebControls.ListItem @__ctrl15 = this.@__BuildControl__control15();
            @__ctrl.Add(@__ctrl15);
            System.Web.UI.WebControls.ListItem @__ctrl16 = this.@__BuildControl__control16();
            @__ctrl.Add(@__ctrl16);
            System.Web.UI.WebControls.ListItem @__ctrl17 = this.@__BuildControl__control17();
            @__ctrl.Add(@__ctrl17);
            System.Web.UI.WebControls.ListItem @__ctrl18 = this.@__BuildControl__control18();
            @__ctrl.Add(@__ctrl18);
            System.Web.UI.WebControls.ListItem @__ctrl19 = this.@__BuildControl__control19();
            @__ctrl.Add(@__ctrl19);
            System.Web.UI.WebControls.ListItem @__ctrl20 = this.@__BuildControl__control20();
            @__ctrl.Add(@__ctrl20);
            System.Web.UI.WebControls.ListItem @__ctrl21 = this.@__BuildControl__control21();
            @__ctrl.Add(@__ctrl21);
            System.Web.UI.WebControls.ListItem @__ctrl22 = this.@__BuildControl__control22();
            @__ctrl.Add(@__ctrl22);
            System.Web.UI.WebControls.ListItem @__ctrl23 = this.@__BuildControl__control23();
            @__ctrl.Add(@__ctrl23);
            System.Web.UI.WebControls.ListItem @__ctrl24 = this.@__BuildControl__control24();
            @__ctrl.Add(@__ctrl24);
            System.Web.UI.WebControls.ListItem @__ctrl25 = this.@__BuildControl__control25();
            @__ctrl.Add(@__ctrl25);
            System.Web.UI.WebControls.ListItem @__ctrl26 = this.@__BuildControl__control26();
            @__ctrl.Add(@__ctrl26);
            System.Web.UI.WebControls.ListItem @__ctrl27 = this.@__BuildControl__control27();
            @__ctrl.Add(@__ctrl27);
        }
        
        /// <summary>
        /// This creates the check-box list and assigns it to the inherited eventTypesList field
        /// before any other setup, so base-class code works with this same instance.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.CheckBoxList @__BuildControleventTypesList() {
            System.Web.UI.WebControls.CheckBoxList @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBoxList();
            this.eventTypesList = @__ctrl;
            // The page's stylesheet theme is applied first, so the explicit settings that follow
            // override any skin values.
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "eventTypesList";
            @__ctrl.EnableViewState = true;
            // The items are added after the ID and view-state settings and before the list is
            // attached to the control.
            this.@__BuildControl__control2(@__ctrl.Items);
            return @__ctrl;
        }
        
        /// <summary>
        /// This attaches the list as the control's single child; no literal markup is added around
        /// it.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(eventtypeselector_ascx @__ctrl) {
            System.Web.UI.WebControls.CheckBoxList @__ctrl1 = this.@__BuildControleventTypesList();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
        }
        
        /// <summary>
        /// This builds the child tree, so eventTypesList is set before lifecycle handlers such as
        /// Page_Load in the base class run.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            // The static resource pointer is handed over before the tree is built; as set up in
            // the constructor, it is null.
            this.SetStringResourcePointer(eventtypeselector_ascx.@__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}
