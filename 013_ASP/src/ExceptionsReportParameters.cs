/*
 * Holds the filter settings of an exceptions report (project, date range, senior operator and a
 * document-type-details switch) as plain mutable properties, and turns them into a one-line
 * readable summary. GetDescription reads the current field values, loads localized labels through
 * ResourceHelper, and joins the parts with ", " by way of addSeparatorIfNeed, so the summary
 * reflects whatever was last set through the constructor or the setters.
 */
using System;
using System.Text;
using System.Web;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.Linq;

[Serializable]
public class ExceptionsReportParameters
{
    private int projectId = -1;
    public int ProjectId
    {
        get { return projectId; }
        set { projectId = value; }
    }

    private string projectName = "";
    public string ProjectName
    {
        get { return projectName; }
        set { projectName = value; }
    }

    private DateTime? dateFrom = null;
    public DateTime? DateFrom
    {
        get { return dateFrom; }
        set { dateFrom = value; }
    }

    private DateTime? dateTo = null;
    public DateTime? DateTo
    {
        get { return dateTo; }
        set { dateTo = value; }
    }

    private string seniorOperatorId = "-1";
    public string SeniorOperatorId
    {
        get { return seniorOperatorId; }
        set { seniorOperatorId = value; }
    }

    private string seniorOperatorName = "";
    public string SeniorOperatorName
    {
        get { return seniorOperatorName; }
        set { seniorOperatorName = value; }
    }

    private bool isDocumentTypeDetails = true;
    public bool IsDocumentTypeDetails
    {
        get { return isDocumentTypeDetails; }
        set { isDocumentTypeDetails = value; }
    }

    public ExceptionsReportParameters()
    {
    }
    /// <summary>
    /// Sets every field at once; the arguments come in a different order from the properties, with
    /// the dates and the details flag first and the project last.
    /// </summary>
    public ExceptionsReportParameters(DateTime? _dateFrom, DateTime? _dateTo, bool _isDocumentTypeDetails, string _seniorOperatorId, string _seniorOperatorName, int _projectId, string _projectName)
    {
        this.dateFrom = _dateFrom;
        this.dateTo = _dateTo;
        this.isDocumentTypeDetails = _isDocumentTypeDetails;
        seniorOperatorId = _seniorOperatorId;
        seniorOperatorName = _seniorOperatorName;
        projectId = _projectId;
        projectName = _projectName;
    }

    public string GetDescription()
    {
        string result = "";
        StringBuilder sb = new StringBuilder();
        sb.Append(ResourceHelper.LoadResString("MSG_LBL_PROJECT"));
        sb.Append(" ");
        sb.Append(projectName);
        addSeparatorIfNeed(sb);
        // Each date is formatted with ToShortDateString, so its text follows the current thread
        // culture; a null date adds no text here.
        if (dateFrom.HasValue == true)
        {
            sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), dateFrom.Value.ToShortDateString()));
        }
        addSeparatorIfNeed(sb);
        if (dateTo.HasValue == true)
        {
            sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), dateTo.Value.ToShortDateString()));
        }
        addSeparatorIfNeed(sb);
        sb.Append(string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_EXCEPTIONS_REPORT_LBL_SENIOR_OPERATOR"), seniorOperatorName));
        // The details text is appended straight after the operator name with no separator, and the
        // separator written after it is the one trimmed below.
        if (isDocumentTypeDetails == true)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_EXCEPTIONS_REPORT_DOCTYPEDETAILS_ON"));
            addSeparatorIfNeed(sb);
        }
        result = sb.ToString();
        // Removes a single trailing ", " when the string is longer than it, e.g. "...Operator
        // Y<details>, " becomes "...Operator Y<details>".
        if ((result.Length > ", ".Length) && (result.Substring(result.Length - ", ".Length).Equals(", ", StringComparison.InvariantCultureIgnoreCase)))
        {
            result = result.Remove(result.Length - ", ".Length);
        }
        return result;
    }
    private void addSeparatorIfNeed(StringBuilder sb)
    {
        // Writing no separator into an empty builder keeps the summary from starting with ", ".
        if (sb.Length > 0)
        {
            sb.Append(", ");
        }
    }
}
