/*
 * Shows the license's expiration date and page limit in a one-row, two-column grid inside a themed
 * frame with a rounded header. licenseinfo_ascx builds the control tree in code and stores each
 * control in a field that LicenseInfo declares. LicenseInfo.RefreshData then asks
 * ApplicationServerHelper for the license data, turns it into a DataTable of strings and binds
 * that table to the grid. The tree has to exist before RefreshData runs, and the framework's order
 * of FrameworkInitialize first and Init second makes sure of that.
 */
using System;
using System.Data;
using System.Globalization;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public class LicenseInfo : BaseTableControl
{
    #region Fields

    protected ASP.roundedheader_ascx roundedHeader;
    protected Label lblHeader;
    protected Panel Panel2;
    protected GridView productivityView;
    protected Panel Panel1;

    #endregion

    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }

    /// <summary>
    /// Builds a new one-row table on each call, so repeated calls replace the grid's rows instead
    /// of adding to them. Both columns are strings, so localized labels can share the cells with
    /// dates and numbers.
    /// </summary>
    public void RefreshData()
    {
        DataTable d = new DataTable();
        d.Columns.Add("ExpirationDate", typeof(string));
        d.Columns.Add("PagesLimit", typeof(string));

        ApplicationServerHelper helper = new ApplicationServerHelper();
        string number = helper.GetLicenseNumber();
        // A null or empty license number means the license could not be read. In that case neither
        // the date nor the limit is queried, and both cells show the inaccessible text.
        if (string.IsNullOrEmpty(number))
        {
            d.Rows.Add(GetLocalResourceString("INACCESSIBLE_DATA"), GetLocalResourceString("INACCESSIBLE_DATA"));
        }
        else
        {
            // A null expiration date is shown as the localized unlimited text, and so is a page
            // limit of -1.
            DateTime? expirationDate = helper.GetLicenseExpirationDate();
            int pagesLimit = helper.GetLicensePagesLimit();
            // For example, a date with a value and a limit of 500 give the short date in the
            // current culture and "500". No date and a limit of -1 give the two unlimited strings.
            d.Rows.Add(
                expirationDate.HasValue ? expirationDate.Value.ToShortDateString() : GetLocalResourceString("EXPIRATION_DATE_UNLIMITED"),
                pagesLimit != -1 ? pagesLimit.ToString() : GetLocalResourceString("PAGES_LIMIT_UNLIMITED"));
        }

        // The grid's bound fields name ExpirationDate and PagesLimit, so renaming a column here
        // without renaming them breaks binding.
        productivityView.DataSource = d;
        productivityView.DataBind();
    }

    /// <summary>
    /// Binds on every request, postbacks included. The grid's view state is off, so without this
    /// call the grid would show no rows after a postback.
    /// </summary>
    protected void Page_Init()
    {
        RefreshData();
    }
    #endregion

    #region Overrided Properties
    protected override GridView CurrentView
    {
        get { return productivityView; }
    }
    #endregion    
}

namespace ASP
{
    /// <summary>
    /// Turns the markup of LicenseInfo.ascx into controls: the rounded header, then a frame panel
    /// that holds a header panel and the grid, with literal text between them.
    /// </summary>
    public class licenseinfo_ascx : LicenseInfo
    {
        public licenseinfo_ascx()
        {
            // Local resources such as LICENSE_HEADER.Text and any relative paths resolve against
            // this virtual path.
            AppRelativeVirtualPath = "~/LicenseInfo.ascx";
        }

        private roundedheader_ascx BuildRoundedHeader()
        {
            roundedheader_ascx header = new roundedheader_ascx();
            // Each builder stores its new control in the matching field before returning it, so
            // LicenseInfo can reach the control once the tree is built.
            roundedHeader = header;
            header.InitializeAsUserControl(Page);
            header.ID = "roundedHeader";
            return header;
        }

        private Label BuildHeaderLabel()
        {
            Label label = new Label();
            lblHeader = label;
            label.ApplyStyleSheetSkin(Page);
            label.ID = "lblHeader";
            label.CssClass = "SectionHeader";
            label.Text = Convert.ToString(GetLocalResourceObject("LICENSE_HEADER.Text"), CultureInfo.CurrentCulture);
            return label;
        }

        private Panel BuildHeaderPanel()
        {
            Panel panel = new Panel();
            Panel2 = panel;
            panel.ApplyStyleSheetSkin(Page);
            panel.ID = "Panel2";
            panel.CssClass = "TableHeader";
            IParserAccessor parser = panel;
            // The label sits in a one-cell, full-width table, so the opening literal, the label
            // and the closing literal must be added in this order.
            parser.AddParsedSubObject(new LiteralControl("\r\n        <table width=\"100%\" cellpadding=\"0\" cellspacing=\"0\"><tr><td>\r\n            "));
            parser.AddParsedSubObject(BuildHeaderLabel());
            parser.AddParsedSubObject(new LiteralControl("\r\n        </td></tr></table>\r\n    "));
            return panel;
        }

        private void BuildRowStyle(TableItemStyle style)
        {
            style.HorizontalAlign = HorizontalAlign.Center;
        }

        private BoundField BuildExpirationDateField()
        {
            BoundField field = new BoundField();
            field.DataField = "ExpirationDate";
            field.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_EXPIRATION_DATE.HeaderText"), CultureInfo.CurrentCulture);
            return field;
        }

        private BoundField BuildPagesLimitField()
        {
            BoundField field = new BoundField();
            field.DataField = "PagesLimit";
            field.HeaderText = Convert.ToString(GetLocalResourceObject("GRID_FIELD_PAGES_LIMIT.HeaderText"), CultureInfo.CurrentCulture);
            return field;
        }

        private void BuildColumns(DataControlFieldCollection columns)
        {
            columns.Add(BuildExpirationDateField());
            columns.Add(BuildPagesLimitField());
        }

        private GridView BuildProductivityView()
        {
            GridView view = new GridView();
            productivityView = view;
            view.ApplyStyleSheetSkin(Page);
            view.ID = "productivityView";
            // Column generation is off, so only the two bound fields from BuildColumns appear, in
            // the order they are added.
            view.AutoGenerateColumns = false;
            view.Width = new Unit(100d, UnitType.Percentage);
            view.EnableViewState = false;
            BuildRowStyle(view.RowStyle);
            BuildColumns(view.Columns);
            // DataBound is a handler inherited from the base classes and runs after each DataBind
            // in RefreshData.
            view.DataBound += new EventHandler(DataBound);
            return view;
        }

        private Panel BuildFramePanel()
        {
            Panel panel = new Panel();
            Panel1 = panel;
            // SkinID is set before ApplyStyleSheetSkin so that the TableFramePanel skin is applied
            // rather than the default panel skin.
            panel.SkinID = "TableFramePanel";
            panel.ApplyStyleSheetSkin(Page);
            panel.ID = "Panel1";
            IParserAccessor parser = panel;
            parser.AddParsedSubObject(new LiteralControl("\r\n    "));
            parser.AddParsedSubObject(BuildHeaderPanel());
            parser.AddParsedSubObject(new LiteralControl("        \r\n\r\n"));
            parser.AddParsedSubObject(BuildProductivityView());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            return panel;
        }

        private void BuildControlTree(Control container)
        {
            IParserAccessor parser = container;
            parser.AddParsedSubObject(BuildRoundedHeader());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
            parser.AddParsedSubObject(BuildFramePanel());
            parser.AddParsedSubObject(new LiteralControl("\r\n"));
        }

        protected override void FrameworkInitialize()
        {
            base.FrameworkInitialize();
            BuildControlTree(this);
        }
    }
}
