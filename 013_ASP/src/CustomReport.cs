/*
 * Holds the serializable description of one custom report: its type, name, description, file
 * names, stored procedure or SQL text and its parameter list, exposed as get/set properties over
 * backing fields.
 */
using System;
using System.Collections.Generic;

/// <summary>
/// Binary serialization of this class succeeds only if every field, including each parameter object
/// in the list, is serializable too.
/// </summary>
[Serializable]
public class CustomReport
{
    private CustomReportType type;
    public CustomReportType Type
    {
        get
        {
            return type;
        }
        set
        {
            type = value;
        }
    }

    
    /// <summary>
    /// String fields start as empty strings, so a default-constructed report has no null text
    /// properties until a caller assigns null.
    /// </summary>
    private string name = "";
    public string Name
    {
        get
        {
            return name;
        }
        set
        {
            name = value;
        }
    }
    

    private string fileDefinitionName = "";
    public string FileDefinitionName
    {
        get
        {
            return fileDefinitionName;
        }
        set
        {
            fileDefinitionName = value;
        }
    }

    private string description = "";
    public string Description
    {
        get
        {
            return description;
        }
        set
        {
            description = value;
        }
    }

    private string crystalReportFileName = "";
    public string CrystalReportFileName
    {
        get
        {
            return crystalReportFileName;
        }
        set
        {
            crystalReportFileName = value;
        }
    }

    private string storedProcedureName = "";
    public string StoredProcedureName
    {
        get
        {
            return storedProcedureName;
        }
        set
        {
            storedProcedureName = value;
        }
    }

    private string sQLText = "";

    public string SQLText
    {
        get
        {
            return sQLText;
        }
        set
        {
            sQLText = value;
        }
    }

    /// <summary>
    /// The list starts empty. The setter stores the caller's list itself, so later changes through
    /// either reference are seen by both.
    /// </summary>
    private List<CustomReportParameterBase> parameters = new List<CustomReportParameterBase>();
    public List<CustomReportParameterBase> Parameters
    {
        get
        {
            return parameters;
        }
        set
        {
            parameters = value;
        }
    }

    public CustomReport()
    {
    }

    /// <summary>
    /// Sets only the name and type; other fields keep their empty defaults.
    /// </summary>
    public CustomReport(string _name, CustomReportType _type)
    {
        this.name = _name;
        this.type = _type;
    }
}
