/*
 * Serializable holder for workstation report filters: project, date range and a task-type detail
 * switch. GetDescription renders the project and the dates as one comma-separated localized line.
 */
using System;
using System.Text;

[Serializable]
public class WorkstationsReportParameters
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
    /// <summary>
    /// On by default; neither this flag nor ProjectId appears in the description.
    /// </summary>
    private bool isTaskTypeDetails = true;

    public bool IsTaskTypeDetails
    {
        get { return isTaskTypeDetails; }
        set { isTaskTypeDetails = value; }
    }

    public WorkstationsReportParameters()
    {
    }
    public WorkstationsReportParameters(DateTime? _dateFrom, DateTime? _dateTo, bool _isTaskTypeDetails, int _projectId, string _projectName)
    {
        dateFrom = _dateFrom;
        dateTo = _dateTo;
        isTaskTypeDetails = _isTaskTypeDetails;
        projectId = _projectId;
        projectName = _projectName;
    }

    public string GetDescription()
    {
        string result = "";

        StringBuilder sb = new StringBuilder();
        //project
        sb.Append(ResourceHelper.LoadResString("MSG_LBL_PROJECT"));
        // The name follows the label with no space between them, unlike in the operators report.
        sb.Append(projectName);
        addSeparatorIfNeed(sb);
        //from
        if (dateFrom.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), dateFrom.Value.ToShortDateString()));
        addSeparatorIfNeed(sb);
        //to
        if (dateTo.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), dateTo.Value.ToShortDateString()));
                
        result = sb.ToString();

        // No separator is added after the end date, so this trim covers the case where the start
        // date is the last part: with only the start date set, "project P, from A, " becomes
        // "project P, from A".
        if ((result.Length > ", ".Length) && (result.Substring(result.Length - ", ".Length).Equals(", ", StringComparison.InvariantCultureIgnoreCase)))
            result = result.Remove(result.Length - ", ".Length);

        return result;
    }
    /// <summary>
    /// Adds nothing while the builder is empty, so no separator leads the text.
    /// </summary>
    private void addSeparatorIfNeed(StringBuilder sb)
    {
        if (sb.Length > 0) sb.Append(", ");
    }
}
