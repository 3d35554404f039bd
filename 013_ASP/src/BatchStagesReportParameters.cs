/*
 * Serializable holder for the filter settings of a batch stages report: a date range, an optional
 * batch type given by id and name, and two detail switches. GetDescription turns the options that
 * are set into one comma-separated line of localized text.
 */
using System;
using System.Text;

[Serializable]
public class BatchStagesReportParameters
{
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
    private string batchTypeId = null;

    public string BatchTypeId
    {
        get { return batchTypeId; }
        set { batchTypeId = value; }
    }
    private string batchTypeName = null;

    public string BatchTypeName
    {
        get { return batchTypeName; }
        set { batchTypeName = value; }
    }
    private bool isStageDetails = false;

    public bool IsStageDetails
    {
        get { return isStageDetails; }
        set { isStageDetails = value; }
    }
    private bool isDocumentTypeDetails = false;

    public bool IsDocumentTypeDetails
    {
        get { return isDocumentTypeDetails; }
        set { isDocumentTypeDetails = value; }
    }
    
    public BatchStagesReportParameters()
    {
    }
    public BatchStagesReportParameters(DateTime? _dateFrom, DateTime? _dateTo, string _batchTypeId, string _batchTypeName, bool _isDocumentTypeDetails, bool _isStageDetails)
    {
        dateFrom = _dateFrom;
        dateTo = _dateTo;
        batchTypeId = _batchTypeId;
        batchTypeName = _batchTypeName;
        isDocumentTypeDetails = _isDocumentTypeDetails;
        isStageDetails = _isStageDetails;
    }

    /// <summary>
    /// Appends each option that is present and then calls addSeparatorIfNeed, so a separator
    /// follows every part once anything has been written. Dates use the current culture's short
    /// date format. The batch type part appears only when BatchTypeId is non-null, and the label
    /// plus the type name follows it.
    /// </summary>
    public string GetDescription()
    {
        string result = "";

        StringBuilder sb = new StringBuilder();
        //from
        if (dateFrom.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), dateFrom.Value.ToShortDateString()));
        addSeparatorIfNeed(sb);
        //to
        if (dateTo.HasValue) sb.Append(string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), dateTo.Value.ToShortDateString()));
        addSeparatorIfNeed(sb);
        //batchType
        if (batchTypeId != null)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_CLIENTIDENTIFICATION_BATCHTYPE"));
            addSeparatorIfNeed(sb);
            sb.Append(string.Format("{0}{1}", ResourceHelper.LoadResString("MSG_LBL_BATCHTYPE"), batchTypeName));
            addSeparatorIfNeed(sb);
        }
        //DocumentTypeDetails
        if (isDocumentTypeDetails)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_DOCUMENTTYPEDETAILS_ON"));
            addSeparatorIfNeed(sb);
        }
        //BatchDetails
        if (isStageDetails)
        {
            sb.Append(ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_BATCHDETAILS_ON"));
            addSeparatorIfNeed(sb);
        }        

        result = sb.ToString();

        // Drops the one separator left after the last part. For example, with only both dates set,
        // "start A, finish B, " becomes "start A, finish B".
        if ((result.Length > ", ".Length) && (result.Substring(result.Length - ", ".Length).Equals(", ", StringComparison.InvariantCultureIgnoreCase)))
            result = result.Remove(result.Length - ", ".Length);

        return result;
    }
    /// <summary>
    /// Adds nothing while the text is empty, so the description never starts with a separator.
    /// </summary>
    private void addSeparatorIfNeed(StringBuilder sb)
    {
        if (sb.Length > 0) sb.Append(", ");
    }
}
