/*
 * Shows the details of one custom report definition, named by the "file" request parameter, and
 * lets the user run it. Page_Load reads that parameter and checks monitoring permission. On first
 * load it calls RefreshData, which sets the page title and fills the detail labels, or shows the
 * error panel if loading fails. The title lives in ViewState, so postbacks keep it. The run button
 * re-reads the report, swaps in the edited parameter values, stores it as XML in session and opens
 * CustomReportShow.aspx in a new window.
 */
using System;
using System.Configuration;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Collections.Generic;

public partial class CustomReportPage : BasePage, IMonitoringPage
{
    /// <summary>
    /// Set from the request on every Page_Load and not kept in ViewState, so the click handler
    /// depends on Page_Load having run first in the page lifecycle.
    /// </summary>
    private String reportfileName = "";
    /// <summary>
    /// Kept in ViewState because RefreshData runs only on first load; if nothing is stored, the
    /// getter returns an empty string.
    /// </summary>
    private String pageTitle
    {
        get
        {
            if (this.ViewState["Title"] == null)
                return "";
            return (string)this.ViewState["Title"];
        }
        set { this.ViewState["Title"] = value; }
    }

    public void RefreshData()
    {
        // Encoded because the value comes straight from the query string.
        lblXMLReportFileValue.Text = HttpUtility.HtmlEncode(reportfileName);
        try
        {
            String name = CustomReportHelper.GetCustomReportName(Server, reportfileName);
            pageTitle = string.Format(ResourceHelper.LoadResString("MSG_CUSTOMREPORT_TITLE"), name);
            lblNameValue.Text = CustomReportHelper.GetCustomReportName(Server, reportfileName);
        }
        catch (Exception ex)
        {
            Utility.Assert(true, "Ошибка чтения xml:" + ex.Message);
        } 
        CustomReport cr = null;
        // This is a separate try block, so a failure reading the name still lets the report load,
        // and a failure loading the report still shows the error panel.
        try
        {
            cr = CustomReportHelper.GetCustomReport(Server, this.reportfileName);
            fillCRUIControls(cr, null);
        }
        catch (Exception ex)
        {
            fillCRUIControls(null, ex);
        }       
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.CustomReport; }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    
    protected void Page_Load(object sender, EventArgs e)
    {
        Utility.Assert(Request["file"] != null, "MSG_ERR_CUSTOMREPOTPAGE_PARAMETER_REPORTNAME_IS_NULL_OR_EMPTY");
        reportfileName = Request["file"];

        // Проверка пользователя на право администрирования
        int userId = Configuration.CurrentUserId;
        string connStr = (String)Configuration.CurrentConnectionString;
        bool res = SqlDBManager.HasMonitoringPermission(connStr, userId);
        if (!res)
        {
            // Server.Transfer ends the current page's execution, so no later code runs for a user
            // without permission.
            Server.Transfer("AccessDenied.aspx", false);
        }

        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "CustomReport.aspx";
            RefreshData();
        }
        // Заголовок и название страницы для закладки в браузере
        Title = pageTitle;
        
    }

    /// <summary>
    /// Both checks must pass for the details view. A null report with no exception still shows the
    /// error panel, but with no message.
    /// </summary>
    private void fillCRUIControls(CustomReport rep, Exception ex)
    {       
        if (ex==null && rep != null)
        {
            spnNoError.Visible = true;
            pnlErrors.Visible = false;
            btnRunReport.Enabled = true;
            lblCrystalReportFileNameValue.Text = rep.CrystalReportFileName;
            lblTypeReportValue.Text = rep.Type.ToString();
            if (!string.IsNullOrEmpty(rep.Description))
            {
                lblDescriptionValue.Visible = true;
                lblDescriptionValue.Text = rep.Description;
            }
            else
            { 
                lblDescriptionValue.Visible = false;
            }
           
            

            // With zero parameters the parameter control is hidden instead of being bound to an
            // empty array.
            if(rep.Parameters.Count > 0)
            { 
                CustomParameters.Parameters = rep.Parameters.ToArray();
                CustomParameters.DataBind();
            }
            else
                CustomParameters.Visible = false;            
        }
        else
        {
            spnNoError.Visible = false;
            pnlErrors.Visible = true;
            btnRunReport.Enabled = false ;

            if (ex != null)
            {
                lblErrorValue.Text = ex.Message;
            }            
        }
    }



    protected void btnRunReport_Click(object sender, EventArgs e)
    {
        // валидация для корректного обновления состояний
        Validate();
        if(IsValid)
        { 
            // The report is re-read from its file and only its parameter list is replaced by the
            // values edited in the CustomParameters control.
            CustomReport rep = CustomReportHelper.GetCustomReport(Server, this.reportfileName);
            rep.Parameters = new List<CustomReportParameterBase>(this.CustomParameters.Parameters);                        
            string xmlstr = Utility.ObjectToXmlString<CustomReport>(rep);
            Configuration.SetSessionValue("SelectedCustomReport", xmlstr);
            // The XML is stored in session before this script is registered, so the new window
            // opens after the value is in place.
            ClientScript.RegisterStartupScript(this.GetType(), "OpenPrintVersion", "<script>window.open(\"CustomReportShow.aspx\")</script>");
        }
    }

}
