/*
 * Looks up localized strings from the application's global resource files through
 * HttpContext.GetGlobalResourceObject, mostly in the Resource file. Numeric values become keys by
 * appending the number to a fixed prefix; for example, ROLE_NAME_ plus 3 gives ROLE_NAME_3. When
 * the key is missing, the loaders differ only in their fallback: a caller default, null, the key
 * itself, or a fixed not-found message. Some loaders also escape angle brackets or rewrite
 * DataTable columns in place.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public static class ResourceHelper
{
    /// <summary>
    /// A missing key returns a readable not-found message naming the key and resource file, rather
    /// than null.
    /// </summary>
    public static string LoadResString(string id)
    {
        return loadResString(id, "Resource");
    }
    /// <summary>
    /// Returns null when the key is absent, so callers can detect it.
    /// </summary>
    public static string LoadResStringNullIfNoExists(string id)
    {
        return loadResStringNullIfNoExists(id, "Resource");
    }

    public static string LoadFilterResString(string id)
    {
        return loadResString(id, "FiltersResource");
    }

    /// <summary>
    /// Returns defValue as is; type is not used.
    /// </summary>
    public static string LoadStageName(int type, string defValue)
    {
        return defValue;
    }

    /// <summary>
    /// Looks up STAGE_NAME_ followed by the number, or returns defValue when absent;
    /// LoadStageTypeName builds the same key.
    /// </summary>
    public static string LoadLocalizedStageName(int type, string defValue)
    {
        return getResString("STAGE_NAME_" + type, defValue);
    }

    public static string LoadStageTypeName(int type, string defValue)
    {
        return getResString("STAGE_NAME_" + type, defValue);
    }

    /// <summary>
    /// Overwrites Name in each row with its localized form, falling back to the current Name. A
    /// Type value that does not parse as an int throws.
    /// </summary>
    public static void LocalizeStageTypeTable(DataTable StageType)
    {
        foreach (DataRow row in StageType.Rows)
        {
            row["Name"] = ResourceHelper.LoadStageTypeName(Convert.ToInt32(row["Type"].ToString()), row["Name"].ToString());
        }
        // AcceptChanges marks the rewritten rows as unchanged, so the localization is not seen as
        // a pending edit.
        StageType.AcceptChanges();
    }

    /// <summary>
    /// Same rewrite as LocalizeStageTypeTable, but for the ProcessingStageType and
    /// ProcessingStageTypeName columns.
    /// </summary>
    public static void LocalizeStageTypeColumn(DataTable table)
    {
        foreach (DataRow row in table.Rows)
        { 
            row["ProcessingStageTypeName"] = ResourceHelper.LoadStageTypeName(Convert.ToInt32(row["ProcessingStageType"].ToString()),
                                                                              row["ProcessingStageTypeName"].ToString());
        }
        table.AcceptChanges();
    }

    /// <summary>
    /// Because LoadStageName returns defValue, an empty or null defValue gives the escaped
    /// MSG_EMPTY_PROCESSING_STAGE text.
    /// </summary>
    public static string LoadNonEmptyStageName(int type, string defValue)
    {
        string stageName = LoadStageName(type, defValue);
        if (String.IsNullOrEmpty(stageName))
        {
            return replaceSpecialSymbols(LoadResString("MSG_EMPTY_PROCESSING_STAGE"));
        }

        return stageName;
    }

    public static string LoadRoleName(int type, string defValue)
    {
        string roleName = "ROLE_NAME_" + type;
        string result = getResString(roleName, defValue);
        // When the key is absent and the default is empty, MSG_UNKNOWN_ROLE is formatted with the
        // number, except for type -1, which keeps the empty result.
        if (String.IsNullOrEmpty(result) && type != -1)
        {
            result = String.Format(LoadResString("MSG_UNKNOWN_ROLE"), type);
        }
        return result;
    }

    public static string LoadStationTypeName(int type, string defValue)
    {
        string stationType = "STATION_TYPE_" + type;
        return getResString(stationType, defValue);
    }

    public static string LoadEventName(int type)
    {
        String eventName = "EVENT_TYPE_" + type;
        // Falls back to the key itself, for example EVENT_TYPE_12, so an unknown event still shows
        // text.
        return getResString(eventName, eventName);
    }

    public static string LoadTaskStateName(int state)
    {
        String taskState = "TASK_STATE_" + state;
        return getResString(taskState, String.Empty);
    }
    public static string LoadPriorityName(int priority)
    {
        String priorityName = "PRIORITY_VALUE_" + priority;
        return getResString(priorityName, String.Empty);
    }


    /// <summary>
    /// Возвращает имя типа пакетов. Если имя не задано, то локализованное имя типа по умолчанию.
    /// </summary>
    public static string LoadBatchTypeName(string batchTypeName, bool isReplaceSpecialSymbols)
    {
        // Escaping applies only to the resource default; a supplied batchTypeName is returned
        // unescaped.
        string defaultBatchTypeName = (isReplaceSpecialSymbols)
            ? replaceSpecialSymbols(LoadResString("MSG_DEFAULT_BATCH_TYPE"))
            : LoadResString("MSG_DEFAULT_BATCH_TYPE");

        return string.IsNullOrEmpty(batchTypeName) ? defaultBatchTypeName : batchTypeName;
    }

    public static string LoadBatchTypeName(string batchTypeName)
    {
        return LoadBatchTypeName(batchTypeName, true);
    }

    /// <summary>
    /// Takes the code as text; anything other than "0", "1" or "2", including null, gives an empty
    /// string.
    /// </summary>
    public static string LoadProjectAssociate(string associateType)
    {
        switch (associateType)
        {
            case "0":
                return LoadResString("PROJECT_ASSOCIATE_TYPE_CURRENT");

            case "1":
                return LoadResString("PROJECT_ASSOCIATE_TYPE_NONE");

            case "2":
                return LoadResString("PROJECT_ASSOCIATE_TYPE_BOTH");

            default:
                return string.Empty;
        }
    }

    ///////////////////////////////////////////////////////////////////////////////////
    // Private Methods
    //////////////////////////////////////////////////////////////////////////////////
    private static string loadResString(string id, string resourceName)
    {
        return getResString(id, String.Format("Cannot find string {0} in resource {1}", id, resourceName), resourceName);
    }

    private static string loadResStringNullIfNoExists(string id, string resourceName)
    {
        return getResString(id, null, resourceName);
    }

    private static string getResString(string id, string defValue)
    {
        return getResString(id, defValue, "Resource");
    }

    private static string getResString(string id, string defValue, string resourceName)
    {
        object obj = HttpContext.GetGlobalResourceObject(resourceName, id);
        // A resource object that is present is cast to string, so a non-string resource throws.
        string result = (obj == null) ? defValue : (string)obj;
        return result;
    }

    /// <summary>
    /// Only &lt; and &gt; become entities; ampersands and quotes pass through unchanged, and null
    /// text throws.
    /// </summary>
    private static string replaceSpecialSymbols(string text)
    {
        string result = text.Replace("<", "&lt;");
        result = result.Replace(">", "&gt;");
        return result;
    }
}
