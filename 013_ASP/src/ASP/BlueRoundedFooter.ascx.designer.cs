namespace ASP {
    
    
    public partial class blueroundedfooter_ascx : global::BlueRoundedFooter {

        public blueroundedfooter_ascx() {
            this.AppRelativeVirtualPath = "~/BlueRoundedFooter.ascx";
        }

        private void __BuildControlTree(blueroundedfooter_ascx @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n\r\n<div class=\"rounded-corner-container\">\r\n    <div class=\"rounded-corner-4 blue\"> </div>\r\n    <div class=\"rounded-corner-3 blue\"> </div>\r\n    <div class=\"rounded-corner-2 blue\"> </div>\r\n    <div class=\"rounded-corner-1 blue\"> </div>\r\n</div>\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
