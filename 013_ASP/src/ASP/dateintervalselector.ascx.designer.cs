namespace ASP {
    using System;
    using System.Globalization;
    using System.Web.UI;
    using System.Web.UI.HtmlControls;
    using System.Web.UI.WebControls;
    
    
    /// <summary>
    /// dateintervalselector_ascx class.
    /// </summary>
    public class dateintervalselector_ascx : global::DateIntervalSelector {
        
        public dateintervalselector_ascx() {
            this.AppRelativeVirtualPath = "~/DateIntervalSelector.ascx";
        }
        
        private Label __BuildControllblIntervalPrompt() {
            Label label = new Label();
            this.lblIntervalPrompt = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblIntervalPrompt";
            label.CssClass = "lblIntervalPrompt";
            label.Text = Convert.ToString(this.GetGlobalResourceObject("Resource", "MSG_LBL_INTERVAL"), CultureInfo.CurrentCulture);
            return label;
        }
        
        private ListItem __BuildIntervalItem(string value, string resourceKey, bool selected) {
            ListItem item = new ListItem();
            if (selected) {
                item.Selected = true;
            }
            item.Value = value;
            item.Text = Convert.ToString(this.GetGlobalResourceObject("Resource", resourceKey), CultureInfo.CurrentCulture);
            return item;
        }
        
        private void __BuildIntervalItems(ListItemCollection items) {
            items.Add(this.__BuildIntervalItem("0", "OTHER_INTERVAL_ITEM", false));
            items.Add(this.__BuildIntervalItem("1", "CURRENTWEEK_INTERVAL_ITEM", true));
            items.Add(this.__BuildIntervalItem("2", "PREVIOUSWEEK_INTERVAL_ITEM", false));
            items.Add(this.__BuildIntervalItem("3", "CURRENTMONTH_INTERVAL_ITEM", false));
            items.Add(this.__BuildIntervalItem("4", "PREVIOUSMONTH_INTERVAL_ITEM", false));
        }
        
        private DropDownList __BuildControlddlIntervalType() {
            DropDownList list = new DropDownList();
            this.ddlIntervalType = list;
            list.ApplyStyleSheetSkin(this.Page);
            list.ID = "ddlIntervalType";
            list.AutoPostBack = true;
            ((IAttributeAccessor)(list)).SetAttribute("style", "width:100%");
            this.__BuildIntervalItems(list.Items);
            list.SelectedIndexChanged += new EventHandler(this.ddlIntervalType_SelectedIndexChanged);
            return list;
        }
        
        private HtmlTableRow __BuildIntervalTypeRow() {
            HtmlTableRow row = new HtmlTableRow();
            HtmlTableCell cell = new HtmlTableCell("td");
            cell.ColSpan = 3;
            IParserAccessor parser = ((IParserAccessor)(cell));
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            parser.AddParsedSubObject(this.__BuildControlddlIntervalType());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            row.Cells.Add(cell);
            return row;
        }
        
        private global::ASP.spandateselector_ascx __BuildDateSelector(string id) {
            global::ASP.spandateselector_ascx selector = new global::ASP.spandateselector_ascx();
            selector.InitializeAsUserControl(this.Page);
            selector.ID = id;
            selector.DateDescription = "";
            selector.DefaultTime = "";
            ((IAttributeAccessor)(selector)).SetAttribute("InputFieldWidth", "70px");
            selector.Enabled = false;
            return selector;
        }
        
        private Label __BuildControllblToPrompt() {
            Label label = new Label();
            this.lblToPrompt = label;
            label.ApplyStyleSheetSkin(this.Page);
            label.ID = "lblToPrompt";
            label.Text = "-";
            return label;
        }
        
        private HtmlTableCell __BuildStyledCell(string style, Control content) {
            HtmlTableCell cell = new HtmlTableCell("td");
            ((IAttributeAccessor)(cell)).SetAttribute("style", style);
            ((IParserAccessor)(cell)).AddParsedSubObject(content);
            return cell;
        }
        
        private HtmlTableRow __BuildDatesRow() {
            HtmlTableRow row = new HtmlTableRow();
            ((IAttributeAccessor)(row)).SetAttribute("style", "padding-top:5px");
            this.dsDateFrom = this.__BuildDateSelector("dsDateFrom");
            row.Cells.Add(this.__BuildStyledCell("white-space: nowrap;", this.dsDateFrom));
            row.Cells.Add(this.__BuildStyledCell("text-align:center;width:100%", this.__BuildControllblToPrompt()));
            this.dsDateTo = this.__BuildDateSelector("dsDateTo");
            row.Cells.Add(this.__BuildStyledCell("white-space: nowrap;padding-right:1px", this.dsDateTo));
            return row;
        }
        
        private CustomValidator __BuildControldateValidator() {
            CustomValidator validator = new CustomValidator();
            this.dateValidator = validator;
            validator.ApplyStyleSheetSkin(this.Page);
            validator.ID = "dateValidator";
            validator.ValidationGroup = "CorrectFilterData";
            validator.Display = ValidatorDisplay.Dynamic;
            validator.ControlToValidate = "ddlIntervalType";
            validator.ErrorMessage = Convert.ToString(this.GetGlobalResourceObject("FiltersResource", "INVALID_DATE_INTERVAL"), CultureInfo.CurrentCulture);
            validator.ServerValidate += new ServerValidateEventHandler(this.CheckDateInterval);
            return validator;
        }
        
        private HtmlTableRow __BuildValidatorRow() {
            HtmlTableRow row = new HtmlTableRow();
            HtmlTableCell cell = new HtmlTableCell("td");
            cell.ColSpan = 3;
            IParserAccessor parser = ((IParserAccessor)(cell));
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            parser.AddParsedSubObject(this.__BuildControldateValidator());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            row.Cells.Add(cell);
            return row;
        }
        
        private HtmlTable __BuildControltblPlace() {
            HtmlTable table = new HtmlTable();
            this.tblPlace = table;
            table.CellPadding = 0;
            table.CellSpacing = 0;
            table.Border = 0;
            table.ID = "tblPlace";
            table.Width = "200px";
            table.Rows.Add(this.__BuildIntervalTypeRow());
            table.Rows.Add(this.__BuildDatesRow());
            table.Rows.Add(this.__BuildValidatorRow());
            return table;
        }
        
        private void __BuildControlTree(dateintervalselector_ascx control) {
            IParserAccessor parser = ((IParserAccessor)(control));
            parser.AddParsedSubObject(new LiteralControl("\r\n<div>\r\n    "));
            parser.AddParsedSubObject(this.__BuildControllblIntervalPrompt());
            parser.AddParsedSubObject(new LiteralControl("\r\n</div>\r\n"));
            parser.AddParsedSubObject(this.__BuildControltblPlace());
            parser.AddParsedSubObject(new LiteralControl("\r\n\r\n"));
        }
        
        protected override void FrameworkInitialize() {
            base.FrameworkInitialize();
            this.__BuildControlTree(this);
        }
    }
}
