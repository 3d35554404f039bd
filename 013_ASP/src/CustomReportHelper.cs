/*
 * Loads custom report definitions from the XML files in the application's CustomReports folder,
 * mapped through the supplied HttpServerUtility. GetCustomReportNameList and GetCustomReportName
 * read only the name attribute of the customreport element. GetCustomReportList and
 * GetCustomReport build a full CustomReport through createReportDefinition. That method walks one
 * forward-only XmlTextReader and passes it to helper methods, which consume the parameters and
 * sqltext elements up to their closing tags, so the outer loop carries on after them. Element and
 * attribute names are matched without regard to case, and each check is made through
 * Utility.Assert with a resource message key.
 */
using System;
using System.Linq;
using System.Web;
using System.Xml;
using System.IO;
using System.Collections.Generic;
using System.Web.UI.WebControls;
using System.Diagnostics;
using System.Web.Configuration;

public static class CustomReportHelper
{
    /// <summary>
    /// Relative folder name, turned into a physical path by server.MapPath on every call; only
    /// files matching CustomReportFileMask inside it are listed.
    /// </summary>
    private const string CustomReportFolder = "CustomReports";
    private const string CustomReportFileMask = "*.xml";
    private const string CustomReportNode = "customreport";
    private const string CustomReportNameAttribute = "name";
    private const string CustomReportTypeAttribute = "type";
    private const string CustomReportDescriptionAttribute = "description";

    private const string CrystalReportFileNode = "crystalreportfile";
    private const string CrystalReportFileNameFileAttribute = "filename";

    private const string StoredProcedureNode = "storedprocedure";
    private const string StoredProcedureNameAttribute = "name";

    private const string SQLTextTag = "sqltext";

    private const string ParametersNode = "parameters";
    private const string ParameterNode = "parameter";
    private const string ParameterNameAttribute = "name";
    private const string ParameterTypeAttribute = "type";
    private const string ParameterPromptAttribute = "prompt";
    private const string ParameterDefaultAttribute = "default";

    private const string PossibleValueListNode = "possiblevaluelist";
    private const string PossibleValueListItemNode = "possiblevaluelistitem";
    private const string PossibleValueListItemDisplayValueAttribute = "displayvalue";
    private const string PossibleValueListItemValueAttribute = "value";

    /// <summary>
    /// Get custom report info about custom report defined in file.
    /// </summary>
    /// <param name="server">Web server</param>
    /// <returns>Custom report info</returns>
    public static Dictionary<string, string> GetCustomReportNameList(HttpServerUtility server)
    {
        var res = new Dictionary<string, string>();

        // A missing folder or a folder with no XML files is not an error: the method then returns
        // an empty dictionary.
        string path = server.MapPath(CustomReportFolder);

        if (Directory.Exists(path))
        {
            var xmlFileList = Directory.GetFiles(path, CustomReportFileMask);

            if (xmlFileList.Length > 0)
            {
                foreach (var xmlFileName in xmlFileList)
                {
                    try
                    {
                        // Only the bare file name is passed, because GetCustomReportName joins it
                        // onto the mapped folder again.
                        var name = GetCustomReportName(server, Path.GetFileName(xmlFileName));
                        // Files whose customreport element has no name, or an empty one, are left
                        // out of the result rather than reported.
                        if (! string.IsNullOrEmpty(name))
                        {
                            // The key is the file name without its directory, for example
                            // "sales.xml", and the value is the report name read from inside it.
                            // File names are unique within one folder, so Add does not meet a
                            // duplicate key here.
                            res.Add(Path.GetFileName(xmlFileName), name);
                        }
                    }
                    catch(Exception e)
                    {
                        // Any failure on one file is written to the Windows event log as an error
                        // and that file is skipped, so one bad definition does not empty the whole
                        // list.
                        EventLog.WriteEntry(ResourceHelper.LoadResString("MONITORING_STATION_HEADER"), string.Format("{0} {1}:{2}", ResourceHelper.LoadResString("MSG_ERR_READ_CUSTOM_REPORT_XML_FILE"), xmlFileName, e.Message), EventLogEntryType.Error);
                    }
                }
            }
        }
        return res;
    }

