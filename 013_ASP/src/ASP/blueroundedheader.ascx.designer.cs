namespace ASP {
    
    
    public partial class blueroundedheader_ascx : global::BlueRoundedHeader {

        public blueroundedheader_ascx() {
            this.AppRelativeVirtualPath = "~/BlueRoundedHeader.ascx";
        }

        private void __BuildControlTree(blueroundedheader_ascx @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n\r\n<div class=\"rounded-corner-container\">\r\n    <div class=\"rounded-corner-1 blue\"> </div>\r\n    <div class=\"rounded-corner-2 blue\"> </div>\r\n    <div class=\"rounded-corner-3 blue\"> </div>\r\n    <div class=\"rounded-corner-4 blue\"> </div>\r\n</div>     \r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
