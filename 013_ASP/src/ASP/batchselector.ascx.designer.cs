namespace ASP {
    
    
    public partial class batchselector_ascx : global::BatchSelector {

        public batchselector_ascx() {
            this.AppRelativeVirtualPath = "~/BatchSelector.ascx";
        }
        
        private global::System.Web.UI.WebControls.Label __BuildControllblBatchName() {
            global::System.Web.UI.WebControls.Label @__ctrl = new global::System.Web.UI.WebControls.Label();
            lblBatchName = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "lblBatchName";
            @__ctrl.Text = "Name:";
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BATCH_NAME_LABEL.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            return @__ctrl;
        }
        
        private global::System.Web.UI.WebControls.TextBox __BuildControltxtBatchName() {
            global::System.Web.UI.WebControls.TextBox @__ctrl = new global::System.Web.UI.WebControls.TextBox();
            txtBatchName = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "txtBatchName";
            return @__ctrl;
        }
        
        private global::System.Web.UI.WebControls.Button __BuildControlbtnFindBatchByName() {
            global::System.Web.UI.WebControls.Button @__ctrl = new global::System.Web.UI.WebControls.Button();
            btnFindBatchByName = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "btnFindBatchByName";
            @__ctrl.Text = "Find";
            @__ctrl.ToolTip = "Find first 1000 batches";
            @__ctrl.UseSubmitBehavior = false;
            @__ctrl.CausesValidation = false;
            @__ctrl.Text = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_FIND_BATCHES.Text"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.ToolTip = global::System.Convert.ToString(this.GetLocalResourceObject("BTN_FIND_BATCHES.ToolTip"), global::System.Globalization.CultureInfo.CurrentCulture);
            @__ctrl.Click += new global::System.EventHandler(this.btnFindBatchByName_Click);
            return @__ctrl;
        }
        
        private global::System.Web.UI.WebControls.DropDownList __BuildControlbatchList() {
            global::System.Web.UI.WebControls.DropDownList @__ctrl = new global::System.Web.UI.WebControls.DropDownList();
            batchList = @__ctrl;
            @__ctrl.ApplyStyleSheetSkin(this.Page);
            @__ctrl.ID = "batchList";
            @__ctrl.Width = new global::System.Web.UI.WebControls.Unit(330D, global::System.Web.UI.WebControls.UnitType.Pixel);
            @__ctrl.AppendDataBoundItems = true;
            @__ctrl.EnableViewState = true;
            return @__ctrl;
        }

        private void __BuildControlTree(batchselector_ascx @__ctrl) {
            global::System.Web.UI.IParserAccessor @__parser = ((global::System.Web.UI.IParserAccessor)(@__ctrl));
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n<span style=\"white-space:nowrap\">"));
            @__parser.AddParsedSubObject(this.__BuildControllblBatchName());
            @__parser.AddParsedSubObject(this.__BuildControltxtBatchName());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
            @__parser.AddParsedSubObject(this.__BuildControlbtnFindBatchByName());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("</span>\r\n    <br />\r\n"));
            @__parser.AddParsedSubObject(this.__BuildControlbatchList());
            @__parser.AddParsedSubObject(new global::System.Web.UI.LiteralControl("\r\n"));
        }

        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