    /// <summary>
    /// Get custom report name
    /// </summary>
    /// <param name="server">Web server</param>
    /// <param name="fileName">Definition file name</param>
    /// <returns>Custom report name</returns>
    public static string GetCustomReportName(HttpServerUtility server, string fileName)
    {
            // The file name is joined to the mapped folder with a backslash, so a value such as
            // "sales.xml" becomes "<mapped CustomReports folder>\sales.xml".
            string definitionFile = string.Format("{0}\\{1}", server.MapPath(CustomReportFolder), fileName);
            Utility.Assert(File.Exists(definitionFile), "MSG_ERR_FILE_NO_FOUND");

            // Reads only the report name, not the full definition, so this stays cheaper than
            // GetCustomReport.
            return readReportName(definitionFile);
}

    /// <summary>
    /// Get custom report list
    /// </summary>
    /// <param name="server">Web server</param>
    /// <returns>List of custom report</returns>
    public static CustomReport[] GetCustomReportList(HttpServerUtility server)
    {
        var res = new List<CustomReport>();
        string path = server.MapPath(CustomReportFolder);

        if (Directory.Exists(path))
        {
            // Unlike GetCustomReportNameList, there is no try/catch here, so an exception from any
            // one file passes straight to the caller.
            var xmlFileList = Directory.GetFiles(path, CustomReportFileMask);

            if (xmlFileList.Length > 0)
            {
                foreach (var xmlFileName in xmlFileList)
                {
                    res.Add(createReportDefinition(xmlFileName));
                }
            }
        }

        return res.ToArray();
    }

    /// <summary>
    /// Get custom report.
    /// </summary>
    /// <param name="server">Web server</param>
    /// <param name="fileName">Custom report name</param>
    /// <returns>Custom report</returns>
    public static CustomReport GetCustomReport(HttpServerUtility server, string fileName)
    {
        CustomReport res = null;
        // Builds the path the same way as GetCustomReportName; the file name is expected to be one
        // of the keys returned by GetCustomReportNameList.
        string definitionFile = string.Format("{0}\\{1}", server.MapPath(CustomReportFolder), fileName);

        Utility.Assert(File.Exists(definitionFile), "MSG_ERR_FILE_NO_FOUND");

        res = createReportDefinition(definitionFile);

        return res;
    }

    /// <summary>
    /// Returns the value of the name attribute on the first customreport element, or an empty
    /// string when none is found before that element closes.
    /// </summary>
    private static string readReportName(string fileName)
    {
        string res = "";

        Utility.Assert(File.Exists(fileName), "MSG_ERR_FILE_NO_FOUND");
        XmlTextReader reader = new XmlTextReader(fileName);
        // A null resolver stops the reader from fetching external DTDs or entities that a
        // definition file refers to.
        reader.XmlResolver = null;

        try
        {
            // The loop ends as soon as a non-empty name has been read, so the rest of the file is
            // never parsed.
            while (reader.Read() && string.IsNullOrEmpty(res))
            {
                string eName = reader.Name;

                if (reader.NodeType == XmlNodeType.Element && eName.Equals(CustomReportNode, StringComparison.InvariantCultureIgnoreCase))
                {
                    if (reader.HasAttributes)
                    {
                        // MoveToNextAttribute leaves the reader on an attribute; the next Read
                        // moves on from there to the following node.
                        while (reader.MoveToNextAttribute())
                        {
                            if (reader.Name.Equals(CustomReportNameAttribute, StringComparison.InvariantCultureIgnoreCase))
                            {
                                res = reader.Value;
                                break;
                            }
                        }
                    }
                }

                // The closing customreport tag ends the scan even when no name was found, and the
                // method then returns an empty string.
                if (reader.NodeType == XmlNodeType.EndElement && eName.Equals(CustomReportNode, StringComparison.InvariantCultureIgnoreCase))
                {
                    break;
                }
            }
        }
        finally
        {
            reader.Close();
        }

        return res;
    }

