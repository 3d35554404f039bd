/*
 * Renders a fixed block of markup: a container div holding four gray corner divs. It has no server
 * controls, fields or resource lookups.
 */
namespace ASP {
    [System.Runtime.CompilerServices.CompilerGlobalScopeAttribute()]
    public class roundedheader_ascx : RoundedHeader {
        
        private static bool @__initialized;
        
        private static object @__stringResource;
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public roundedheader_ascx() {
            this.AppRelativeVirtualPath = "~/RoundedHeader.ascx";
            if ((roundedheader_ascx.@__initialized == false)) {
                roundedheader_ascx.@__stringResource = null;
                roundedheader_ascx.@__initialized = true;
            }
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private void @__BuildControlTree(roundedheader_ascx @__ctrl) {
            // All of the output is this one literal, so changing the header means editing this
            // string.
            System.Web.UI.IParserAccessor @__parser = ((System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new System.Web.UI.LiteralControl("\r\n\r\n<div class=\"rounded-corner-container\">\r\n    <div class=\"rounded-corner-1 gray\"> </div>\r\n    <div class=\"rounded-corner-2 gray\"> </div>\r\n    <div class=\"rounded-corner-3 gray\"> </div>\r\n    <div class=\"rounded-corner-4 gray\"> </div>\r\n</div>     \r\n"));
        }
        
        [System.Diagnostics.DebuggerNonUserCodeAttribute()]
        protected override void FrameworkInitialize() {
            // Base initialization runs first, and then the literal is added as the control's only
            // child.
            base.FrameworkInitialize();
            this.SetStringResourcePointer(roundedheader_ascx.@__stringResource, 0);
            this.@__BuildControlTree(this);
        }
    }
}
