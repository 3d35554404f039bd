/*
 * Holds the filter choices of a documents report and turns them into one readable line. The full
 * constructor sets every property, while the parameterless one leaves ProjectId at -1 and the rest
 * null or false. GetDescription adds one part per set filter in a fixed order, and append joins
 * the parts.
 */
using System;
using System.Text;

/// <summary>
/// Parameters of the documents and client-documents reports; passed to ReportShow.aspx as XML in
/// the session, like OperatorsReportParameters.
/// </summary>
[Serializable]
public class DocumentsReportParameters
{
    /// <summary>
    /// Goes only between parts, never before the first or after the last.
    /// </summary>
    private const string DescriptionSeparator = ", ";

    public int ProjectId { get; set; }
    public string ProjectName { get; set; }
    /// <summary>
    /// A null date means that bound is unset, and GetDescription then leaves its part out.
    /// </summary>
    public DateTime? DateFrom { get; set; }
    public DateTime? DateTo { get; set; }
    /// <summary>
    /// Paired with SourceImagePathName: the path decides whether the part appears, but the name is
    /// what gets printed. BatchTypeId and BatchTypeName work the same way, and so do
    /// BatchParameterValue and BatchParameterValueName.
    /// </summary>
    public string SourceImagePath { get; set; }
    public string SourceImagePathName { get; set; }
    public string BatchTypeId { get; set; }
    public string BatchTypeName { get; set; }
    public string BatchParameterName { get; set; }
    public string BatchParameterValue { get; set; }
    public string BatchParameterValueName { get; set; }
    public bool IsBatchTypeDetails { get; set; }
    public bool IsDocumentTypeDetails { get; set; }

    public DocumentsReportParameters()
    {
        ProjectId = -1;
    }

    public DocumentsReportParameters(DateTime? dateFrom, DateTime? dateTo, string sourceImagePath, string sourceImagePathName,
        string batchTypeId, string batchTypeName, string batchParameterName, string batchParameterValue,
        string batchParameterValueName, bool isBatchTypeDetails, bool isDocumentTypeDetails, int projectId, string projectName)
    {
        DateFrom = dateFrom;
        DateTo = dateTo;
        SourceImagePath = sourceImagePath;
        SourceImagePathName = sourceImagePathName;
        BatchTypeId = batchTypeId;
        BatchTypeName = batchTypeName;
        BatchParameterName = batchParameterName;
        BatchParameterValue = batchParameterValue;
        BatchParameterValueName = batchParameterValueName;
        IsBatchTypeDetails = isBatchTypeDetails;
        IsDocumentTypeDetails = isDocumentTypeDetails;
        ProjectId = projectId;
        ProjectName = projectName;
    }

    public string GetDescription()
    {
        StringBuilder sb = new StringBuilder();
        // The project part is always added, even when ProjectName is null, so the result is never
        // empty.
        append(sb, ResourceHelper.LoadResString("MSG_LBL_PROJECT") + " " + ProjectName);
        // Example: with DateFrom set and DateTo null, the result is the project part, the
        // separator, and then the start-date text.
        if (DateFrom.HasValue)
            append(sb, string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_START_DATE"), DateFrom.Value.ToShortDateString()));
        if (DateTo.HasValue)
            append(sb, string.Format(ResourceHelper.LoadResString("MSG_REPORT_FILTER_FINISH_DATE"), DateTo.Value.ToShortDateString()));
        if (SourceImagePath != null)
            append(sb, string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_SOURCEIMAGE"), SourceImagePathName));
        if (BatchTypeId != null)
            append(sb, string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_BATCHTYPE"), BatchTypeName));
        // The value is only checked inside this branch, so a value given without a parameter name
        // is dropped.
        if (BatchParameterName != null)
        {
            append(sb, string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_REGPARAMETER"), BatchParameterName));
            if (BatchParameterValue != null)
                append(sb, string.Format("{0} {1}", ResourceHelper.LoadResString("MSG_LBL_VALUE"), BatchParameterValueName));
        }
        if (IsBatchTypeDetails)
            append(sb, ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_BATCHDETAILS_ON"));
        if (IsDocumentTypeDetails)
            append(sb, ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_DOCUMENTTYPEDETAILS_ON"));
        return sb.ToString();
    }

    /// <summary>
    /// Example: the first call on an empty builder adds just the text; a second call adds ", " and
    /// then its text.
    /// </summary>
    private static void append(StringBuilder sb, string text)
    {
        if (sb.Length > 0)
            sb.Append(DescriptionSeparator);
        sb.Append(text);
    }
}
