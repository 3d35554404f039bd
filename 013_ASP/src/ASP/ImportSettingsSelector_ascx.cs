/*
 * Builds the import-settings user control from three parts: a clickable span, a hidden panel, and
 * a popup extender that shows the panel below the span. The panel holds two mutually exclusive
 * radio buttons, a checkbox and a hide link. FrameworkInitialize calls the tree builder, which
 * adds the three parts in that order, and each builder stores its control in the matching
 * inherited field. The extender finds the span and the panel only by the ID strings "pupUpBtn" and
 * "pnlPopup", so those IDs must stay in step. Visible texts and the span's tooltip come from local
 * resources found through the control's virtual path.
 */
namespace ASP {
    using System;
    
    
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class importsettingsselector_ascx : ImportSettingsSelector {
        
        /// <summary>
        /// This flag is static, so only the first instance resets the shared resource pointer and
        /// later instances skip it.
        /// </summary>
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public importsettingsselector_ascx() {
            // The GetLocalResourceObject calls below depend on this path, because ASP.NET locates
            // a control's local resources by its virtual path.
            this.AppRelativeVirtualPath = "~/ImportSettingsSelector.ascx";
            if ((importsettingsselector_ascx.@__initialized == false)) {
                importsettingsselector_ascx.@__stringResource = null;
                importsettingsselector_ascx.@__initialized = true;
            }
        }
        
        /// <summary>
        /// This builds the span the user clicks to open the popup. Its content is the literal "[*]"
        /// with a bold red asterisk.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.HtmlControls.HtmlGenericControl @__BuildControlpupUpBtn() {
            System.Web.UI.HtmlControls.HtmlGenericControl @__ctrl;
            @__ctrl = new System.Web.UI.HtmlControls.HtmlGenericControl("span");
            this.pupUpBtn = @__ctrl;
            // The extender's TargetControlID refers to this ID. The hard-coded title set next is
            // overwritten, after the content is added, by the IMPORT_SETTINGS_TOOLTIP.title local
            // resource.
            @__ctrl.ID = "pupUpBtn";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("title", "Настройки импорта");
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("style", "cursor:pointer");
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("[<span style=\"color:Red;font-weight:bold\">*</span>]"));
            
