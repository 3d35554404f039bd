namespace ASP {
    
    
    public partial class spandateselector_ascx : global::SpanDateSelector {

        public spandateselector_ascx() {
            this.AppRelativeVirtualPath = "~/SpanDateSelector.ascx";
        }

        private global::System.Web.UI.WebControls.Label __BuildControllblDateDescription() {
            global::System.Web.UI.WebControls.Label @__ctrl = new global::System.Web.UI.WebControls.Label();
            lblDateDescription = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblDateDescription";
            return @__ctrl;
        }

        private global::System.Web.UI.WebControls.TextBox __BuildControltxtDate() {
            global::System.Web.UI.WebControls.TextBox @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            txtDate = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtDate";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(120D, global::System.Web.UI.WebControls.UnitType.Pixel);
            return @__ctrl;
        }

        private global::System.Web.UI.WebControls.Button __BuildControlbtnSelectDate() {
            global::System.Web.UI.WebControls.Button @__ctrl = new global::System.Web.UI.WebControls.Button();
            btnSelectDate = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnSelectDate";
            @__ctrl.Text = "...";
            @__ctrl.Height = new global::System.Web.UI.WebControls.Unit(23D, global::System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(23D, global::System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.CausesValidation = false;
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.Click += new global::System.EventHandler(this.btnSelectDate_Click);
            return @__ctrl;
        }

        private global::System.Web.UI.WebControls.CustomValidator __BuildControldateValidator() {
            global::System.Web.UI.WebControls.CustomValidator @__ctrl = new global::System.Web.UI.WebControls.CustomValidator();
            dateValidator = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "dateValidator";
            @__ctrl.ValidationGroup = "CorrectFilterData";
            @__ctrl.Display = global::System.Web.UI.WebControls.ValidatorDisplay.Dynamic;
            @__ctrl.ControlToValidate = "txtDate";
            @__ctrl.ErrorMessage = global::System.Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_INVALID_DATE"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.ServerValidate += new global::System.Web.UI.WebControls.ServerValidateEventHandler(this.CheckDate);
            return @__ctrl;
        }

        private void __BuildControlTree(spandateselector_ascx @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(this.__BuildControllblDateDescription());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
            @__parser.AddParsedSubObject(this.__BuildControltxtDate());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
            @__parser.AddParsedSubObject(this.__BuildControlbtnSelectDate());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
            @__parser.AddParsedSubObject(this.__BuildControldateValidator());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
