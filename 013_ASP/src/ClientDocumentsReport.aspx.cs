/*
 * Code-behind for the client documents report page. When the parameters control raises ShowReport,
 * the chosen parameters are serialized to XML and stored in the session. The page then emits a
 * startup script that opens the report viewer in a new window. Static AJAX methods supply
 * autocomplete lists of batch parameter names and values from the database, HTML-encoded for
 * display.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.Services;
using System.Web.Script.Services;
using System.Web.UI.WebControls.WebParts;

public class ClientDocumentsReport : NewReport
{
    protected AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected System.Web.UI.WebControls.Literal litClientDocumentsReport;
    protected ASP.documentsreportsparametersui_ascx DocumentsReportsParametersUIClientDoc;

    #region Properties
    protected System.Web.Profile.DefaultProfile Profile { get { return (System.Web.Profile.DefaultProfile)Context.Profile; } }
    protected ASP.global_asax ApplicationInstance { get { return (ASP.global_asax)Context.ApplicationInstance; } }
    #endregion

    #region Event handlers
    protected void DocumentsReportsParametersUIClientDoc_ShowReport(object sender, DocumentsReportParameters parameters)
    {
        // If any validator failed, nothing is stored and no window is opened.
        if (!Page.IsValid)
            return;

        // Pass parameters to the report page
        string paramsData = Utility.ObjectToXmlString(parameters);
        // The opened page receives only the report type in its query string, so the parameters
        // reach it through this session value.
        Configuration.SetSessionValue("SessionSelectedReportParameters", paramsData);

        // The key "OpenCRReport" lets the script register only once per page render. The enum is
        // cast to int, so the URL carries a number, not a name.
        ClientScript.RegisterStartupScript(this.GetType(), "OpenCRReport",
                                            "<script>window.open(\"" + String.Format("ReportShow.Aspx?reportType={0}",
                                                                            (int)ReportManager.ReportType.ClientDocuments) + "\")</script>");
    }
    #endregion

    #region AJAX web service methods

    [WebMethod]
    [ScriptMethod]
    public static string[] GetParamNames(string prefixText, int count, string contextKey)
    {
        // contextKey must hold just the numeric report id. A non-numeric value makes
        // Convert.ToInt32 throw.
        int reportId = Convert.ToInt32(contextKey);
        System.Data.DataTable dtParameter = SqlDBManager.GetAllBatchParameters(Configuration.CurrentConnectionString, reportId, prefixText);
        List<string> parameterNames = new List<string>();
        foreach (System.Data.DataRow dr in dtParameter.Rows)
            parameterNames.Add(HttpUtility.HtmlEncode(Convert.ToString(dr["Name"])));
        return parameterNames.ToArray();
    }

    [WebMethod]
    [ScriptMethod]
    public static string[] GetParamValues(string prefixText, int count, string contextKey)
    {
        // The two public value methods differ only in whether an "all values" entry comes first.
        return getParamValues(prefixText, count, contextKey, false);
    }

    [WebMethod]
    [ScriptMethod]
    public static string[] GetParamValuesWithAllItem(string prefixText, int count, string contextKey)
    {
        return getParamValues(prefixText, count, contextKey, true);
    }

    private static string[] getParamValues(string prefixText, int count, string contextKey, bool withAllItem)
    {
        List<string> paramNames = new List<string>();
        // Split always returns at least one element, so the check below always passes. For
        // example, "12 Client Name" gives report_id 12 and paramName "Client Name", because the
        // name is cut from the first space and trimmed, which keeps its inner spaces. A key of
        // "12" gives an empty name and an empty result.
        string[] values = contextKey.Split(' ');

        int report_id = -1;
        string paramName = "";

        if (values.Length > 0)
        {
            report_id = Convert.ToInt32(values[0]);
            if (values.Length > 1)
                paramName = contextKey.Substring(contextKey.IndexOf(" ")).Trim();
        }

        // Load eventual Item "All Values"
        if (withAllItem && !String.IsNullOrEmpty(paramName))
        {
            // The thread culture is set before the resource lookup so the entry text is localized.
            Utility.InitializeThreadCulture();
            // Angle brackets become spaces and are then trimmed, so text like "<x>" becomes "x".
            // This entry is added before the database values.
            paramNames.Add(ResourceHelper.LoadResString("ALL_VALUES_ITEM").Replace('<', ' ').Replace('>', ' ').Trim());
        }

        // parameter Type
        if (!String.IsNullOrEmpty(paramName))
        {
            // Values are filtered by parameter name, report id and the typed prefix.
            System.Data.DataTable dtParameterValues = SqlDBManager.GetAllBatchParameterValues(Configuration.CurrentConnectionString, paramName, report_id, prefixText);
            foreach (System.Data.DataRow rowParamValues in dtParameterValues.Rows)
                paramNames.Add(HttpUtility.HtmlEncode(Convert.ToString(rowParamValues["Name"])));
        }
        return paramNames.ToArray();
    }

    #endregion
}