            #line default
            #line hidden
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("title", System.Convert.ToString(this.GetLocalResourceObject("IMPORT_SETTINGS_TOOLTIP.title"), global::System.Globalization.CultureInfo.CurrentCulture));
            return @__ctrl;
        }
        
        /// <summary>
        /// This radio button shares GroupName "ImportNewObjects" with rbtnAllNewObjects, so only
        /// one of the two can be checked. It starts checked, which keeps IsOnlyNewObject true until
        /// the user picks the other button.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RadioButton @__BuildControlrbtnOnlyNewObjects() {
            System.Web.UI.WebControls.RadioButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.RadioButton();
            this.rbtnOnlyNewObjects = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rbtnOnlyNewObjects";
            @__ctrl.GroupName = "ImportNewObjects";
            @__ctrl.Checked = true;
            @__ctrl.Text = "Только новые объекты, которых нет в FC";
            
            #line default
            #line hidden
            // The literal label is replaced by the ONLY_NEW_OBJECTS.Text local resource, and a
            // null result becomes an empty label through Convert.ToString.
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("ONLY_NEW_OBJECTS.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This is the second radio button in the group and starts unchecked. Choosing it is seen
        /// only indirectly, as IsOnlyNewObject turning false.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.RadioButton @__BuildControlrbtnAllNewObjects() {
            System.Web.UI.WebControls.RadioButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.RadioButton();
            this.rbtnAllNewObjects = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "rbtnAllNewObjects";
            @__ctrl.GroupName = "ImportNewObjects";
            @__ctrl.Text = "Все новые объекты";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("ALL_NEW_OBJECTS.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This checkbox starts unchecked, and its Checked state is exactly what
        /// IsDeleteObjectsOnlyFC returns.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.CheckBox @__BuildControlchkDeleteObjectsOnlyFC() {
            System.Web.UI.WebControls.CheckBox @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.CheckBox();
            this.chkDeleteObjectsOnlyFC = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "chkDeleteObjectsOnlyFC";
            @__ctrl.Text = "Удалить из группы объекты, которых нет в группе AD";
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("DELETE_OBJECT_NO_EXISTS_IN_AD.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        /// <summary>
        /// This link sits inside the panel. Clicking it posts back and runs lbtnHide_Click, which
        /// calls Cancel on the extender.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.LinkButton @__BuildControllbtnHide() {
            System.Web.UI.WebControls.LinkButton @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.LinkButton();
            this.lbtnHide = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lbtnHide";
            @__ctrl.Text = "Hide settings";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("UseSubmitBehavior", "false");
            
            #line default
            #line hidden
            @__ctrl.Text = System.Convert.ToString(this.GetLocalResourceObject("HIDE_IMPORT_SETINGS.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new System.EventHandler(this.lbtnHide_Click);
            return @__ctrl;
        }
        
        /// <summary>
        /// This builds the popup panel. Its inline style makes it absolutely positioned, hidden,
        /// 400px wide and bordered until the extender displays it.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private System.Web.UI.WebControls.Panel @__BuildControlpnlPopup() {
            System.Web.UI.WebControls.Panel @__ctrl;
            @__ctrl = new System.Web.UI.WebControls.Panel();
            this.pnlPopup = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "pnlPopup";
            @__ctrl.CssClass = "";
            ((System.Web.UI.IAttributeAccessor)(@__ctrl)).SetAttribute("style", "position:absolute;visibility:hidden;padding:5px;background-color:White;width:400px;border:solid 1px gray;white-space:normal");
            // Children are added in display order, with literal line breaks between them and the
            // hide link inside a right-aligned div at the bottom.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    "));
            System.Web.UI.WebControls.RadioButton @__ctrl1 = this.@__BuildControlrbtnOnlyNewObjects();
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />\r\n    "));
            System.Web.UI.WebControls.RadioButton @__ctrl2 = this.@__BuildControlrbtnAllNewObjects();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />\r\n    "));
            System.Web.UI.WebControls.CheckBox @__ctrl3 = this.@__BuildControlchkDeleteObjectsOnlyFC();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("<br />\r\n    <br />\r\n    <div style=\"text-align:right\">\r\n        "));
            System.Web.UI.WebControls.LinkButton @__ctrl4 = this.@__BuildControllbtnHide();
            @__parser.AddParsedSubObject(@__ctrl4);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    </div>       \r\n"));
            return @__ctrl;
        }
        
        /// <summary>
        /// This ties the span to the panel: clicking the target shows the popup, placed below it
        /// because Position is Bottom.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private AjaxControlToolkit.PopupControlExtender @__BuildControlPopEx() {
            AjaxControlToolkit.PopupControlExtender @__ctrl;
            @__ctrl = new AjaxControlToolkit.PopupControlExtender();
            this.PopEx = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "PopEx";
            // Both IDs are resolved by name rather than through the fields, so they must match the
            // ID values set in the builders above.
            @__ctrl.TargetControlID = "pupUpBtn";
            @__ctrl.PopupControlID = "pnlPopup";
            @__ctrl.Position = AjaxControlToolkit.PopupControlPopupPosition.Bottom;
            return @__ctrl;
        }
        
        /// <summary>
        /// This adds the span, the panel and the extender as the control's children, separated by
        /// whitespace literals.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(importsettingsselector_ascx @__ctrl) {
            System.Web.UI.HtmlControls.HtmlGenericControl @__ctrl1 = this.@__BuildControlpupUpBtn();
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(@__ctrl1);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
            System.Web.UI.WebControls.Panel @__ctrl2 = this.@__BuildControlpnlPopup();
            @__parser.AddParsedSubObject(@__ctrl2);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n"));
            AjaxControlToolkit.PopupControlExtender @__ctrl3 = this.@__BuildControlPopEx();
            @__parser.AddParsedSubObject(@__ctrl3);
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n    \r\n"));
        }
        
        /// <summary>
        /// The children are built here, so the fields read by IsOnlyNewObject,
        /// IsDeleteObjectsOnlyFC and lbtnHide_Click are set before any handler runs.
        /// </summary>
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.SetStringResourcePointer(importsettingsselector_ascx.@__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}