    /// <summary>
    /// Create report defintion from xml file. 
    /// </summary>
    /// <param name="fileName">XML file defintion name</param>
    /// <returns>Custom report.</returns>
    private static CustomReport createReportDefinition(string fileName)
    {
        Utility.Assert(File.Exists(fileName), "MSG_ERR_FILE_NO_FOUND");
        CustomReport rep = null;
        XmlTextReader reader = new XmlTextReader(fileName);
        // Set for the same reason as in readReportName: external DTDs and entities are not
        // fetched.
        reader.XmlResolver = null;

        try
        {
            while (reader.Read())
            {
                string eName = reader.Name;
                switch (reader.NodeType)
                {
                    case XmlNodeType.Element:
                        // The five name checks are separate if statements, not else-if, but an
                        // element name can match only one of them.
                        if (eName.Equals(CustomReportNode, StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(rep == null, "MSG_ERR_CUSTOM_REPORT_XML_ONLY_ONE_REPORT_DEFINITION_IN_FILE");
                            rep = createReportAndFillCastomReportNodeAttributes(reader);
                            // Only the bare file name is stored, matching the keys produced by
                            // GetCustomReportNameList.
                            rep.FileDefinitionName = Path.GetFileName(fileName);
                        }

                        if (eName.Equals(CrystalReportFileNode, StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(rep != null, "MSG_ERR_CUSTOM_REPORT_XML_ONLY_CUSTOMREPORTELEMENT_IN_ROOT", CustomReportNode);
                            // Reads the filename attribute from the current element; the reader is
                            // left on that element's attributes and the loop reads on from there.
                            fillCrystalReportFileNodeAttributes(rep, reader);
                        }

                        if (eName.Equals(StoredProcedureNode, StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(rep != null, "MSG_ERR_CUSTOM_REPORT_XML_ONLY_CUSTOMREPORTELEMENT_IN_ROOT", CustomReportNode);
                            fillStoredProcedureNodeAttributes(rep, reader);
                        }

                        if (eName.Equals(ParametersNode, StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(rep != null, "MSG_ERR_CUSTOM_REPORT_XML_ONLY_CUSTOMREPORTELEMENT_IN_ROOT", CustomReportNode);
                            // fillParameters reads forward through the closing parameters tag, so
                            // its parameter and list children never reach this switch.
                            fillParameters(rep, reader);
                        }

                        if (eName.Equals(SQLTextTag, StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(rep != null, "MSG_ERR_CUSTOM_REPORT_XML_ONLY_CUSTOMREPORTELEMENT_IN_ROOT", CustomReportNode);
                            // readSQLText reads forward through the closing sqltext tag and
                            // returns its text.
                            rep.SQLText = readSQLText(reader);
                        }
                        break;
                    case XmlNodeType.EndElement:
                        break;
                }
            }

            chkSemantic(rep);
        }
        finally
        {
            reader.Close();
        }

        return rep;
    }

    private static void chkSemantic(CustomReport rep)
    {
        switch (rep.Type)
        {
            case CustomReportType.CrystalReportQuery:
                break;
            case CustomReportType.DataSetReport:
                break;
        }
    }

    /// <summary>
    /// Stores the name attribute of a storedprocedure element; an empty or missing name fails the
    /// check that follows the loop.
    /// </summary>
    private static void fillStoredProcedureNodeAttributes(CustomReport rep, XmlTextReader reader)
    {
        string name = "";

        // When an attribute appears more than once, the last value read wins.
        while (reader.MoveToNextAttribute())
        {
            if (reader.Name.Equals(StoredProcedureNameAttribute, StringComparison.InvariantCultureIgnoreCase))
            {
                name = reader.Value;
            }
        }

        Utility.Assert(!string.IsNullOrEmpty(name), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", StoredProcedureNameAttribute, StoredProcedureNode);

        rep.StoredProcedureName = name;
    }

    /// <summary>
    /// Stores the filename attribute of a crystalreportfile element in the same way as
    /// fillStoredProcedureNodeAttributes.
    /// </summary>
    private static void fillCrystalReportFileNodeAttributes(CustomReport rep, XmlTextReader reader)
    {
        string fileName = "";

        while (reader.MoveToNextAttribute())
        {
            if (reader.Name.Equals(CrystalReportFileNameFileAttribute, StringComparison.InvariantCultureIgnoreCase))
            {
                fileName = reader.Value;
            }
        }

        Utility.Assert(!string.IsNullOrEmpty(fileName), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", CrystalReportFileNameFileAttribute, CrystalReportFileNode);

        rep.CrystalReportFileName = fileName;
    }

    /// <summary>
    /// Builds the CustomReport from the name, type and description attributes of the customreport
    /// element. Name and type are required; description is optional and stays an empty string when
    /// absent.
    /// </summary>
    private static CustomReport createReportAndFillCastomReportNodeAttributes(XmlTextReader reader)
    {
        string name = "";
        string type = "";
        string description = "";

        while (reader.MoveToNextAttribute())
        {
            if (reader.Name.Equals(CustomReportNameAttribute, StringComparison.InvariantCultureIgnoreCase))
            {
                name = reader.Value;
                // Catches a name attribute present but empty; the check after the loop also
                // catches one that is missing.
                Utility.Assert(!string.IsNullOrEmpty(name), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", CustomReportNameAttribute, CustomReportNode);
            }

            if (reader.Name.Equals(CustomReportTypeAttribute, StringComparison.InvariantCultureIgnoreCase))
            {
                type = reader.Value;

                // The type must equal the text of one of the two CustomReportType members, in any
                // case, for example "datasetreport".
                if (!type.Equals(CustomReportType.DataSetReport.ToString(), StringComparison.InvariantCultureIgnoreCase) &&
                    !type.Equals(CustomReportType.CrystalReportQuery.ToString(), StringComparison.InvariantCultureIgnoreCase))
                {
                    Utility.Assert(false, "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_TYPE_IS_INVALID", CustomReportTypeAttribute, CustomReportNode);
                }
            }

            if (reader.Name.Equals(CustomReportDescriptionAttribute, StringComparison.InvariantCultureIgnoreCase))
            {
                description = reader.Value;
            }
        }

        Utility.Assert(!string.IsNullOrEmpty(name), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", CustomReportNameAttribute, CustomReportNode);
        Utility.Assert(!string.IsNullOrEmpty(type), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", CustomReportTypeAttribute, CustomReportNode);

        // Any type that passed the checks and is not DataSetReport becomes CrystalReportQuery.
        CustomReportType reportType = CustomReportType.CrystalReportQuery;

        if (type.Equals(CustomReportType.DataSetReport.ToString(), StringComparison.InvariantCultureIgnoreCase))
        {
            reportType = CustomReportType.DataSetReport;
        }

        return new CustomReport(name, reportType) { Description = description };
    }

    /// <summary>
    /// Returns the text of a sqltext element, reading from its start tag up to the first end tag,
    /// where the reader is left. Comments are skipped. When several text or CDATA nodes appear,
    /// only the last one read is kept.
    /// </summary>
    private static string readSQLText(XmlTextReader reader)
    {
        string res = "";

        while (reader.Read())
        {
            switch (reader.NodeType)
            {
                case XmlNodeType.Text:
                case XmlNodeType.CDATA:
                    res = reader.Value;
                    break;
                case XmlNodeType.Comment:
                    break;
                case XmlNodeType.EndElement:
                    // Any end tag stops the read, which here is normally the closing sqltext tag.
                    return res;
            }
        }

        // Reached only when the document ends before the sqltext element is closed.
        Utility.Assert(false, "MSG_ERR_CUSTOM_REPORT_XML_ELEMENT_NO_CLOSED", SQLTextTag);

        return res;
    }

    /// <summary>
    /// Reads parameter children up to the closing parameters tag. Each parameter is checked, added
    /// to rep.Parameters, and may carry a possiblevaluelist that is attached to the parameter added
    /// last.
    /// </summary>
    private static void fillParameters(CustomReport rep, XmlTextReader reader)
    {
        // True between a parameter start tag and its end tag; it is used to allow
        // possiblevaluelist only inside a parameter.
        bool isParameter = false;

        while (reader.Read())
        {
            string eName = reader.Name;
            switch (reader.NodeType)
            {
                case XmlNodeType.Element:
                    if (eName.Equals(ParameterNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        isParameter = true;

                        string name = "";
                        string type = "";
                        string prompt = "";
                        string defaultValue = "";

                        if (reader.HasAttributes)
                        {
                            while (reader.MoveToNextAttribute())
                            {
                                if (reader.Name.Equals(ParameterNameAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    name = reader.Value;
                                }

                                if (reader.Name.Equals(ParameterTypeAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    type = reader.Value;
                                }

                                if (reader.Name.Equals(ParameterPromptAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    prompt = reader.Value;
                                }

                                if (reader.Name.Equals(ParameterDefaultAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    defaultValue = reader.Value;
                                }
                            }
                        }

                        Utility.Assert(!string.IsNullOrEmpty(name), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", ParameterNameAttribute, ParameterNode);
                        Utility.Assert(!string.IsNullOrEmpty(type), "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_IS_EMPTY", ParameterTypeAttribute, ParameterNode);

                        // Accepted types are the names of the three CustomReportParameterType
                        // members, in any case, for example "Int", "date" or "STRING".
                        if (!type.Equals(CustomReportParameterType.Date.ToString(), StringComparison.InvariantCultureIgnoreCase) &&
                            !type.Equals(CustomReportParameterType.Int.ToString(), StringComparison.InvariantCultureIgnoreCase) &&
                            !type.Equals(CustomReportParameterType.String.ToString(), StringComparison.InvariantCultureIgnoreCase))
                        {
                            Utility.Assert(false, "MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_PARAMETERTYPE_IS_INVALID", ParameterTypeAttribute, ParameterNode);
                        }

                        // Parameter names must be unique within one report regardless of case, so
                        // "From" and "from" clash and a FormatException is thrown.
                        if (rep.Parameters.Exists(delegate(CustomReportParameterBase item)
                                                    {
                                                        return item.Name.Equals(name, StringComparison.InvariantCultureIgnoreCase);
                                                    }))
                        {
                            string strError = string.Format(ResourceHelper.LoadResString("MSG_ERR_CUSTOM_REPORT_XML_ATTRIBUTE_PARAMETER_IS_EXISTS"), name);
                            throw new FormatException(strError);
                        }

                        // Prompt and default value stay empty strings when their attributes are
                        // missing.
                        rep.Parameters.Add(createNewParameter(type, name, prompt, defaultValue));
                    }

                    if (eName.Equals(PossibleValueListNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        // A value list is allowed only inside an open parameter element, and it
                        // belongs to the parameter added last.
                        Utility.Assert(rep.Parameters.Count != 0 && isParameter, "MSG_ERR_CUSTOM_REPORT_XML_PVALUELIST_ONLY_INTO_PARAMETER", PossibleValueListItemNode, ParameterNode);

                        // The element type chosen for the value list follows the last parameter's
                        // Type, for example Int reads the list with int conversion checks.
                        CustomReportParameterType tmpType = rep.Parameters[rep.Parameters.Count - 1].Type;

                        switch (tmpType)
                        {
                            case CustomReportParameterType.Int:
                                ((CustomReportParameter<int?>)rep.Parameters[rep.Parameters.Count - 1]).PossibleValueList = readPossibleValueList<int>(reader).ToArray();
                                break;
                            case CustomReportParameterType.String:
                                ((CustomReportParameter<string>)rep.Parameters[rep.Parameters.Count - 1]).PossibleValueList = readPossibleValueList<string>(reader).ToArray();
                                break;
                            case CustomReportParameterType.Date:
                                ((CustomReportParameter<DateTime?>)rep.Parameters[rep.Parameters.Count - 1]).PossibleValueList = readPossibleValueList<DateTime>(reader).ToArray();
                                break;
                        }
                    }
                    break;
                case XmlNodeType.EndElement:
                    // The closing parameters tag returns control to createReportDefinition with
                    // the reader left on that tag.
                    if (eName.Equals(ParametersNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        return;
                    }

                    // Closing a parameter means a later possiblevaluelist outside it will fail the
                    // check above.
                    if (eName.Equals(ParameterNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        isParameter = false;
                    }
                    break;
            }
        }

        // Reached only when the document ends before the parameters element is closed.
        Utility.Assert(false, "MSG_ERR_CUSTOM_REPORT_XML_ELEMENT_NO_CLOSED", ParametersNode);
    }

    /// <summary>
    /// Reads possiblevaluelistitem children up to the closing possiblevaluelist tag. Each item's
    /// value is checked for conversion to T, but it is stored unchanged as a string together with
    /// its display value.
    /// </summary>
    private static List<PossibleValueItem> readPossibleValueList<T>(XmlTextReader reader)
    {
        var res = new List<PossibleValueItem>();

        while (reader.Read())
        {
            string eName = reader.Name;
            switch (reader.NodeType)
            {
                case XmlNodeType.Element:
                    if (eName.Equals(PossibleValueListItemNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        string displayValue = "";
                        string value = "";

                        if (reader.HasAttributes)
                        {
                            while (reader.MoveToNextAttribute())
                            {
                                if (reader.Name.Equals(PossibleValueListItemDisplayValueAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    displayValue = reader.Value;
                                }

                                if (reader.Name.Equals(PossibleValueListItemValueAttribute, StringComparison.InvariantCultureIgnoreCase))
                                {
                                    value = reader.Value;
                                }
                            }
                        }

                        try
                        {
                            // Converting an empty or missing value, for example "", to an int or a
                            // DateTime throws FormatException, so such items fail here.
                            if (typeof(T) == typeof(int))
                            {
                                Convert.ToInt32(value);  // do convertion check
                            }
                            else if (typeof(T) == typeof(DateTime))
                            {
                                Convert.ToDateTime(value); // do convertion check
                            }
                            else if (typeof(T) != typeof(string))
                            {
                                // Only int, DateTime and string are valid for T; this exception is
                                // not a FormatException, so the catch below does not handle it.
                                throw new ApplicationException("Unknown type");
                            }
                        }
                        catch (FormatException e)
                        {
                            // The message names the element, the attribute, the rejected value and
                            // the expected type name, for example the value "abc" with type Int.
                            string strError = string.Format(ResourceHelper.LoadResString("MSG_ERR_CUSTOMREPOTPAGE_PARAMETER_CONVERSION_ERROR"), PossibleValueListItemNode, PossibleValueListItemValueAttribute, value, getCustomReportParameterTypeName<T>());

                            // The message holds text taken from the definition file, so it is HTML
                            // encoded before being thrown, in case a page shows it.
                            strError = HttpUtility.HtmlEncode(strError);

                            throw new FormatException(strError, e);
                        }

                        // The string value is stored, not the converted one, so callers convert it
                        // again when they need the typed value.
                        res.Add(new PossibleValueItem(value, displayValue));
                    }
                    break;
                case XmlNodeType.EndElement:
                    if (reader.Name.Equals(PossibleValueListNode, StringComparison.InvariantCultureIgnoreCase))
                    {
                        return res;
                    }

                    break;
            }
        }

        // Reached when the document ends before the list closes; the items read so far are
        // returned without an error.
        return res;
    }

    /// <summary>
    /// Maps T to the matching CustomReportParameterType name for error messages: int to Int,
    /// DateTime to Date, string to String.
    /// </summary>
    private static string getCustomReportParameterTypeName<T>()
    {
        string typeName = "";

        if (typeof(T) == typeof(int))
        {
            typeName = CustomReportParameterType.Int.ToString();
        }
        else if (typeof(T) == typeof(DateTime))
        {
            typeName = CustomReportParameterType.Date.ToString();
        }
        else if (typeof(T) == typeof(string))
        {
            typeName = CustomReportParameterType.String.ToString();
        }
        else
        {
            throw new ApplicationException("Unknown type");
        }

        return typeName;
    }

    /// <summary>
    /// Creates the generic parameter that fits the type name: Int gives int?, Date gives DateTime?,
    /// and String gives string. The name, prompt and default value are passed through unchanged.
    /// </summary>
    private static CustomReportParameterBase createNewParameter(string nameType, string name, string prompt, string defaultValue)
    {
        CustomReportParameterBase par = null;

        // The upper-cased name is compared with fixed strings, so it matches however the type was
        // written, for example "Date" or "date".
        switch (nameType.ToUpper())
        {
            case "INT":
                par = new CustomReportParameter<int?>(name, prompt, defaultValue);
                break;
            case "DATE":
                par = new CustomReportParameter<DateTime?>(name, prompt, defaultValue);
                break;
            case "STRING":
                par = new CustomReportParameter<string>(name, prompt, defaultValue);
                break;
            default:
                throw new ApplicationException("Unknown type");
        }

        return par;
    }
}
