/*
 * Serializable holder for the filters of an operators report: project, date range, operator, stage
 * and two detail switches, with ids kept alongside the display names. GetDescription renders them
 * as one comma-separated line of localized text and trims the separator after the last part, in
 * the same way as the other report parameter classes.
 */
using System;
using System.Text;

[Serializable]
public class OperatorsReportParameters
{
    /// <summary>
    /// Used both to join the parts and to find the trailing one to remove, so changing it keeps the
    /// two in step.
    /// </summary>
    private const string DescriptionSeparator = ", ";

    /// <summary>
    /// -1 is the default project id; the description shows only ProjectName.
    /// </summary>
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
    /// User and stage ids are strings that default to "-1"; like the project, only their names
    /// reach the description.
    /// </summary>
    private string userId = "-1";

    public string UserId
    {
        get { return userId; }
        set { userId = value; }
    }
    private string userName = "";

    public string UserName
    {
        get { return userName; }
        set { userName = value; }
    }
    private string stageType = "-1";

    public string StageType
    {
        get { return stageType; }
        set { stageType = value; }
    }
    private string stageName = "";

    public string StageName
    {
        get { return stageName; }
        set { stageName = value; }
    }
    private bool isDetails = false;

    public bool IsDetails
    {
        get { return isDetails; }
        set { isDetails = value; }
    }
    private bool isErrorsDetails = false;

    public bool IsErrorsDetails
    {
        get { return isErrorsDetails; }
        set { isErrorsDetails = value; }
    }

    public OperatorsReportParameters()
    {
    }
    public OperatorsReportParameters(DateTime? _dateFrom, DateTime? _dateTo, string _userId, string _userName, string _stageType, string _stageName, bool _isDetails, bool _isErrorsDetails, int _projectId, string _projectName)
    {
        dateFrom = _dateFrom;
        dateTo = _dateTo;
        userId = _userId;
        userName = _userName;
        stageType = _stageType;
        stageName = _stageName;
        isDetails = _isDetails;
        isErrorsDetails = _isErrorsDetails;
        projectId = _projectId;
        projectName = _projectName;
    }

    /// <summary>
    /// Project, operator and stage are always written, even with their default empty names, so the
    /// text never starts empty. Dates and the two detail switches appear only when set, and a
    /// separator follows each part.
    /// </summary>
    public string GetDescription()
    {
        string result = "";

        StringBuilder sb = new StringBuilder();
        //project
        sb.Append(ResourceHelper.LoadResString("MSG_LBL_PROJECT"));
        sb.Append(" ");
        sb.Append(projectName);
        addSeparatorIfNeed(sb);
        //from
        if (dateFrom.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), dateFrom.Value.ToShortDateString()));
        addSeparatorIfNeed(sb);
        //to
        if (dateTo.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), dateTo.Value.ToShortDateString()));
        addSeparatorIfNeed(sb);
        //operator
        sb.Append(string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_OPERATOR"), userName));
        addSeparatorIfNeed(sb);
        //stage
        sb.Append(string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_STAGE"), stageName));
        addSeparatorIfNeed(sb);
        //BatchDetails
        if (isDetails)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_BATCHDETAILS_ON"));
            addSeparatorIfNeed(sb);
        }
        //CorrectedErrorsReport
        if (isErrorsDetails)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_CORRECTEDERRORSREPORT_ON"));
            addSeparatorIfNeed(sb);
        }

        result = sb.ToString();

        // Removes the one trailing separator. For example, with both dates set and no switches on,
        // "project P, from A, to B, operator U, stage S, " ends at "stage S".
        if ((result.Length > DescriptionSeparator.Length) && (result.Substring(result.Length - DescriptionSeparator.Length).Equals(DescriptionSeparator, StringComparison.InvariantCultureIgnoreCase)))
            result = result.Remove(result.Length - DescriptionSeparator.Length);

        return result;
    }
    /// <summary>
    /// Adds nothing while the builder is empty.
    /// </summary>
    private void addSeparatorIfNeed(StringBuilder sb)
    {
        if (sb.Length > 0) sb.Append(DescriptionSeparator);
    }
}
