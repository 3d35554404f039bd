/*
 * Gives autocomplete suggestions for batch parameter names and values. Each web method asks
 * SqlDBManager for matching rows on the current connection and keeps the "Name" column, up to the
 * requested count. For names the whole context key is the project id; for values the key is split
 * into a project id and a parameter name. A key that does not parse as a number gives project id
 * -1.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Web.Script.Services;
using System.Web.Services;

/// <summary>
/// Script service of BatchZoneServices.asmx: the suggestions of the client-identifier selector
/// (ClientIdentifierSelectorAjax) for batch parameter names and their values. The context key is
/// "projectId" for names and "projectId parameterName" for values.
/// </summary>
[WebService(Namespace = "http://tempuri.org/")]
[WebServiceBinding(ConformsTo = WsiProfiles.BasicProfile1_1)]
[ScriptService]
public class BatchZoneServices : WebService
{
    [WebMethod(EnableSession = true)]
    public string[] GetParamNames(string prefixText, int count, string contextKey)
    {
        int projectId = parseProjectId(contextKey);
        DataTable names = SqlDBManager.GetAllBatchParameters(Configuration.CurrentConnectionString, projectId, prefixText ?? string.Empty);
        return toList(names, count);
    }

    [WebMethod(EnableSession = true)]
    public string[] GetParamValues(string prefixText, int count, string contextKey)
    {
        return getValues(prefixText, count, contextKey);
    }

    /// <summary>
    /// The values with the "all values" entry first.
    /// </summary>
    [WebMethod(EnableSession = true)]
    public string[] GetParamValuesWithAllItem(string prefixText, int count, string contextKey)
    {
        List<string> values = new List<string>();
        // Angle brackets in the resource text become spaces and are trimmed, so "<All>" turns into
        // "All". This entry is added on top of the count values, so the list can hold count + 1
        // items.
        values.Add(ResourceHelper.LoadResString("ALL_VALUES_ITEM").Replace('<', ' ').Replace('>', ' ').Trim());
        values.AddRange(getValues(prefixText, count, contextKey));
        return values.ToArray();
    }

    private static string[] getValues(string prefixText, int count, string contextKey)
    {
        string key = contextKey ?? string.Empty;
        // Only the first space splits the key: "12 Invoice Type" gives project 12 and name
        // "Invoice Type". With no space, the whole key is the id and the name is empty.
        int space = key.IndexOf(' ');
        int projectId = parseProjectId(space < 0 ? key : key.Substring(0, space));
        string parameterName = space < 0 ? string.Empty : key.Substring(space + 1);
        DataTable values = SqlDBManager.GetAllBatchParameterValues(Configuration.CurrentConnectionString, parameterName, projectId, prefixText ?? string.Empty);
        return toList(values, count);
    }

    private static int parseProjectId(string text)
    {
        int projectId;
        // Null, empty or non-numeric text falls back to -1.
        return int.TryParse(text, out projectId) ? projectId : -1;
    }

    private static string[] toList(DataTable table, int count)
    {
        List<string> result = new List<string>();
        foreach (DataRow row in table.Rows)
        {
            // A count of zero or less returns every row; a count of 10 stops after ten names.
            if (count > 0 && result.Count >= count)
                break;
            result.Add(Convert.ToString(row["Name"]));
        }
        return result.ToArray();
    }
}
