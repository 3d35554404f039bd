namespace ASP {
    
    
    public partial class stationtypeselector_ascx : global::StationTypeSelector {

        public stationtypeselector_ascx() {
            this.AppRelativeVirtualPath = "~/StationTypeSelector.ascx";
        }

        private global::System.Web.UI.WebControls.DropDownList __BuildControlstationsList() {
            global::System.Web.UI.WebControls.DropDownList @__ctrl = new global::System.Web.UI.WebControls.DropDownList();
            stationsList = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "stationsList";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(200D, global::System.Web.UI.WebControls.UnitType.Pixel);
            this.__BuildControl__control2(@__ctrl.Items);
            return @__ctrl;
        }
        
        private void __BuildControl__control2(global::System.Web.UI.WebControls.ListItemCollection @__ctrl) {
            global::System.Web.UI.WebControls.ListItem @__ctrl1 = this.__BuildControl__control3();
            @__ctrl.Add(@__ctrl1);
        }
        
        private global::System.Web.UI.WebControls.ListItem __BuildControl__control3() {
            global::System.Web.UI.WebControls.ListItem @__ctrl = new global::System.Web.UI.WebControls.ListItem();
            @__ctrl.Value = "-1";
            @__ctrl.Text = "AllStationTypesItem";
            @__ctrl.Text = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "ALL_STATION_TYPES_ITEM"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }

        private void __BuildControlTree(stationtypeselector_ascx @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(this.__BuildControlstationsList());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
