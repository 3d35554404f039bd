/*
 * Frames content pages with a logo, main menu, bottom menu and language dropdown. During init it
 * picks a logo from the current UI culture, and on load it marks the main menu item named by
 * Configuration.CurrentMenuItem. On the first request only, it fills the language list. Choosing a
 * language stores it in Configuration.CurrentCulture, lets the hosting page save its filter
 * settings, and redirects to the same URL. The Help item opens a culture-specific help page, and
 * the menu's load handler inserts a custom-reports entry when any custom reports exist.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Globalization;
using AjaxControlToolkit;
using System.Xml.XPath;

public class MonitoringMasterPage : System.Web.UI.MasterPage
{
    protected HtmlHead Head1;
    protected System.Web.UI.WebControls.Image imgLogo;
    protected DropDownList languagesList;
    protected Menu mainMenu;
    protected ContentPlaceHolder MonitoringContent;
    protected Menu BottomMenu;
    protected HtmlForm form1;

    /// <summary>
    /// Typed views of the context's profile and application; the 'as' casts yield null when the
    /// object is another type.
    /// </summary>
    new protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return base.Context.Profile as System.Web.Profile.DefaultProfile;
        }
    }
    new protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return base.Context.ApplicationInstance as ASP.global_asax;
        }
    }

    protected void Page_Init()
    {
        // Uses only the two-letter code, so "en-US" and "en-GB" both pass "en" to the logo lookup.
        imgLogo.ImageUrl = this.getLogoImageUrl(CultureInfo.CurrentUICulture.TwoLetterISOLanguageName);
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        selectCurrentMenuItem();
        // On postbacks the list keeps its items and selection through view state, which the change
        // handler depends on to read SelectedValue.
        if (!IsPostBack)
        {
            this.fillLanguagesList();
        }
        // Runs on every load, postbacks included, and adds the class only when the runtime's major
        // version is 4 or higher.
        if (Environment.Version.Major >= 4)
        {
            this.mainMenu.Attributes.Add("class", "menuV40");
        }
    }
    protected void MenuItemClick(Object sender, MenuEventArgs e)
    {
        if (e.Item.Value == "HelpItem")
        {
            string url = this.getHelpPageUrl();

            // A local resource for the current page's app-relative path overrides the
            // culture-based URL; when none exists, the lookup returns null and the computed URL is
            // used.
            string helpLink = (string)HttpContext.GetLocalResourceObject(this.Page.Request.AppRelativeCurrentExecutionFilePath, "HelpLinkKey.NavigateUrl") ?? url;

            // The type and key pair registers the script at most once per request; the link is
            // placed inside the window.open call as given.
            this.Page.ClientScript.RegisterStartupScript(this.GetType(), "OpenHelpWindow", @"<script>window.open(""" + helpLink + @""")</script>");
        }
    }

    /// <summary>
    /// Only "ru" gets a distinct image; "en" and every other code share the default logo.
    /// </summary>
    private string getLogoImageUrl(string langId)
    {
        switch (langId)
        {
            case "ru":
                return "Images/6080e_MonitoringStationLogo_ru.png";
            case "en":
                return "Images/6080e_MonitoringStationLogo.png";
            default:
                return "Images/6080e_MonitoringStationLogo.png";
        }
    }

    private void selectCurrentMenuItem()
    {
        // Only top-level items are compared, and the first match wins; a null or empty value
        // leaves nothing selected.
        string curMIValue = Configuration.CurrentMenuItem;
        if (string.IsNullOrEmpty(curMIValue)) return;
        foreach (MenuItem mi in this.mainMenu.Items)
        {
            if (mi.Value == curMIValue)
            {
                mi.Selected = true;
                break;
            }
        }
    }
    private string getHelpPageUrl()
    {
        // Matches the stored name exactly, so values the dropdown stores, such as "en-US", "en-GB"
        // or "ja", hit no case and fall to English. "zh-Hans" and "zh-CHS" both lead to Chinese.
        string curCultureName = Configuration.CurrentCulture;
        switch (curCultureName)
        {
            case "en": return @"Help/English/webstations/monitoringconsole/startpage.htm";
            case "ru": return @"Help/Russian/webstations/monitoringconsole/startpage.htm";
            case "zh-CHS": return @"Help/Chinese/webstations/monitoringconsole/startpage.htm";
            case "zh-Hans": return @"Help/Chinese/webstations/monitoringconsole/startpage.htm";
            case "es": return @"Help/Spanish/webstations/monitoringconsole/startpage.htm";
            case "pl": return @"Help/Polish/webstations/monitoringconsole/startpage.htm";
            case "cs": return @"Help/Czech/webstations/monitoringconsole/startpage.htm";
            case "hu": return @"Help/Hungarian/webstations/monitoringconsole/startpage.htm";
            case "it": return @"Help/Italian/webstations/monitoringconsole/startpage.htm";
            case "pt-BR": return @"Help/Portuguese(Brazilian)/webstations/monitoringconsole/startpage.htm";
            case "sr": return @"Help/Serbian/webstations/monitoringconsole/startpage.htm";
            case "ko": return @"Help/Korean/webstations/monitoringconsole/startpage.htm";
            case "fr": return @"Help/French/webstations/monitoringconsole/startpage.htm";
            case "de": return @"Help/German/webstations/monitoringconsole/startpage.htm";
            default: return @"Help/English/webstations/monitoringconsole/startpage.htm";
        }
    }
    protected void languagesList_SelectedIndexChanged(object sender, EventArgs e)
    {
        // Get the selected language ID from the Page Header dropdown
        Configuration.CurrentCulture = this.languagesList.SelectedValue;

        // Get a reference to the page as an IFilterSettingsPage
        IFilterSettingsPage page = this.Page as IFilterSettingsPage;

        // Pages that do not implement the interface skip the save and their filter settings are
        // not kept.
        if (page != null)
        {
            // Save the current filter settings
            page.SaveCurrentSettings();
        }

        // Reloads the page through a fresh GET, discarding the postback, and ends the current
        // request.
        Response.Redirect(Request.Url.ToString());
    }

    protected void fillLanguagesList()
    {
        // Clearing first keeps the items from being duplicated if this runs more than once for the
        // same control.
        this.languagesList.Items.Clear();
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_ENGLISH"), "en-US"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_ENGLISH_UK"), "en-GB"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_RUSSIAN"), "ru"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_FRENCH"), "fr"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_GERMAN"), "de"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_CHINESE"), "zh-Hans"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_SPANISH"), "es"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_POLISH"), "pl"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_CZECH"), "cs"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_HUNGARIAN"), "hu"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_ITALIAN"), "it"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_PORTUGUESE_BRAZILIAN"), "pt-BR"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_SERBIAN"), "sr"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_KOREAN"), "ko"));
        this.languagesList.Items.Add(new ListItem(ResourceHelper.LoadResString("LANGUAGE_JAPANESE"), "ja"));
        // Matches on the full culture name, so only a value equal to one of the item values above
        // (for example "en-US", not "en") is selected; otherwise the first item stays selected.
        if (this.languagesList.Items.FindByValue(System.Globalization.CultureInfo.CurrentUICulture.Name) != null)
        {
            this.languagesList.SelectedValue = System.Globalization.CultureInfo.CurrentUICulture.Name;
        }
    }
    protected void mainMenu_Load(object sender, EventArgs e)
    {
        // With no custom reports the menu is left unchanged.
        Dictionary<string, string> reports = CustomReportHelper.GetCustomReportNameList(Server);
        if (reports.Count > 0)
        {
            // Arguments are text, value, image URL (empty) and the page to navigate to.
            MenuItem mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_CUSTOM_REPORT"), "CustomReportsItem", "", "CustomReports.aspx");
            int reportsParentItemIndex = -1;
            for (int i = 0; i < mainMenu.Items.Count; ++i)
            {
                if (mainMenu.Items[i].Value == "ReportsItem")
                {
                    reportsParentItemIndex = i;
                    break;
                }
            }
            // The index stays -1 when no top-level item has the value "ReportsItem".
            Utility.Assert(reportsParentItemIndex != -1, "MSG_ERR_MENU_ITEM_REPORTS_NOT_FOUND");
            // Inserts before the last child, so that child stays last: with 3 children the new
            // item goes to index 2. An empty child list would give index -1.
            mainMenu.Items[reportsParentItemIndex].ChildItems.AddAt(mainMenu.Items[reportsParentItemIndex].ChildItems.Count - 1, mi);
        }
    }
}
