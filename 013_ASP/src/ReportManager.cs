/*
 * Builds report viewers for a web page with one of two engines: Crystal Reports, which is driven
 * entirely through reflection, or the Microsoft ReportViewer LocalReport. A constructor picks the
 * engine and loads a definition from the Reports or CustomReports folder. It then fills the report
 * with DataTables from SqlDBManager and rewrites titles and labels from resource strings.
 * Afterwards the caller takes the viewer or document, or exports a PDF. Crystal type and member
 * handles are cached once per application domain in static fields by loadCrystalReports, and every
 * Crystal step reaches the engine through them, so that load must succeed first. Microsoft
 * subreports are fed by a SubreportProcessing handler that finds tables registered on the main
 * report under each subreport's name.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Web;
using System.Text;
using System.Reflection;
using Microsoft.Reporting.WebForms;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using System.Linq;

/// <summary>
/// One instance serves one report. The engine flag, the report type and the viewer and document
/// objects belong to the instance. The Crystal reflection handles, enum values and fallback
/// document are static and are filled once by loadCrystalReports.
/// </summary>
public class ReportManager
{
    /// <summary>
    /// The numeric order matters because the constructors and getReportFilePath accept ranges by
    /// value. Batches (0) through BatchVerificators (13) are the filter-based reports, CustomReport
    /// is 14, and Operators (15) through WorkByHour (27) form the range the parameter constructor
    /// accepts. Undefined (28) is the exclusive upper bound. Inserting or moving a member shifts
    /// every one of these ranges.
    /// </summary>
    public enum ReportType
    {
        
        Batches = 0,
        Tasks,
        Sessions,
        EventLog,
        FullVerificators, // Full reports by operator
        GeneralVerificators,
        FullCorrectors,
        GeneralCorrectors,
        BatchGeneral,
        BatchesByStages,
        ErrorLog,
        BatchDocuments,
        FullScanners,
        BatchVerificators,//Batch reports
        /// <summary>
        /// Value 14: the first constructor's inclusive upper bound, and the only type whose engine
        /// is decided by the stored file's extension instead of the constructor argument.
        /// </summary>
        CustomReport ,
        /// <summary>
        /// Value 15, the lower bound of the parameter-driven range. In this code the Details
        /// members that follow are only used to pick subreport file names; initializeNewReport and
        /// initializeMSReport have no case for them.
        /// </summary>
        Operators,                
        OperatorsDetails,
        Operator,
        OperatorDetails,
        OperatorErrorDetails,
        Documents,
        DocumentsDetails,
        ClientDocuments,
        ClientDocumentsDetails,
        ClientDocumentsDetailsByBatchType,
        Workstations,
        Exceptions,
        WorkByHour, // Processing reports
        Undefined, //SLA Reports
        SLABatchs
    }

    #region Constants Definition

    /// <summary>
    /// Format for the Microsoft report parameters that switch a subreport on or off. For example,
    /// "OperatorDetails" becomes "ShowOperatorDetails". The value set is a bool's ToString, so it
    /// is "True" or "False".
    /// </summary>
    private static string PREFIX_SHOWPARAMETER = "Show{0}";
    /// <summary>
    /// Name under which every main Microsoft data source is registered, and the name
    /// Process_Subreport gives to the table it hands to a subreport.
    /// </summary>
    private static string NAME_REPORT_DATASET = "RepDataSet";

    /// <summary>
    /// Set once by a constructor. The switches that choose file name, title, filter type and data
    /// query all read it.
    /// </summary>
    private ReportManager.ReportType _reportType;

    /// <summary>
    /// Microsoft viewer, created only when the Microsoft engine is in use; on the Crystal path it
    /// stays null.
    /// </summary>
    private ReportViewer _rw;

    /// <summary>
    /// True means Microsoft ReportViewer with .rdlc files; false means Crystal with .rpt files. For
    /// CustomReport the constructor argument is replaced by the result of the file extension check.
    /// </summary>
    private bool _isMSReportViewer;

    
    /// <summary>
    /// Typed as object because Crystal types are only reached through reflection. Set by the custom
    /// Crystal path and the parameter-based Crystal path; the filter-based path leaves it null.
    /// </summary>
    private object _crystalReportViewer;
    /// <summary>
    /// Only the custom Crystal path fills this; it is the document attached to the viewer for
    /// custom reports.
    /// </summary>
    private object _crystalReportSource;
    /// <summary>
    /// Document filled by the filter-based and parameter-based Crystal paths. ShowPrintPreview and
    /// GerReportDocument use it when it is set.
    /// </summary>
    private object _internalReportDocument;

    /// <summary>
    /// Static, so the Crystal load runs once per application domain and every instance shares the
    /// result. It becomes true only after every handle below has been resolved.
    /// </summary>
    private static bool _isLoaded = false;
    private static object _reportDocument;

    /// <summary>
    /// Cached reflection handles into Crystal's ReportDocument, viewer and connection types. They
    /// are resolved once by loadCrystalReports and then invoked on each instance's own document
    /// objects.
    /// </summary>
    private static MethodInfo _loadMethod;
    private static MethodInfo _closeMethod;
    private static MethodInfo _refreshMethod;
    private static MethodInfo _disposeMethod;
    private static MethodInfo _openSubreport;
    private static MethodInfo _setDataSourceMethod;
    private static MethodInfo _exportToResponseMethod;
    private static MethodInfo _refreshReportViewerMethod;
    private static MethodInfo _setConnectionIntegratedSecurityMethod;
    private static MethodInfo _setConnectionMethod;

    private static PropertyInfo _reportNameProperty;
    private static PropertyInfo _crystalReportSourceProperty;
    private static PropertyInfo _crystalReportDocumentProperty;


    /// <summary>
    /// Handles for walking a document's DataSourceConnections by position; setDataSourceConnection
    /// uses them.
    /// </summary>
    private static PropertyInfo _dataSourceConnectionsProperty;
    private static PropertyInfo _dataSourceConnectionItemProperty;
    private static PropertyInfo _dataSourceConnectionCountProperty;

    private static PropertyInfo _subreportsProperty;
    private static PropertyInfo _subreportsCountProperty;

    private static PropertyInfo _repDefinitionProperty;

    /// <summary>
    /// Handles for walking ReportDefinition.Sections, then each section's ReportObjects, then each
    /// object's Kind, Name and Text. Every localization walk and text replacement walk shares them.
    /// </summary>
    private static PropertyInfo _sectionsProperty;
    private static PropertyInfo _integratedSecurityProperty;
    private static PropertyInfo _countProperty;
    private static PropertyInfo _itemProperty;
    private static PropertyInfo _kindProperty;
    private static PropertyInfo _reportObjectsProperty;
    private static PropertyInfo _objectsItemProperty;
    private static PropertyInfo _objectItemByNameProperty;
    private static PropertyInfo _objectsCountProperty;
    private static PropertyInfo _objectKindProperty;
    private static PropertyInfo _nameProperty;
    private static PropertyInfo _textProperty;

    /// <summary>
    /// SummaryInfo.ReportTitle, set by localizeReport and by the single-argument
    /// localizeReportHeader.
    /// </summary>
    private static PropertyInfo _summaryInfoProperty;
    private static PropertyInfo _reportTitleProperty;

    /// <summary>
    /// Values of Crystal's AreaSectionKind stored as int, so a section's Kind read through
    /// reflection can be compared after an int cast without a compile-time reference to Crystal.
    /// </summary>
    private static int _areaPageHeader;
    private static int _areaPageFooter;
    private static int _areaReportHeader;
    private static int _areaReportFooter;

    /// <summary>
    /// ReportObjectKind values stored as int for the same comparison. The text and field-heading
    /// kinds decide which objects get new text.
    /// </summary>
    private static int _reportObjectFieldHeading;
    private static int _reportObjectTextObject;
    private static int _reportObjectSubReport;

    /// <summary>
    /// ExportFormatType member for PDF, read by name at load time and passed to
    /// ExportToHttpResponse by ShowPrintPreview.
    /// </summary>
    private static int _exportFormatPdf;

    #endregion

    /// <summary>
    /// Reports the engine actually in use; for CustomReport this can differ from the value passed
    /// to the constructor.
    /// </summary>
    public bool IsMSReportViewer
    {
        get
        {
            return _isMSReportViewer;
        }
    }

    /// <summary>
    /// Maps a parameter-based report type to its file; types 15 to 27 pass the range check.
    /// WorkByHour passes the check but has no case, so it reaches the default assert. With
    /// IsOnlyName true it returns just the file name, the form passed to OpenSubreport below;
    /// otherwise it returns a physical path under Reports. For example, OperatorDetails with the
    /// Microsoft engine gives "OperatorDetails.rdlc", or MapPath("Reports\\OperatorDetails.rdlc").
    /// </summary>
    private string getReportFilePath(ReportManager.ReportType reportType, bool IsOnlyName)
    {
        Utility.Assert(((int)reportType >= (int)ReportManager.ReportType.Operators && (int)reportType < (int)ReportManager.ReportType.Undefined), "MSG_ERR_INVALID_REPORT_TYPE");
        string reportName = "";
        switch (reportType)
        {
            case ReportManager.ReportType.Operators:
                reportName = "Operators.rpt";
                break;
            case ReportManager.ReportType.OperatorsDetails:
                reportName = "OperatorsDetails.rpt";
                break;
            case ReportManager.ReportType.Operator:
                reportName = "Operator.rpt";
                break;
            case ReportManager.ReportType.OperatorDetails:
                reportName = "OperatorDetails.rpt";
                break;
            case ReportManager.ReportType.OperatorErrorDetails:
                reportName = "OperatorErrorDetails.rpt";
                break;
            case ReportManager.ReportType.Documents:
                reportName = "Documents.rpt";
                break;
            case ReportManager.ReportType.DocumentsDetails:
                reportName = "DocumentsDetails.rpt";
                break;
            case ReportManager.ReportType.ClientDocuments:
                reportName = "ClientDocuments.rpt";
                break;
            case ReportManager.ReportType.ClientDocumentsDetails:
                reportName = "ClientDocumentsDetails.rpt";
                break;
            case ReportManager.ReportType.ClientDocumentsDetailsByBatchType:
                reportName = "ClientDocumentsDetailsByBatchType.rpt";
                break;
            case ReportManager.ReportType.Workstations:
                reportName = "Workstations.rpt";
                break;
            case ReportManager.ReportType.Exceptions:
                reportName = "Exceptions.rpt";
                break;
            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                break;
        }
        if (IsOnlyName)
        {
            // One name table serves both engines: only the extension is swapped, from .rpt to
            // .rdlc.
            return (_isMSReportViewer) ? reportName.Replace(".rpt", ".rdlc") : reportName;
        }
        else
        {
            // The path given to MapPath is relative, so it resolves against the folder of the page
            // handling the current request.
            return HttpContext.Current.Server.MapPath(string.Format("{0}\\{1}", "Reports", (_isMSReportViewer) ? reportName.Replace(".rpt", ".rdlc") : reportName));
        }
    }

    
    /// <summary>
    /// Filter-based constructor for types 0 to 14. It settles the engine first, then either loads
    /// the Crystal reflection handles and builds a document, or creates a Microsoft viewer and
    /// fills it. useTemporaryFilter is handed, with the current filter id, to FilterHelper.
    /// </summary>
    public ReportManager(ReportManager.ReportType reportType, bool useTemporaryFilter, bool isMSReportViewer)
    {
        Utility.Assert((reportType >= 0 && reportType <= ReportManager.ReportType.CustomReport), "MSG_ERR_INVALID_REPORT_TYPE");
        _isMSReportViewer = isMSReportViewer;

        _reportType = reportType;
        if (reportType == ReportManager.ReportType.CustomReport)
        {
            // The custom report's file extension overrides the argument. A stored name ending in
            // .rdl or .rdlc selects Microsoft; any other extension selects Crystal.
            _isMSReportViewer = isCustomReportMSFormatFromFileExtension();
        }
        

        if (!_isMSReportViewer)
        {
            // Must run before any initializer, because they all invoke the static handles it
            // fills.
            loadCrystalReports();

            if (reportType == ReportManager.ReportType.CustomReport)
            {
                initializeCustomReport();
            }
            else if ((int)reportType <= (int)ReportManager.ReportType.BatchVerificators)
            {
                // Types 0 to 13 are filter-based. Because the assert caps the type at
                // CustomReport, every non-custom Crystal type reaches this branch.
                initializeReport(useTemporaryFilter);
            }
        }
        else
        {
            // The viewer has to exist first, because both initializers load the definition and
            // data sources into its LocalReport.
            this._rw = createMSReportViewer();
            if (reportType == ReportManager.ReportType.CustomReport)
            {
                initializeCustomReport();
            }
            else
            {
                // Loads the .rdlc with its title and filter description, then binds the filtered
                // table as RepDataSet.
                initializeMSReport(useTemporaryFilter);
            }
        }
    }

    /// <summary>
    /// Parameter-driven constructor for Operators through WorkByHour. reportParameters is an XML
    /// string that each type-specific initializer deserializes into its own parameter class.
    /// CustomReport lies outside the accepted range, and the engine argument is used as given.
    /// </summary>
    public ReportManager(ReportManager.ReportType reportType, string reportParameters, bool isMSReportViewer)
    {
        Utility.Assert((reportType >= ReportManager.ReportType.Operators && reportType < ReportManager.ReportType.Undefined), "MSG_ERR_INVALID_REPORT_TYPE");
        _isMSReportViewer = isMSReportViewer;

        _reportType = reportType;
        if (!_isMSReportViewer)
        {
            loadCrystalReports();

            // Creates the viewer and document, lets the type-specific initializer fill the
            // document, then attaches it to the viewer.
            initializeNewReport(reportType, reportParameters);
        }
        else
        {
            this._rw = createMSReportViewer();

            // Dispatches on _reportType to the Microsoft initializer for the six supported types.
            initializeMSReport(reportParameters);
        }
    }

    /// <summary>
    /// Writes this report's document as PDF straight into the response; it needs a prior Crystal load.
    /// </summary>
    public void ShowPrintPreview(HttpResponse response)
    {
        Utility.Assert(_isLoaded, "MSG_ERR_CRYSTAL_REPORT_NOT_LOADED");
        // Falls back to the shared static document when this instance holds no internal document;
        // that happens for custom Crystal reports and for the Microsoft engine. The trailing false
        // and "" fill the bool and string parameters of the overload bound in loadCrystalReports.
        _exportToResponseMethod.Invoke(_internalReportDocument ?? _reportDocument, new object[] { _exportFormatPdf, response, false, "" });
    }

    /// <summary>
    /// Builds a Crystal document for filter-based types. It loads the .rpt from Reports and reads
    /// the current saved filter for the type's FilterType. It then queries and localizes the
    /// matching table, binds it, and finally translates headers and writes the filter description.
    /// No viewer is created on this path.
    /// </summary>
    private void initializeReport(bool useTemporaryFilter)
    {
        Utility.Assert(_isLoaded, "MSG_ERR_CRYSTAL_REPORT_NOT_LOADED");

        // getReportFileName covers only types 0 to 13, which is exactly the set that reaches this
        // method.
        string currentPath = HttpContext.Current.Server.MapPath("Reports\\" + getReportFileName());

        // The engine assembly is located by partial name again so that each instance gets its own
        // fresh ReportDocument.
        Assembly crsAssembly = Assembly.LoadWithPartialName("CrystalDecisions.CrystalReports.Engine");
        _internalReportDocument = crsAssembly.CreateInstance("CrystalDecisions.CrystalReports.Engine.ReportDocument");

        // Load must come before SetDataSource and the section walks, because they work on the
        // loaded definition.
        _loadMethod.Invoke(_internalReportDocument, new object[] { currentPath });

        // The FilterType picks which saved filter Configuration returns. FilterHelper then
        // supplies both the query values and the human-readable description.
        SqlDBManager.FilterType filterType = getFilterType();
        int currentFilterId = Configuration.GetCurrentFilterId(filterType);
        FilterHelper filterHelper = new FilterHelper(currentFilterId, useTemporaryFilter, filterType);

        // getReportDataSource switches on _reportType and returns null for a type with no case.
        // The table is bound through the SetDataSource(DataTable) overload cached at load time.
        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { getReportDataSource(filterHelper) });

        // Runs after binding and overwrites header texts on this document only; subreports are not
        // walked here.
        localizeReportHeader(filterHelper.GetFilterDescription());
    }

    /// <summary>
    /// Reads the selected custom report from session state, where it is stored as XML, and decides
    /// the engine from the extension of its stored file name. .rdlc or .rdl in any letter case
    /// means Microsoft: "Summary.RDL" gives true and "Summary.rpt" gives false. An empty session
    /// value fails the session-expired assert before anything is parsed.
    /// </summary>
    public bool isCustomReportMSFormatFromFileExtension()
    {
        string serializedReport = Configuration.GetSessionValue("SelectedCustomReport");
        Utility.Assert((!string.IsNullOrEmpty(serializedReport)), "MSG_ERR_SESSION_TIME_EXPIRE");

        CustomReport currentReport = Utility.XmlStringToObject<CustomReport>(serializedReport);

        string currentPath = HttpContext.Current.Server.MapPath(string.Format("{0}\\{1}", "CustomReports", currentReport.CrystalReportFileName));
        string customReportFileExtension = System.IO.Path.GetExtension(currentReport.CrystalReportFileName);

        // Both comparisons ignore case and culture, so ".RDLC" and ".Rdl" match as well.
        if ((customReportFileExtension.Equals(".rdlc", StringComparison.InvariantCultureIgnoreCase)) || customReportFileExtension.Equals(".rdl", StringComparison.InvariantCultureIgnoreCase))
        {
            return true;
        }

        return false;
    }

    /// <summary>
    /// Loads the custom report chosen in session from the CustomReports folder. On Microsoft, the
    /// definition is loaded without localization and the custom query's table is added as
    /// RepDataSet. On Crystal, a viewer and a separate source document are created. An ADOQuery
    /// report gets its table pushed in, and any other type has its embedded connections pointed at
    /// the configured server. The source is then attached to the viewer.
    /// </summary>
    private void initializeCustomReport()
    {
        string serializedReport = Configuration.GetSessionValue("SelectedCustomReport");
        Utility.Assert((!string.IsNullOrEmpty(serializedReport)), "MSG_ERR_SESSION_TIME_EXPIRE");

        CustomReport currentReport = Utility.XmlStringToObject<CustomReport>(serializedReport);

        string currentPath = HttpContext.Current.Server.MapPath(string.Format("{0}\\{1}", "CustomReports", currentReport.CrystalReportFileName));

        if (_isMSReportViewer)
        {
            // The empty title and filter have no effect, because loadMSReportDeff skips
            // LocalizeMSReport for CustomReport.
            loadMSReportDeff(_rw.LocalReport, currentPath, "", "");
            // The custom report object itself is passed to SqlDBManager, which builds the table
            // for it.
            DataTable dt = SqlDBManager.GetCustomReportTable(Configuration.CurrentConnectionString, currentReport);
            ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);

            _rw.LocalReport.DataSources.Add(rds);
        }
        else
        {
            Utility.Assert(_isLoaded, "MSG_ERR_CRYSTAL_REPORT_NOT_LOADED");

            Assembly crsAssembly = Assembly.LoadWithPartialName("CrystalDecisions.CrystalReports.Engine");
            Assembly webAssembly = Assembly.LoadWithPartialName("CrystalDecisions.Web");

            _crystalReportViewer = webAssembly.CreateInstance("CrystalDecisions.Web.CrystalReportViewer");
            // Kept in _crystalReportSource rather than _internalReportDocument, so
            // GerReportDocument returns null for custom Crystal reports.
            _crystalReportSource = crsAssembly.CreateInstance("CrystalDecisions.CrystalReports.Engine.ReportDocument");

            _loadMethod.Invoke(_crystalReportSource, new object[] { currentPath });
            // An ADOQuery report gets its data as a DataTable; every other custom type keeps its
            // own query and only has its connections redirected.
            if (currentReport.Type == CustomReportType.ADOQuery)
            {
                _setDataSourceMethod.Invoke(_crystalReportSource, new object[] { SqlDBManager.GetCustomReportTable(Configuration.CurrentConnectionString, currentReport) });
            }
            else
            {
                setDataSourceConnection(_crystalReportSource);
            }
            // Attaching through ReportSource is what makes the viewer render this document.
            _crystalReportSourceProperty.SetValue(_crystalReportViewer, _crystalReportSource, null);

            // For CrystalReportQuery the connections are set again after the source is attached to
            // the viewer; the else branch above has already set them once for this type.
            if (currentReport.Type == CustomReportType.CrystalReportQuery)
            {
                setDataSourceConnection(_crystalReportSource);
            }
        }
    }

    /// <summary>
    /// Creates the viewer and an empty document, lets the type-specific initializer load, fill and
    /// localize the document, and only then assigns it as the viewer's ReportSource. Accepted types
    /// without a case, namely the Details members and WorkByHour, reach the default assert.
    /// </summary>
    private void initializeNewReport(ReportManager.ReportType reportType, string reportParameters)
    {
        Utility.Assert(_isLoaded, "MSG_ERR_CRYSTAL_REPORT_NOT_LOADED");

        Assembly crsAssembly = Assembly.LoadWithPartialName("CrystalDecisions.CrystalReports.Engine");
        Assembly webAssembly = Assembly.LoadWithPartialName("CrystalDecisions.Web");

        // The viewer created here is what GetCrystalReportViewer returns for parameter-based
        // Crystal reports.
        _crystalReportViewer = webAssembly.CreateInstance("CrystalDecisions.Web.CrystalReportViewer");
        _internalReportDocument = crsAssembly.CreateInstance("CrystalDecisions.CrystalReports.Engine.ReportDocument");


        switch (reportType)
        {
            case ReportManager.ReportType.Operators:
                initializeOperatorsReport(reportParameters);
                break;
            case ReportManager.ReportType.Operator:
                initializeOperatorReport(reportParameters);
                break;
            case ReportManager.ReportType.Documents:
                initializeDocumentsReport(reportParameters);
                break;
            case ReportManager.ReportType.ClientDocuments:
                initializeClientDocumentsReport(reportParameters);
                break;
            case ReportManager.ReportType.Workstations:
                initializeWorkstationsReport(reportParameters);
                break;
            case ReportManager.ReportType.Exceptions:
                initializeExceptionsReport(reportParameters);
                break;
            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                break;
        }
        
        // Assigned last, so the viewer receives a document that is already loaded, bound and
        // localized.
        _crystalReportSourceProperty.SetValue(_crystalReportViewer, _internalReportDocument, null);

    }

    /// <summary>
    /// Main report: every operator matching the deserialized parameters, titled with the operators
    /// title and the parameters' own description. The OperatorsDetails subreport is opened by file
    /// name, and the null check skips the subreport step when nothing is returned.
    /// </summary>
    private void initializeOperatorsReport(string reportParameters)
    {
        OperatorsReportParameters reportParams = Utility.XmlStringToObject<OperatorsReportParameters>(reportParameters);

        // The full physical path is used for the main file, while subreports below are opened by
        // bare name.
        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.Operators, false) });

        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { SqlDBManager.GetAllOperatorsReportTable(Configuration.CurrentConnectionString, reportParams) });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_TITLE"), reportParams.GetDescription());



        // IsOnlyName true yields "OperatorsDetails.rpt", because the extension stays .rpt on the
        // Crystal path.
        object subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.OperatorsDetails, true) });
        if (subReport != null)
        {
            // With details on, the subreport gets the real detail query and its headings are
            // translated.
            if (reportParams.IsDetails)
            {
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetOperatorsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                localizeSubReport(subReport);
            }
            else
            {
                // Without details the subreport still gets a table, but it is queried with
                // StageType "-2" in place of the chosen stage. The original value is written back
                // afterwards, so reportParams leaves this method unchanged. Only this branch skips
                // localizeSubReport.
                string buf = reportParams.StageType;
                reportParams.StageType = (-2).ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetOperatorsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.StageType = buf;
            }
        }
    }

    /// <summary>
    /// Single-operator report: the main table and both subreport tables have their stage type
    /// column localized before binding. The OperatorDetails and OperatorErrorDetails subreports are
    /// filled from the same GetOperatorDetailsReportTable query. IsDetails and IsErrorsDetails
    /// decide separately whether each gets the real query or one run with UserId "-2".
    /// </summary>
    private void initializeOperatorReport(string reportParameters)
    {
        OperatorsReportParameters reportParams = Utility.XmlStringToObject<OperatorsReportParameters>(reportParameters);

        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.Operator, false) });

        DataTable dt = SqlDBManager.GetOperatorReportTable(Configuration.CurrentConnectionString, reportParams);
        // Stage type values are turned into display text in the table itself before Crystal sees
        // it.
        ResourceHelper.LocalizeStageTypeColumn(dt);
        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { dt });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_TITLE"), reportParams.GetDescription());

        
        // First subreport, controlled by IsDetails.
        object subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.OperatorDetails, true) });
        if (subReport != null)
        {
            if (reportParams.IsDetails)
            {
                DataTable ReportDataSource = SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams);
                ResourceHelper.LocalizeStageTypeColumn(ReportDataSource);

                _setDataSourceMethod.Invoke(subReport, new object[] { ReportDataSource });
            }
            else //not show sessions, so set bad values for sql request
            {
                // Restoring UserId matters here, because the same reportParams is queried again
                // for the error subreport below. Without the restore, that query would run with
                // "-2" even when IsErrorsDetails is true.
                string buf = reportParams.UserId;
                reportParams.UserId = (-2).ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.UserId = buf;
            }
            // Both branches are localized, unlike in the operators report.
            localizeSubReport(subReport);
        }

        // Second subreport, controlled by IsErrorsDetails but fed by the same detail query as the
        // first.
        subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.OperatorErrorDetails, true) });
        if (subReport != null)
        {
            // True runs the real query with the caller's UserId, which the restore in the first
            // subreport's else branch has brought back.
            if (reportParams.IsErrorsDetails)
            {
                DataTable ReportDataSource = SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams);
                ResourceHelper.LocalizeStageTypeColumn(ReportDataSource);

                _setDataSourceMethod.Invoke(subReport, new object[] { ReportDataSource });
            }
            else //not show errors, so set bad values for sql request
            {
                string buf = reportParams.UserId;
                reportParams.UserId = (-2).ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.UserId = buf;
            }
            localizeSubReport(subReport);
        }
    }

    /// <summary>
    /// Order matters here. localizeReport first sets header text objects and all field headings
    /// from the resource named after each object. The replaceTextObjectText calls that follow
    /// overwrite chosen objects. Running localization afterwards would put back the resource text
    /// over the custom labels.
    /// </summary>
    private void initializeDocumentsReport(string reportParameters)
    {
        DocumentsReportParameters reportParams = Utility.XmlStringToObject<DocumentsReportParameters>(reportParameters);

        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.Documents, false) });

        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { SqlDBManager.GetDocumentsReportTable(Configuration.CurrentConnectionString, reportParams) });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_TITLE"), reportParams.GetDescription());
        // Objects are found by name ignoring case, and each gets the resource string of the same
        // key.
        replaceTextObjectText(_internalReportDocument, "MSG_DOCUMENTS_REPORT_AGREGATE_REPORT_TITLE", ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_AGREGATE_REPORT_TITLE"));
        replaceTextObjectText(_internalReportDocument, "MSG_DOCUMENTS_REPORT_PROCESSED", ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_PROCESSED"));

        // Label precedence for the client identification column: a source image path comes first,
        // then a batch parameter name, which is shown as-is rather than looked up, then a batch
        // type id. When none is set, the column keeps its localized text. For example,
        // SourceImagePath null and BatchParameterName "Region" give the heading "Region".
        if (reportParams.SourceImagePath != null)
        {
            replaceTextObjectText(_internalReportDocument, "MSG_DOCUMENTS_COLUMN_CLIENTIDENTIFICATION", ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_SOURCEIMAGE"));
        }
        else if(reportParams.BatchParameterName != null)
        {
            replaceTextObjectText(_internalReportDocument, "MSG_DOCUMENTS_COLUMN_CLIENTIDENTIFICATION", reportParams.BatchParameterName);
        }
        else if (reportParams.BatchTypeId != null)
        {
            replaceTextObjectText(_internalReportDocument, "MSG_DOCUMENTS_COLUMN_CLIENTIDENTIFICATION", ResourceHelper.LoadResString("MSG_DOCUMENTSDETAILS_COLUMN_BATCHTYPE"));
        }


        // Opened by bare name, "DocumentsDetails.rpt", on the Crystal path.
        object subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.DocumentsDetails, true) });
        
        if (subReport != null)
        {
            if (reportParams.IsBatchTypeDetails)
            {
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
            }
            else
            {
                // Without batch type details, BatchParameterName is swapped for a freshly
                // generated GUID string for this one query and then restored.
                string buf = reportParams.BatchParameterName;
                reportParams.BatchParameterName = Guid.NewGuid().ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.BatchParameterName = buf;
            }
            // The subreport is localized before its client column label is overwritten, so the
            // label set below survives. Because of the restore above, the caller's original
            // BatchParameterName is the value tested here.
            localizeSubReport(subReport);

            // Same precedence as for the main report, but a batch type id alone leaves the
            // subreport's column label untouched.
            if (reportParams.SourceImagePath != null)
            {
                replaceTextObjectText(subReport, "MSG_DOCUMENTSDETAILS_COLUMN_CLIENT", ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_SOURCEIMAGE"));
            }
            else if (reportParams.BatchParameterName != null)
            {
                replaceTextObjectText(subReport, "MSG_DOCUMENTSDETAILS_COLUMN_CLIENT", reportParams.BatchParameterName);
            }
            
        }
    }

    /// <summary>
    /// Two alternative subreports. With document type details on, a null BatchTypeId feeds
    /// ClientDocumentsDetails and a non-null one feeds ClientDocumentsDetailsByBatchType. The other
    /// one, or both when details are off, are queried with a GUID in place of BatchParameterName.
    /// For example, with details on and BatchTypeId set, the first subreport gets the GUID query
    /// and the second the real one.
    /// </summary>
    private void initializeClientDocumentsReport(string reportParameters)
    {
        DocumentsReportParameters reportParams = Utility.XmlStringToObject<DocumentsReportParameters>(reportParameters);

        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.ClientDocuments, false) });

        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { SqlDBManager.GetDocumentsReportTable(Configuration.CurrentConnectionString, reportParams) });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_CLIENTDOCUMENTS_REPORT_TITLE"), reportParams.GetDescription());

        // The main table comes from the same query the documents report uses; only the file and
        // title differ.
        object subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.ClientDocumentsDetails, true) });
        
        if (subReport != null)
        {
            // Real data for this subreport needs details on and no batch type id.
            if (reportParams.IsDocumentTypeDetails && reportParams.BatchTypeId == null)
            {
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
            }
            else
            {
                string buf = reportParams.BatchParameterName;
                reportParams.BatchParameterName = Guid.NewGuid().ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.BatchParameterName = buf;
            }
            localizeSubReport(subReport);
        }
        // The second subreport is filled after the first; any BatchParameterName swap there has
        // already been undone.
        subReport = _openSubreport.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportManager.ReportType.ClientDocumentsDetailsByBatchType, true) });
        if (subReport != null)
        {
            if (reportParams.IsDocumentTypeDetails && reportParams.BatchTypeId != null)
            {
                // SourceImagePath is cleared for this query and not restored; nothing later in
                // this method reads it.
                reportParams.SourceImagePath = null;
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
            }
            else
            {
                string buf = reportParams.BatchParameterName;
                reportParams.BatchParameterName = Guid.NewGuid().ToString();
                _setDataSourceMethod.Invoke(subReport, new object[] { SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams) });
                reportParams.BatchParameterName = buf;
            }
            localizeSubReport(subReport);
        }
    }

    /// <summary>
    /// Main report only, with no subreports: load the file, bind the workstations table, then apply
    /// the title and the parameter description.
    /// </summary>
    private void initializeWorkstationsReport(string reportParameters)
    {
        WorkstationsReportParameters reportParams = Utility.XmlStringToObject<WorkstationsReportParameters>(reportParameters);

        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.Workstations, false) });

        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { SqlDBManager.GetWorkstationsReportTable(Configuration.CurrentConnectionString, reportParams) });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_WORKSTATIONS_REPORT_TITLE"), reportParams.GetDescription());
    }

    /// <summary>
    /// Same pattern as the workstations report, with the exceptions query and title.
    /// </summary>
    private void initializeExceptionsReport(string reportParameters)
    {
        ExceptionsReportParameters reportParams = Utility.XmlStringToObject<ExceptionsReportParameters>(reportParameters);

        _loadMethod.Invoke(_internalReportDocument, new object[] { getReportFilePath(ReportType.Exceptions, false) });

        _setDataSourceMethod.Invoke(_internalReportDocument, new object[] { SqlDBManager.GetExceptionsReportTable(Configuration.CurrentConnectionString, reportParams) });

        localizeReport(_internalReportDocument, ResourceHelper.LoadResString("MSG_EXCEPTIONS_REPORT_TITLE"), reportParams.GetDescription());
    }

    /// <summary>
    /// Points every data source connection embedded in a Crystal document at the server and
    /// database given by ApplicationServerHelper. A document with zero connections is left
    /// unchanged.
    /// </summary>
    private void setDataSourceConnection(object reportDocument)
    {
        object dataSourceConnections = _dataSourceConnectionsProperty.GetValue(reportDocument, null);
        // Connections are reached by position through the int indexer and Count bound at load
        // time.
        int dsCount = (int)_dataSourceConnectionCountProperty.GetValue(dataSourceConnections, null);
        ApplicationServerHelper asHelper = new ApplicationServerHelper();
        for (int i = 0; i < dsCount; ++i)
        {
            object dsItem = _dataSourceConnectionItemProperty.GetValue(dataSourceConnections, new object[] { i });

            // A trusted connection only gets the integrated-security overload, with the flag set
            // true.
            if (asHelper.IsTrastedConnection)
            {
                _setConnectionIntegratedSecurityMethod.Invoke(dsItem, new object[] { asHelper.SqlServerName, asHelper.DatabaseName, true });
            }
            else
            {
                // Otherwise integrated security is first switched off, and then the user and
                // password overload is applied to the same connection.
                _setConnectionIntegratedSecurityMethod.Invoke(dsItem, new object[] { asHelper.SqlServerName, asHelper.DatabaseName, false });
                _setConnectionMethod.Invoke(dsItem, new object[] { asHelper.SqlServerName, asHelper.DatabaseName, asHelper.User, asHelper.Password });
            }
        }
    }

    /// <summary>
    /// Null on the Microsoft engine and for filter-based Crystal reports, which build no viewer.
    /// The custom and parameter-based Crystal paths set it.
    /// </summary>
    public object GetCrystalReportViewer()
    {
        return _crystalReportViewer;
    }

    /// <summary>
    /// Does nothing on the Microsoft engine. On Crystal it calls the viewer's RefreshReport through
    /// reflection, so the viewer must already exist.
    /// </summary>
    public void RefreshReportViewer()
    {
        if (!_isMSReportViewer)
        {
            _refreshReportViewerMethod.Invoke(_crystalReportViewer, null);
        }
    }

    /// <summary>
    /// Returns the document filled by the filter-based or parameter-based Crystal path; it is null
    /// for Microsoft reports and for custom Crystal reports.
    /// </summary>
    public object GerReportDocument()
    {
        return _internalReportDocument;
    }

    /// <summary>
    /// Binds Crystal Reports late. It locates the Shared, Engine and Web assemblies by partial
    /// name, checks their versions, converts the needed enum members to ints, and caches every
    /// PropertyInfo and MethodInfo the other methods invoke. Any failure inside is rethrown as an
    /// ApplicationException with the cannot-load message and the original as the inner exception;
    /// this includes the not-installed and version errors raised here. _isLoaded then stays false,
    /// so the next constructor tries again.
    /// </summary>
    private static void loadCrystalReports()
    {
        // Returns early after the first successful load, so handles are never resolved twice.
        if (_isLoaded)
        {
            return;
        }

        try
        {
            Assembly crsSharedAssembly = Assembly.LoadWithPartialName("CrystalDecisions.Shared");
            Assembly crsAssembly = Assembly.LoadWithPartialName("CrystalDecisions.CrystalReports.Engine");
            Assembly webAssembly = Assembly.LoadWithPartialName("CrystalDecisions.Web");
            
            // LoadWithPartialName returns null rather than throwing when an assembly cannot be
            // found, hence the explicit check.
            if(crsSharedAssembly == null || crsAssembly == null || webAssembly == null)
            {
                throw new ApplicationException(ResourceHelper.LoadResString("MSG_ERR_CRYSTAL_REPORTS_NOT_INSTALLED"));
            }
            // Throws before any handle is cached when the three assemblies are too old or do not
            // share one version.
            checkCRAssembliesVersion(crsSharedAssembly, crsAssembly, webAssembly);


            // Enum.Parse by member name gets each value from the installed assembly's own enum,
            // and Convert.ToInt32 stores it as a plain int.
            Type areaSectionKindType = crsSharedAssembly.GetType("CrystalDecisions.Shared.AreaSectionKind");
            _areaPageHeader = Convert.ToInt32(Enum.Parse(areaSectionKindType, "PageHeader"));
            _areaPageFooter = Convert.ToInt32(Enum.Parse(areaSectionKindType, "PageFooter"));
            _areaReportHeader = Convert.ToInt32(Enum.Parse(areaSectionKindType, "ReportHeader"));
            _areaReportFooter = Convert.ToInt32(Enum.Parse(areaSectionKindType, "ReportFooter"));

            // Field headings, text objects and subreport objects are told apart by these kinds
            // during the section walks.
            Type reportObjectKindType = crsSharedAssembly.GetType("CrystalDecisions.Shared.ReportObjectKind");
            _reportObjectFieldHeading = Convert.ToInt32(Enum.Parse(reportObjectKindType, "FieldHeadingObject"));
            _reportObjectTextObject = Convert.ToInt32(Enum.Parse(reportObjectKindType, "TextObject"));
            _reportObjectSubReport = Convert.ToInt32(Enum.Parse(reportObjectKindType, "SubreportObject"));

            // The ExportFormatType type also appears in the export method's signature below, so it
            // is resolved here first.
            Type exportFormatTypeType = crsSharedAssembly.GetType("CrystalDecisions.Shared.ExportFormatType");
            _exportFormatPdf = Convert.ToInt32(Enum.Parse(exportFormatTypeType, "PortableDocFormat"));

            // This shared document is the print preview fallback; each report creates its own
            // document.
            _reportDocument = crsAssembly.CreateInstance("CrystalDecisions.CrystalReports.Engine.ReportDocument");

            // Every ReportDocument handle below comes from this runtime type, so the handles also
            // fit the per-report documents later created from the same type name.
            Type reportDocumentType = _reportDocument.GetType();

            _reportNameProperty = reportDocumentType.GetProperty("Name");
            _subreportsProperty = reportDocumentType.GetProperty("Subreports");
            _subreportsCountProperty = reportDocumentType.GetProperty("Count");

            // GetMethod by name alone throws AmbiguousMatchException when a name is overloaded, so
            // overloaded members such as Load, SetDataSource and OpenSubreport are looked up with
            // their parameter types.
            _loadMethod = reportDocumentType.GetMethod("Load", new Type[] { typeof(string) });
            _closeMethod = reportDocumentType.GetMethod("Close");
            _refreshMethod = reportDocumentType.GetMethod("Refresh");
            _setDataSourceMethod = reportDocumentType.GetMethod("SetDataSource", new Type[] { typeof(DataTable) });
            // Resolves ExportToHttpResponse with its four parameters: format, response, a bool and
            // a string.
            _exportToResponseMethod = reportDocumentType.GetMethod("ExportToHttpResponse", new Type[] { exportFormatTypeType, typeof(HttpResponse), typeof(bool), typeof(string) });
            _openSubreport = reportDocumentType.GetMethod("OpenSubreport", new Type[] { typeof(string) });

            // SummaryInfo is read from the document, and ReportTitle from SummaryInfo's own type
            // in the engine assembly.
            _summaryInfoProperty = reportDocumentType.GetProperty("SummaryInfo");
            Type summaryInfoType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.SummaryInfo");
            _reportTitleProperty = summaryInfoType.GetProperty("ReportTitle");


            // ReportDefinition gives access to Sections, the starting point of every localization
            // walk.
            _repDefinitionProperty = reportDocumentType.GetProperty("ReportDefinition");
            Type repDefinitionType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.ReportDefinition");

            // The viewer type comes from the Web assembly. ReportSource is the property the
            // initializers set to attach a document.
            Type crViewerType = webAssembly.GetType("CrystalDecisions.Web.CrystalReportViewer");
            _crystalReportSourceProperty = crViewerType.GetProperty("ReportSource");

            Type crSourceType = webAssembly.GetType("CrystalDecisions.Web.CrystalReportSource");
            _crystalReportDocumentProperty = crSourceType.GetProperty("ReportDocument");

            // RefreshReport on the viewer backs RefreshReportViewer.
            _refreshReportViewerMethod = crViewerType.GetMethod("RefreshReport");


            // DataSourceConnections is read from the document; its collection type lives in the
            // Shared assembly.
            _dataSourceConnectionsProperty = reportDocumentType.GetProperty("DataSourceConnections");
            Type dataSourceConnectionsType = crsSharedAssembly.GetType("CrystalDecisions.Shared.DataSourceConnections");
            // Item is an indexer; passing the int parameter type selects the positional indexer
            // used in the connection loop.
            _dataSourceConnectionItemProperty = dataSourceConnectionsType.GetProperty("Item", new Type[] { typeof(int) });
            _dataSourceConnectionCountProperty = dataSourceConnectionsType.GetProperty("Count");

            Type connectionInfoType = crsSharedAssembly.GetType("CrystalDecisions.Shared.IConnectionInfo");
            // IConnectionInfo has two SetConnection overloads, told apart by signature: one takes
            // server, database and an integrated-security flag; the other takes server, database,
            // user and password.
            _setConnectionIntegratedSecurityMethod = connectionInfoType.GetMethod("SetConnection", new Type[] { typeof(string), typeof(string), typeof(bool) });
            _setConnectionMethod = connectionInfoType.GetMethod("SetConnection", new Type[] { typeof(string), typeof(string), typeof(string), typeof(string) });
            _integratedSecurityProperty = connectionInfoType.GetProperty("IntegratedSecurity", new Type[] { typeof(bool) });

            // Sections, and each section's Item, Count, Kind and ReportObjects, are the handles
            // every walk uses.
            _sectionsProperty = repDefinitionType.GetProperty("Sections");

            Type sectionsType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.Sections");
            
            _itemProperty = sectionsType.GetProperty("Item", new Type[] { typeof(int) });
            _countProperty = sectionsType.GetProperty("Count");
            
            Type sectionType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.Section");
            _kindProperty = sectionType.GetProperty("Kind");
            _reportObjectsProperty = sectionType.GetProperty("ReportObjects");

            Type reportObjectsType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.ReportObjects");
            _objectsItemProperty = reportObjectsType.GetProperty("Item", new Type[] { typeof(int) });
            // ReportObjects has both an int indexer and a string indexer. The string one backs
            // lookups by object name, such as txtFilter and MSG_REPORT_OF_PAGES.
            _objectItemByNameProperty = reportObjectsType.GetProperty("Item", new Type[] { typeof(string) });
            _objectsCountProperty = reportObjectsType.GetProperty("Count");

            Type reportObjectType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.ReportObject");
            _objectKindProperty = reportObjectType.GetProperty("Kind");

            Type textObjectType = crsAssembly.GetType("CrystalDecisions.CrystalReports.Engine.TextObject");
            // Name and Text are taken from TextObject and applied to every text and field-heading
            // object the walks select.
            _nameProperty = textObjectType.GetProperty("Name");
            _textProperty = textObjectType.GetProperty("Text");
        }
        catch (Exception ex)
        {
            throw new ApplicationException(ResourceHelper.LoadResString("MSG_ERR_CANNOT_LOAD_CRYSTAL_REPORTS"), ex);
        }

        // Set outside the try, so it is reached only when every step above has succeeded.
        _isLoaded = true;
    }

    private static void checkCRAssembliesVersion(Assembly crSharedAssembly, Assembly crEngineAssembly, Assembly crWEBAssembly)
    {
        Version minVersion = new Version("10.2.3600.0");

        Version crSharedVersion = crSharedAssembly.GetName().Version;
        Version crEngineVersion = crEngineAssembly.GetName().Version;
        Version crWEBVersion = crWEBAssembly.GetName().Version;

        if (crSharedVersion.CompareTo(minVersion) < 0 ||
            crEngineVersion.CompareTo(minVersion) < 0 ||
            crWEBVersion.CompareTo(minVersion) < 0)
        {
            throw new ApplicationException(ResourceHelper.LoadResString("MSG_ERR_CRYSTAL_REPORTS_TOO_SMALL_VERSION"));
        }
        // Version.Equals compares all four parts, so even a revision-only difference fails here.
        if (!crSharedVersion.Equals(crEngineVersion) || !crSharedVersion.Equals(crWEBVersion))
        {
            throw new ApplicationException(ResourceHelper.LoadResString("MSG_ERR_CR_ASSEMBLIES_DIFFERENT_VERSIONS"));
        }
    }

    /// <summary>
    /// Sets the document's summary title, then walks every section. In the report header, both text
    /// objects and field headings are replaced by the resource string keyed by each object's own
    /// Name; elsewhere only field headings change. When the description is non-empty, the report
    /// header also receives it in its txtParameters object.
    /// </summary>
    private void localizeReport(object reportDoc, string reportTitle, string parametersDescription)
    {
        object summaryInfo = _summaryInfoProperty.GetValue(reportDoc, null);
        _reportTitleProperty.SetValue(summaryInfo, reportTitle, null);



        object repDefinition = _repDefinitionProperty.GetValue(reportDoc, null);
        object sections = _sectionsProperty.GetValue(repDefinition, null);
        int sectionsCount = (int)_countProperty.GetValue(sections, null);

        // Sections are reached by index through the cached Item and Count handles; a definition
        // with no sections only gets the title.
        for (int i = 0; i < sectionsCount; ++i)
        {
            object section = _itemProperty.GetValue(sections, new object[] { i });
            object reportObjects = _reportObjectsProperty.GetValue(section, null);
            int kind = (int)_kindProperty.GetValue(section, null);

            // Only the report header counts as a header here; the report footer is treated like a
            // body section, unlike in localizeSubReport.
            if (kind == _areaReportHeader)
            {
                localizeReportSection(reportObjects, true);
            }
            else
            {
                localizeReportSection(reportObjects, false);
            }

            // The description is written after the section is localized, so it replaces whatever
            // resource text txtParameters may have received.
            if ((kind == _areaReportHeader) && (!String.IsNullOrEmpty(parametersDescription)))
            {
                try
                {
                    object oTextFieldObj = _objectItemByNameProperty.GetValue(reportObjects, new object[] { "txtParameters" });
                    _textProperty.SetValue(oTextFieldObj, parametersDescription, null);
                }
                catch (Exception ex)
                {
                    // A header without a txtParameters object makes the by-name lookup or the
                    // assignment throw. The exception is caught and discarded here, so the report
                    // still loads without the description.
                    string msg = ex.Message;
                }

            }
        }
    }

    /// <summary>
    /// Sets newText on every text or field heading object, in any section, whose Name matches
    /// textObjectFieldName ignoring case. Several matches are all changed; no match changes
    /// nothing.
    /// </summary>
    private void replaceTextObjectText(object reportDoc, string textObjectFieldName, string newText)
    {
        object repDefinition = _repDefinitionProperty.GetValue(reportDoc, null);
        object sections = _sectionsProperty.GetValue(repDefinition, null);
        int sectionsCount = (int)_countProperty.GetValue(sections, null);

        for (int i = 0; i < sectionsCount; ++i)
        {
            object section = _itemProperty.GetValue(sections, new object[] { i });
            object reportObjects = _reportObjectsProperty.GetValue(section, null);
            replaceTextObjectTextInSection(reportObjects, textObjectFieldName, newText);
        }
    }

    /// <summary>
    /// Works on one section's objects; the object kind is compared as int against the values parsed
    /// at load time.
    /// </summary>
    private void replaceTextObjectTextInSection(object reportObjects, string textObjectFieldName, string newText)
    {
        int objectsCount = (int)_objectsCountProperty.GetValue(reportObjects, null);

        for (int j = 0; j < objectsCount; ++j)
        {
            object obDef = _objectsItemProperty.GetValue(reportObjects, new object[] { j });
            int objKind = (int)_objectKindProperty.GetValue(obDef, null);

            // Only text and field heading objects are considered; other kinds keep their content
            // even when the name matches.
            if (objKind == _reportObjectTextObject || objKind == _reportObjectFieldHeading)
            {
                string txtName = _nameProperty.GetValue(obDef, null).ToString();
                if(txtName.Equals(textObjectFieldName, StringComparison.InvariantCultureIgnoreCase))
                {
                    _textProperty.SetValue(obDef, newText, null);
                }
            }
        }
    }

    /// <summary>
    /// Subreport version of the walk: text objects are translated in both the report header and the
    /// report footer, field headings everywhere, and no title or parameter text is set.
    /// </summary>
    private void localizeSubReport(object reportDoc)
    {
        object repDefinition = _repDefinitionProperty.GetValue(reportDoc, null);
        object sections = _sectionsProperty.GetValue(repDefinition, null);
        int sectionsCount = (int)_countProperty.GetValue(sections, null);

        for (int i = 0; i < sectionsCount; ++i)
        {
            object section = _itemProperty.GetValue(sections, new object[] { i });
            object reportObjects = _reportObjectsProperty.GetValue(section, null);
            int kind = (int)_kindProperty.GetValue(section, null);

            if (kind == _areaReportHeader || kind == _areaReportFooter)
            {
                localizeReportSection(reportObjects, true);
            }
            else
            {
                localizeReportSection(reportObjects, false);
            }
        }
    }

    /// <summary>
    /// The object's Name doubles as its resource key: an object named MSG_X gets
    /// LoadResString("MSG_X") as its text. With isHeader false only field headings change, so free
    /// text in body sections keeps its designed content.
    /// </summary>
    private void localizeReportSection(object reportObjects, bool isHeader)
    {
        int objectsCount = (int)_objectsCountProperty.GetValue(reportObjects, null);

        for (int j = 0; j < objectsCount; ++j)
        {
            object obDef = _objectsItemProperty.GetValue(reportObjects, new object[] { j });
            int objKind = (int)_objectKindProperty.GetValue(obDef, null);

            // Field headings are translated in every section; text objects only when isHeader is
            // true.
            if (objKind == _reportObjectFieldHeading || (objKind == _reportObjectTextObject && isHeader))
            {
                string newReportHeading = ResourceHelper.LoadResString(_nameProperty.GetValue(obDef, null).ToString());
                _textProperty.SetValue(obDef, newReportHeading, null);
            }
        }
    }

    /// <summary>
    /// Only this report's document: page headers get translated field headings, the page footer its
    /// page counter text, the report header its date label and the filter text.
    /// </summary>
    private void localizeReportHeader(string filterDescription)
    {
        // The title comes from getReportTitle, which covers types 0 to 13, the filter-based ones
        // that reach this method.
        string reportTitle = getReportTitle();
        object summaryInfo = _summaryInfoProperty.GetValue(_internalReportDocument, null);
        _reportTitleProperty.SetValue(summaryInfo, reportTitle, null);

        object repDefinition = _repDefinitionProperty.GetValue(_internalReportDocument, null);
        object sections = _sectionsProperty.GetValue(repDefinition, null);
        int sectionsCount = (int)_countProperty.GetValue(sections, null);

        for (int i = 0; i < sectionsCount; ++i)
        {
            object section = _itemProperty.GetValue(sections, new object[] { i });
            object reportObjects = _reportObjectsProperty.GetValue(section, null);
            int kind = (int)_kindProperty.GetValue(section, null);

            // Any other section kind is left untouched on this path, including the report footer
            // and the detail sections.
            if (kind == _areaPageHeader)
            {
                localizePageHeader(reportObjects);
            }
            else if (kind == _areaPageFooter)
            {
                localizePageFooter(reportObjects);
            }
            else if (kind == _areaReportHeader)
            {
                // Calls the two-argument overload below, not this method recursively.
                localizeReportHeader(reportObjects, filterDescription);
            }
        }
    }

    /// <summary>
    /// Only field headings change here; page header text objects keep their designed text.
    /// </summary>
    private void localizePageHeader(object reportObjects)
    {
        int objectsCount = (int)_objectsCountProperty.GetValue(reportObjects, null);

        for (int j = 0; j < objectsCount; ++j)
        {
            object obDef = _objectsItemProperty.GetValue(reportObjects, new object[] { j });
            int objKind = (int)_objectKindProperty.GetValue(obDef, null);

            if (objKind == _reportObjectFieldHeading)
            {
                string newReportHeading = ResourceHelper.LoadResString(_nameProperty.GetValue(obDef, null).ToString());
                _textProperty.SetValue(obDef, newReportHeading, null);
            }
        }
    }
    
    /// <summary>
    /// Looks up by name an object called MSG_REPORT_OF_PAGES and gives it the resource string of
    /// the same key. Each page footer section in the document goes through this.
    /// </summary>
    private void localizePageFooter(object reportObjects)
    {
        object obDef = _objectItemByNameProperty.GetValue(reportObjects, new object[] { "MSG_REPORT_OF_PAGES" });
        _textProperty.SetValue(obDef, ResourceHelper.LoadResString("MSG_REPORT_OF_PAGES"), null);
    }

    /// <summary>
    /// Report-header overload. Both objects are fetched by name, so the .rpt needs
    /// MSG_REPORT_CREATION_DATE and txtFilter in that section. txtFilter receives the FilterHelper
    /// description verbatim.
    /// </summary>
    private void localizeReportHeader(object reportObjects, string filterDescription)
    {
        object obDef = _objectItemByNameProperty.GetValue(reportObjects, new object[] { "MSG_REPORT_CREATION_DATE" });
        _textProperty.SetValue(obDef, ResourceHelper.LoadResString("MSG_REPORT_CREATION_DATE"), null);

        obDef = _objectItemByNameProperty.GetValue(reportObjects, new object[] { "txtFilter" });
        _textProperty.SetValue(obDef, filterDescription, null);
    }

    /// <summary>
    /// Resource title for each filter-based type. Types outside 0 to 13 reach the default assert
    /// and return an empty string.
    /// </summary>
    private string getReportTitle()
    {
        switch (_reportType)
        {
            case ReportManager.ReportType.Batches:
                return ResourceHelper.LoadResString("MSG_BATCH_REPORT_TITLE");
            case ReportManager.ReportType.Tasks:
                return ResourceHelper.LoadResString("MSG_TASK_REPORT_TITLE");
            case ReportManager.ReportType.Sessions:
                return ResourceHelper.LoadResString("MSG_SESSION_REPORT_TITLE");
            case ReportManager.ReportType.EventLog:
                return ResourceHelper.LoadResString("MSG_EVENTLOG_REPORT_TITLE");
            case ReportManager.ReportType.FullVerificators:
                return ResourceHelper.LoadResString("MSG_FULL_VERIFICATOR_REPORT_TITLE");
            case ReportManager.ReportType.GeneralVerificators:
                return ResourceHelper.LoadResString("MSG_GENERAL_VERIFICATOR_REPORT_TITLE");
            case ReportManager.ReportType.FullCorrectors:
                return ResourceHelper.LoadResString("MSG_FULL_CORRECTOR_REPORT_TITLE");
            case ReportManager.ReportType.GeneralCorrectors:
                return ResourceHelper.LoadResString("MSG_GENERAL_CORRECTOR_REPORT_TITLE");
            case ReportManager.ReportType.BatchGeneral:
                return ResourceHelper.LoadResString("MSG_BATCH_GENERAL_REPORT_TITLE");
            case ReportManager.ReportType.BatchesByStages:
                return ResourceHelper.LoadResString("MSG_BATCH_STAGES_REPORT_TITLE");
            case ReportManager.ReportType.ErrorLog:
                return ResourceHelper.LoadResString("MSG_ERRORLOG_REPORT_TITLE");
            case ReportManager.ReportType.BatchDocuments:
                // BatchDocuments is the one title built from data: the batch name for the current
                // project and Configuration.BatchIdForDocumentsReport is read from the database
                // and formatted into the resource string.
                string batchName = SqlDBManager.GetBatchName(Configuration.CurrentProjectId, Configuration.BatchIdForDocumentsReport, Configuration.CurrentConnectionString);
                return string.Format(ResourceHelper.LoadResString("MSG_BATCH_DOCUMENTS_REPORT_TITLE"), batchName);
            case ReportManager.ReportType.FullScanners:
                return ResourceHelper.LoadResString("MSG_FULLSCANNERS_REPORT_TITLE");
            case ReportManager.ReportType.BatchVerificators:
                return ResourceHelper.LoadResString("MSG_BATCHCORRECTOR_REPORT_TITLE");
            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                return String.Empty;
        }
    }

    /// <summary>
    /// File names for the filter-based types. Two differ from their enum names: BatchesByStages
    /// uses Stages.rpt and BatchVerificators uses BatchCorrectors.rpt. Any other type leaves the
    /// name empty and fails the assert. With the Microsoft engine the extension is swapped, so
    /// Tasks.rpt becomes Tasks.rdlc.
    /// </summary>
    private string getReportFileName(ReportType reportType)
    {
        string reportName = "";
        switch (reportType)
        {
            case ReportManager.ReportType.Batches:
                reportName = "Batches.rpt";
                break;
            case ReportManager.ReportType.Tasks:
                reportName = "Tasks.rpt";
                break;
            case ReportManager.ReportType.Sessions:
                reportName = "Sessions.rpt";
                break;
            case ReportManager.ReportType.EventLog:
                reportName = "EventLog.rpt";
                break;
            case ReportManager.ReportType.FullVerificators:
                reportName = "FullVerificators.rpt";
                break;
            case ReportManager.ReportType.GeneralVerificators:
                reportName = "GeneralVerificators.rpt";
                break;
            case ReportManager.ReportType.FullCorrectors:
                reportName = "FullCorrectors.rpt";
                break;
            case ReportManager.ReportType.GeneralCorrectors:
                reportName = "GeneralCorrectors.rpt";
                break;
            case ReportManager.ReportType.BatchGeneral:
                reportName = "BatchGeneral.rpt";
                break;
            case ReportManager.ReportType.BatchesByStages:
                reportName = "Stages.rpt";
                break;
            case ReportManager.ReportType.ErrorLog:
                reportName = "ErrorLog.rpt";
                break;
            case ReportManager.ReportType.BatchDocuments:
                reportName = "BatchDocuments.rpt";
                break;
            case ReportManager.ReportType.FullScanners:
                reportName = "FullScanners.rpt";
                break;
            case ReportManager.ReportType.BatchVerificators:
                reportName = "BatchCorrectors.rpt";
                break;
        }

        Utility.Assert((!string.IsNullOrEmpty(reportName)), "MSG_ERR_INVALID_REPORT_TYPE");
        // The same .rpt to .rdlc swap used by getReportFilePath, so one table serves both engines.
        if (_isMSReportViewer)
        {
            reportName = reportName.Replace(".rpt", ".rdlc");
        }
        return reportName;
    }

    private string getReportFileName()
    {
        return getReportFileName(this._reportType);
    }

    /// <summary>
    /// Each filter-based type maps to its query followed by a localization pass over the returned
    /// table. Unhandled types return null after the assert.
    /// </summary>
    private DataTable getReportDataSource(FilterHelper filterHelper)
    {
        DataTable dt = null;
        switch (_reportType)
        {
            case ReportManager.ReportType.Batches:
                dt = getBatchesForReport(filterHelper);
                break;
            case ReportManager.ReportType.Tasks:
                dt = getTasksForReport(filterHelper);
                break;
            case ReportManager.ReportType.Sessions:
                dt = getSessionsForReport(filterHelper);
                break;
            case ReportManager.ReportType.EventLog:
                dt = getEventLogForReport(filterHelper);
                break;
            case ReportManager.ReportType.FullVerificators:
                dt = getVerificatorForFullReport(filterHelper);
                break;
            case ReportManager.ReportType.GeneralVerificators:
                dt = getVerificatorForGeneralReport(filterHelper);
                break;
            case ReportManager.ReportType.FullCorrectors:
                dt = getCorrectorForFullReport(filterHelper);
                break;
            case ReportManager.ReportType.GeneralCorrectors:
                dt = getCorrectorForGeneralReport(filterHelper);
                break;
            case ReportManager.ReportType.BatchGeneral:
                dt = getBatchesForGeneralReport(filterHelper);
                break;
            case ReportManager.ReportType.BatchesByStages:
                // BatchesByStages ignores the filter and only uses the current project, matching
                // FilterType.None in getFilterType.
                dt = localizeStageNameInTable(SqlDBManager.GetBatchesByStagesForReport(Configuration.CurrentConnectionString, Configuration.CurrentProjectId));
                break;
            case ReportManager.ReportType.ErrorLog:
                dt = getErrorLogForReport(filterHelper);
                break;
            case ReportManager.ReportType.BatchDocuments:
                // BatchDocuments also ignores the filter; its batch comes from
                // Configuration.BatchIdForDocumentsReport.
                dt = getBatchDocumentsForReport();
                break;
            case ReportManager.ReportType.FullScanners:
                dt = getScannersForFullReport(filterHelper);
                break;
            case ReportManager.ReportType.BatchVerificators:
                dt = getCorrectorForBatchReport(filterHelper);
                break;

            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                break;
        }

        return dt;
    }

    /// <summary>
    /// Selects which saved filter Configuration returns for this report. It must stay aligned with
    /// the settings the getXForReport methods read from FilterHelper.
    /// </summary>
    private SqlDBManager.FilterType getFilterType()
    {
        switch (_reportType)
        {
            case ReportManager.ReportType.Batches:
                return SqlDBManager.FilterType.Batch;
            case ReportManager.ReportType.Tasks:
                return SqlDBManager.FilterType.Task;
            case ReportManager.ReportType.Sessions:
                return SqlDBManager.FilterType.Session;
            case ReportManager.ReportType.EventLog:
                return SqlDBManager.FilterType.EventLog;
            case ReportManager.ReportType.FullVerificators:
                return SqlDBManager.FilterType.Verificator;
            case ReportManager.ReportType.GeneralVerificators:
                return SqlDBManager.FilterType.VerificatorGeneral;
            case ReportManager.ReportType.FullCorrectors:
                return SqlDBManager.FilterType.Corrector;
            case ReportManager.ReportType.GeneralCorrectors:
                return SqlDBManager.FilterType.CorrectorGeneral;
            case ReportManager.ReportType.BatchGeneral:
                return SqlDBManager.FilterType.BatchGeneral;
            case ReportManager.ReportType.BatchesByStages:
                return SqlDBManager.FilterType.None;
            case ReportManager.ReportType.ErrorLog:
                return SqlDBManager.FilterType.ErrorLog;
            case ReportManager.ReportType.BatchDocuments:
                return SqlDBManager.FilterType.None;
            case ReportManager.ReportType.FullScanners:
                return SqlDBManager.FilterType.FullScanner;
            case ReportManager.ReportType.BatchVerificators:
                return SqlDBManager.FilterType.VerificatorBatch;

            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                return SqlDBManager.FilterType.None;
        }
    }

    /// <summary>
    /// Batch list report: reads seven filter settings, then fetches and localizes the matching
    /// rows.
    /// </summary>
    private DataTable getBatchesForReport(FilterHelper filterHelper)
    {
        string batchTypeValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string stageValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string priorityValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string batchNameValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);
        string operatorIdValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FOOperatorId);

        // The total count is fetched first so that all matching rows can be requested in one page.
        int batchesCount = SqlDBManager.GetBatchesCount(Configuration.CurrentConnectionString, Configuration.CurrentProjectId.ToString(), batchTypeValue, priorityValue, stageValue, startDateValue, endDateValue, batchNameValue, operatorIdValue);

        // Passes 0 and the count as the paging arguments, so the report holds every matching
        // batch, ordered as the batches page currently sorts. The order of arguments here
        // (priority before stage) follows the SqlDBManager signature, not the order of the reads
        // above.
        DataTable batches = SqlDBManager.GetSortedBatches(Configuration.CurrentConnectionString, Configuration.CurrentProjectId.ToString(), batchTypeValue, priorityValue, stageValue, startDateValue, endDateValue, batchNameValue, operatorIdValue, 0, batchesCount, getSortExpression(FCConstants.PageType.Batches));
        return localizeBatches(batches);
    }

    /// <summary>
    /// General batch report, filtered only by start and finish date, with stage names localized.
    /// </summary>
    private DataTable getBatchesForGeneralReport(FilterHelper filterHelper)
    {
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        
        DataTable batches = SqlDBManager.GetBatchesForGeneralReport(Configuration.CurrentConnectionString, Configuration.CurrentProjectId, startDateValue, endDateValue);
        return localizeStageNameInTable(batches);
    }

    /// <summary>
    /// Event log report: same count-then-fetch pattern as the batch list, with the events page's
    /// sort expression.
    /// </summary>
    private DataTable getEventLogForReport(FilterHelper filterHelper)
    {
        string eventValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.EventType);
        string operatorValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string roleValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string projectValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
        string batchId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);
        string documentId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.DocumentId);

        // The project association value is passed last here, after the batch and document ids.
        int eventsCount = SqlDBManager.GetEventsCount(Configuration.CurrentConnectionString, Configuration.CurrentProjectId.ToString(), eventValue, operatorValue, roleValue, startDateValue, endDateValue, batchId, documentId, projectValue);
        DataTable events = SqlDBManager.GetSortedEvents(Configuration.CurrentConnectionString, Configuration.CurrentProjectId.ToString(), eventValue, operatorValue, roleValue, startDateValue, endDateValue, batchId, documentId, projectValue, 0, eventsCount, getSortExpression(FCConstants.PageType.Events));
        return localizeEventLog(events);
    }

    /// <summary>
    /// Turns the page's saved sort state into an ORDER BY-style fragment. For example, expression
    /// "BatchName" with direction 0 gives "BatchName asc", and direction 1 gives "BatchName desc".
    /// An empty expression or direction -1 gives an empty string.
    /// </summary>
    private string getSortExpression(FCConstants.PageType pageType)
    {
        string expression = Configuration.GetCurrentSortExpression(pageType);
        int direction = Configuration.GetCurrentSortDirection(pageType);
        if (!string.IsNullOrEmpty(expression) && (direction != -1))
        {
            // Any direction other than 0 that gets this far is treated as descending.
            string sortType = (direction == 0) ? "asc" : "desc";
            return string.Format("{0} {1}", expression, sortType);
        }
        else
        {
            return string.Empty;
        }
    }

    /// <summary>
    /// Error log report: no paging; the query takes the project id and the five filter values
    /// directly.
    /// </summary>
    private DataTable getErrorLogForReport(FilterHelper filterHelper)
    {
        string roleValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string projectValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
        string descriptionValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ErrorDescription);

        DataTable errors = SqlDBManager.GetErrorsForReport(Configuration.CurrentConnectionString, Configuration.CurrentProjectId, roleValue, startDateValue, endDateValue, projectValue, descriptionValue);
        return localizeErrorLog(errors);
    }

    /// <summary>
    /// Full corrector report: adds time and speed columns, then localizes stage names. The table
    /// must therefore carry TotalTime, PageCount, StageType and StageName.
    /// </summary>
    private DataTable getCorrectorForFullReport(FilterHelper filterHelper)
    {
        string userIdValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        DataTable table = SqlDBManager.GetCorrectorsForFullReport(Configuration.CurrentConnectionString, userIdValue, startDateValue, endDateValue);
        return localizeStageNameInTable(addSpeedAndTotalTime(table));
    }

    /// <summary>
    /// Scanner report: the Name column is rewritten to each user's full name.
    /// </summary>
    private DataTable getScannersForFullReport(FilterHelper filterHelper)
    {
        string operatorValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string batchTypeValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        
        DataTable table = SqlDBManager.GetScannersForFullReport(Configuration.CurrentConnectionString, operatorValue, startDateValue, endDateValue, batchTypeValue);
        return localizeUserNameInTable(table);
    }

    /// <summary>
    /// Full verificator report: only time and speed columns are added; stage names are not
    /// localized.
    /// </summary>
    private DataTable getVerificatorForFullReport(FilterHelper filterHelper)
    {
        string userIdValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        DataTable table = SqlDBManager.GetVerificatorsForFullReport(Configuration.CurrentConnectionString, userIdValue, startDateValue, endDateValue);
        return addSpeedAndTotalTime(table);
    }

    /// <summary>
    /// General corrector report, filtered only by dates, then given time and speed columns.
    /// </summary>
    private DataTable getCorrectorForGeneralReport(FilterHelper filterHelper)
    {
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
       
        DataTable table = SqlDBManager.GetCorrectorsForGeneralReport(Configuration.CurrentConnectionString, startDateValue, endDateValue);
        return addSpeedAndTotalTime(table);
    }

    /// <summary>
    /// Batch corrector report: total time becomes a real TimeSpan column and user names become full
    /// names.
    /// </summary>
    private DataTable getCorrectorForBatchReport(FilterHelper filterHelper)
    {
        string userIdValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string batchTypeValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);

        DataTable table = SqlDBManager.GetCorrectiosForBatchReport(Configuration.CurrentConnectionString, userIdValue, startDateValue, endDateValue, batchTypeValue);
        // The column is typed TimeSpan, unlike the untyped text columns addSpeedAndTotalTime adds.
        table.Columns.Add("TotalTimeInHours", System.Type.GetType("System.TimeSpan"));
        foreach (DataRow row in table.Rows)
        {
            row["TotalTimeInHours"] = TimeSpan.FromSeconds(SqlDBManager.ColumnToInt(row["TotalTime"]));
            // TotalTime is read as seconds; for example, 5400 becomes a TimeSpan of 01:30:00.
            row["UserName"] = SqlDBManager.GetUserFullName(Convert.ToString(row["UserName"]));
        }
        return table;
    }

    /// <summary>
    /// General verificator report: date-filtered, then given time and speed columns.
    /// </summary>
    private DataTable getVerificatorForGeneralReport(FilterHelper filterHelper)
    {
        string startDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string endDateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        DataTable table = SqlDBManager.GetVerificatorsForGeneralReport(Configuration.CurrentConnectionString, startDateValue, endDateValue);
        return addSpeedAndTotalTime(table);
    }

    /// <summary>
    /// Sessions report, filtered by operator, workstation, role, stage and batch type, then
    /// localized.
    /// </summary>
    private DataTable getSessionsForReport(FilterHelper filterHelper)
    {
        string operatorValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string workstationValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Workstation);
        string roleValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string stageValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string batchTypeValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);

        DataTable sessions = SqlDBManager.GetSessionsForReport(Configuration.CurrentConnectionString, operatorValue, workstationValue, roleValue, stageValue, batchTypeValue);
        return localizeSessions(sessions);
    }

    /// <summary>
    /// Tasks report for the current project, filtered by user, stage, priority, state and batch,
    /// then localized.
    /// </summary>
    private DataTable getTasksForReport(FilterHelper filterHelper)
    {
        string userValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string stageValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string priorityValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string stateValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.TaskState);
        string batchValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);

        DataTable tasks = SqlDBManager.GetTasksForReport(Configuration.CurrentConnectionString, Configuration.CurrentProjectId, userValue, stageValue, priorityValue, stateValue, batchValue);
        return localizeTasks(tasks);
    }

    /// <summary>
    /// Documents of the single batch named by Configuration.BatchIdForDocumentsReport, with
    /// localized stage names.
    /// </summary>
    private DataTable getBatchDocumentsForReport()
    {
        int batchId = Configuration.BatchIdForDocumentsReport;
        DataTable table = SqlDBManager.GetBatchDocumentsForReport(Configuration.CurrentConnectionString, batchId);
        return localizeDocuments(table);
    }

    /// <summary>
    /// Mutates and returns the same table: it adds EventName and rewrites the role, stage and user
    /// name columns in place. Columns.Add throws DuplicateNameException for a name that already
    /// exists, so each localize method that adds columns can run only once per table.
    /// </summary>
    private DataTable localizeEventLog(DataTable table)
    {
        DataTable localizedEvents = table;
        localizedEvents.Columns.Add("EventName");
        foreach (DataRow row in localizedEvents.Rows)
        {
            row["EventName"] = ResourceHelper.LoadEventName(SqlDBManager.ColumnToInt(row["EventType"]));
            row["RoleName"] = ResourceHelper.LoadRoleName(SqlDBManager.ColumnToInt(row["RoleType"]), Convert.ToString(row["RoleName"]));
            row["StageFromName"] = ResourceHelper.LoadStageName(SqlDBManager.ColumnToInt(row["StageFrom"]), Convert.ToString(row["StageFromName"]));
            row["StageToName"] = ResourceHelper.LoadStageName(SqlDBManager.ColumnToInt(row["StageTo"]), Convert.ToString(row["StageToName"]));
            // Comment is rebuilt by Utility.GetEventComment from the event type, the document,
            // task and session ids, and Details, with the stored comment text passed in as well.
            row["Comment"] = Utility.GetEventComment(SqlDBManager.ColumnToInt(row["EventType"]), Convert.ToString(row["Comment"]), SqlDBManager.ColumnToInt(row["DocId"]), SqlDBManager.ColumnToInt(row["TaskId"]), SqlDBManager.ColumnToInt(row["SessionId"]), Convert.ToString(row["Details"]));
            // UserName is replaced by the full name for the stored value.
            row["UserName"] = SqlDBManager.GetUserFullName(Convert.ToString(row["UserName"]));
        }
        return localizedEvents;
    }

    /// <summary>
    /// Error log counterpart with a smaller set of changes: only the event name and the role name
    /// are localized.
    /// </summary>
    private DataTable localizeErrorLog(DataTable table)
    {
        DataTable localizedEvents = table;
        localizedEvents.Columns.Add("EventName");
        foreach (DataRow row in localizedEvents.Rows)
        {
            row["EventName"] = ResourceHelper.LoadEventName(SqlDBManager.ColumnToInt(row["EventType"]));
            row["RoleName"] = ResourceHelper.LoadRoleName(SqlDBManager.ColumnToInt(row["RoleType"]), Convert.ToString(row["RoleName"]));
        }
        return localizedEvents;
    }

    /// <summary>
    /// Adds PriorityName and localizes the stage, priority and batch type name of each batch in
    /// place.
    /// </summary>
    private DataTable localizeBatches(DataTable table)
    {
        DataTable localizedBatches = table;
        localizedBatches.Columns.Add("PriorityName");
        foreach (DataRow row in localizedBatches.Rows)
        {
            // The localized stage name then goes through Utility.RestoreSpecialSymbols before it
            // is stored.
            row["StageName"] = Utility.RestoreSpecialSymbols(ResourceHelper.LoadNonEmptyStageName(SqlDBManager.ColumnToInt(row["StageType"]), Convert.ToString(row["StageName"])));
            row["PriorityName"] = ResourceHelper.LoadPriorityName(SqlDBManager.ColumnToInt(row["Priority"]));
            row["BatchTypeName"] = ResourceHelper.LoadBatchTypeName(Convert.ToString(row["BatchTypeName"]), false);
        }
        return localizedBatches;
    }

    /// <summary>
    /// Adds no columns, so unlike the other localizers it can be applied to the same table more
    /// than once without throwing.
    /// </summary>
    private DataTable localizeDocuments(DataTable table)
    {
        DataTable localizedDocuments = table;
        foreach (DataRow row in localizedDocuments.Rows)
        {
            row["StageName"] = Utility.RestoreSpecialSymbols(ResourceHelper.LoadNonEmptyStageName(SqlDBManager.ColumnToInt(row["StageType"]), Convert.ToString(row["StageName"])));
        }
        return localizedDocuments;
    }

    /// <summary>
    /// Adds StateName and PriorityName, derived from the State and Priority numbers, and localizes
    /// StageName in place.
    /// </summary>
    private DataTable localizeTasks(DataTable table)
    {
        DataTable localizedTasks = table;
        localizedTasks.Columns.Add("StateName");
        localizedTasks.Columns.Add("PriorityName");
        foreach (DataRow row in localizedTasks.Rows)
        {
            int state = SqlDBManager.ColumnToInt(row["State"]);
            row["StateName"] = ResourceHelper.LoadTaskStateName(state);
            row["StageName"] = ResourceHelper.LoadStageName(SqlDBManager.ColumnToInt(row["StageType"]), Convert.ToString(row["StageName"]));
            row["PriorityName"] = ResourceHelper.LoadPriorityName(SqlDBManager.ColumnToInt(row["Priority"]));

            string userName = Convert.ToString(row["UserName"]);
            // A task without a user name shows the session's user name instead.
            if (string.IsNullOrEmpty(userName))
            {
                row["UserName"] = row["SessionUserName"];
            }
        }
        return localizedTasks;
    }

    /// <summary>
    /// Shared by several reports; the table needs StageType and StageName columns.
    /// </summary>
    private DataTable localizeStageNameInTable(DataTable table)
    {
        DataTable localizedTable = table;
        foreach (DataRow row in localizedTable.Rows)
        {
            row["StageName"] = ResourceHelper.LoadStageName(SqlDBManager.ColumnToInt(row["StageType"]), Convert.ToString(row["StageName"]));
        }
        return localizedTable;
    }

    /// <summary>
    /// Expects a Name column holding values that GetUserFullName accepts.
    /// </summary>
    private DataTable localizeUserNameInTable(DataTable table)
    {
        DataTable localizedTable = table;
        foreach (DataRow row in localizedTable.Rows)
        {
            row["Name"] = SqlDBManager.GetUserFullName(Convert.ToString(row["Name"]));
        }
        return localizedTable;
    }

    /// <summary>
    /// Localizes stage, workstation and role names in every row.
    /// </summary>
    private DataTable localizeSessions(DataTable table)
    {
        DataTable localizedSessions = table;
        foreach (DataRow row in localizedSessions.Rows)
        {
            row["StageName"] = ResourceHelper.LoadStageName(SqlDBManager.ColumnToInt(row["StageType"]), Convert.ToString(row["StageName"]));
            row["WorkstationName"] = ResourceHelper.LoadStationTypeName(SqlDBManager.ColumnToInt(row["WorkstationType"]), Convert.ToString(row["WorkstationName"]));
            row["RoleName"] = ResourceHelper.LoadRoleName(SqlDBManager.ColumnToInt(row["RoleType"]), Convert.ToString(row["RoleName"]));
            // The batch type name is localized only when the session has a batch name; otherwise
            // it keeps its stored value.
            if (!string.IsNullOrEmpty(Convert.ToString(row["BatchName"])))
            {
                row["BatchTypeName"] = ResourceHelper.LoadBatchTypeName(Convert.ToString(row["BatchTypeName"]), false);
            }
        }
        return localizedSessions;
    }

    /// <summary>
    /// Adds TotalTimeInHours and Speed, both computed from TotalTime, with Speed also using
    /// PageCount. The columns are added without a type, so they are string columns and hold the
    /// Utility results as text.
    /// </summary>
    private DataTable addSpeedAndTotalTime(DataTable table)
    {
        DataTable newTable = table;
        newTable.Columns.Add("TotalTimeInHours");
        newTable.Columns.Add("Speed");
        foreach (DataRow row in newTable.Rows)
        {
            row["TotalTimeInHours"] = Utility.GetTimeInHours(SqlDBManager.ColumnToInt(row["TotalTime"]));
            row["Speed"] = Utility.GetProcessingSpeed(SqlDBManager.ColumnToInt(row["TotalTime"]), SqlDBManager.ColumnToInt(row["PageCount"]));
        }
        return newTable;
    }


    #region Microsoft Report Viewer

    /// <summary>
    /// Microsoft counterpart of initializeReport. It uses the same filter lookup and data query,
    /// but writes the title and filter description into the .rdlc XML before loading it, and binds
    /// the table under RepDataSet, the name the data source must have to match the definition's
    /// dataset.
    /// </summary>
    private void initializeMSReport(bool useTemporaryFilter)
    {
        SqlDBManager.FilterType filterType = getFilterType();
        int currentFilterId = Configuration.GetCurrentFilterId(filterType);
        FilterHelper filterHelper = new FilterHelper(currentFilterId, useTemporaryFilter, filterType);

        // getReportFileName already applies the .rdlc extension on this engine.
        string currentPath = HttpContext.Current.Server.MapPath("Reports\\" + getReportFileName());

        loadMSReportDeff(this._rw.LocalReport, currentPath, getReportTitle(), filterHelper.GetFilterDescription());

        DataTable dt = getReportDataSource(filterHelper);

        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);

        _rw.LocalReport.DataSources.Add(rds);
    }

    /// <summary>
    /// Only six types have initializers here; the Details members are loaded by them as subreports.
    /// </summary>
    private void initializeMSReport(string reportParameters)
    {
        switch (_reportType)
        {
            case ReportManager.ReportType.Operators:
                initializeMSOperatorsReport(reportParameters);
                break;
            case ReportManager.ReportType.Operator:
                initializeMSOperatorReport(reportParameters);
                break;
            case ReportManager.ReportType.Documents:
                initializeMSDocumentsReport(reportParameters);
                break;
            case ReportManager.ReportType.ClientDocuments:
                initializeMSClientDocumentsReport(reportParameters);
                break;
            case ReportManager.ReportType.Workstations:
                initializeMSWorkstationsReport(reportParameters);
                break;
            case ReportManager.ReportType.Exceptions:
                initializeMSExceptionsReport(reportParameters);
                break;
            default:
                Utility.Assert(false, "MSG_ERR_INVALID_REPORT_TYPE");
                break;
        }
    }

    /// <summary>
    /// SizeToReportContent makes the control take the size of the rendered report instead of a
    /// fixed size.
    /// </summary>
    private ReportViewer createMSReportViewer()
    {
        ReportViewer reportViewer = new ReportViewer();

        reportViewer.SizeToReportContent = true;

        return reportViewer;
    }

    /// <summary>
    /// Null on the Crystal engine.
    /// </summary>
    public ReportViewer GetMSReportViewer()
    {
        return _rw;
    }

    /// <summary>
    /// Opens the definition file read-only and hands LocalReport either the localized XML text or,
    /// for custom reports, the raw stream. The finally block closes the file even when loading
    /// fails.
    /// </summary>
    private void loadMSReportDeff(LocalReport lr, string path, string title, string filterDescription)
    {
        Stream reportDefinition = null;

        try
        {
            reportDefinition = new FileStream(path, FileMode.Open, FileAccess.Read);

            // The localized path passes an in-memory reader, so the file stream is no longer
            // needed once this call returns.
            if (_reportType != ReportManager.ReportType.CustomReport)
            {
                lr.LoadReportDefinition(LocalizeMSReport(reportDefinition, title, filterDescription));
            }
            else
            {
                lr.LoadReportDefinition(reportDefinition);
            }
        }
        finally
        {
            // The null check covers a FileStream constructor that threw before the assignment.
            if (reportDefinition != null)
            {
                reportDefinition.Close();
            }
        }
    }

    /// <summary>
    /// Registers a subreport definition under subReportName. The same name is used for that
    /// subreport's data source on the main report, which Process_Subreport matches against
    /// e.ReportPath. Title and filter are passed empty, so any reportTitle or txtFilter textbox in
    /// a subreport comes out blank.
    /// </summary>
    private void loadMSSubReportDeff(LocalReport lr, string path, string subReportName)
    {
        Stream reportDefinition = null;

        try
        {
            reportDefinition = new FileStream(path, FileMode.Open, FileAccess.Read);

            lr.LoadSubreportDefinition(subReportName, LocalizeMSReport(reportDefinition, "", ""));
            
        }
        finally
        {
            if (reportDefinition != null)
            {
                reportDefinition.Close();
            }
        }
    }
    /// <summary>
    /// Supplies data when a Microsoft subreport is processed. It searches the main report's data
    /// sources for the one whose Name equals the subreport path, ignoring case, and adds its value
    /// under RepDataSet. When no name matches, nothing is added.
    /// </summary>
    private void Process_Subreport(object sender, SubreportProcessingEventArgs e)
    {
        LocalReport mainReport = (LocalReport)sender;
        // The loop body is the single if below; the break ends the search at the first match.
        foreach (ReportDataSource rds in mainReport.DataSources)
            if (e.ReportPath.Equals(rds.Name, StringComparison.InvariantCultureIgnoreCase))
            {
                // An empty table is replaced by a one-element list holding "unknownData". A
                // non-empty table, or a null Value, is passed through. For example,
                // OperatorDetails with 0 rows gets the list, and with 3 rows gets the table
                // itself.
                if (rds.Value != null && ((DataTable)rds.Value).Rows.Count <= 0)
                {

                    List<string> myList = new List<string>();
                    myList.Add("unknownData");
                    e.DataSources.Add(new ReportDataSource(
                            NAME_REPORT_DATASET, myList));
                    break;
                }

                e.DataSources.Add(new ReportDataSource(NAME_REPORT_DATASET, rds.Value));
                break;
            }
    }

    /// <summary>
    /// Unlike the Crystal version, both subreports always get the real
    /// GetOperatorDetailsReportTable data; whether each is shown is left to its Show parameter. The
    /// SubreportProcessing handler is attached before the subreport tables are registered, and both
    /// must be in place before rendering.
    /// </summary>
    private void initializeMSOperatorReport(string reportParameters)
    {
        OperatorsReportParameters reportParams = Utility.XmlStringToObject<OperatorsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_TITLE"), reportParams.GetDescription());
        DataTable dt = SqlDBManager.GetOperatorReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);

        // Each instance has its own LocalReport, so the handler is attached once per report.
        _rw.LocalReport.SubreportProcessing += new SubreportProcessingEventHandler(Process_Subreport);

        // This string is both the subreport name and the data source name, which is what lets
        // Process_Subreport pair them.
        string filename = "OperatorDetails";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.OperatorDetails, false), filename);
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        filename = "OperatorErrorDetails";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.OperatorErrorDetails, false), filename);
        // Fed by the same query as OperatorDetails; only the Show parameter differs.
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetOperatorDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        // The Show parameter receives "True" or "False", for example ShowOperatorDetails = "True"
        // when IsDetails is set.
        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, "OperatorDetails"), reportParams.IsDetails.ToString()));
        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, "OperatorErrorDetails"), reportParams.IsErrorsDetails.ToString()));
    }

    /// <summary>
    /// Operators report: one subreport, OperatorsDetails, always fed its real table and shown or
    /// hidden by ShowOperatorsDetails.
    /// </summary>
    private void initializeMSOperatorsReport(string reportParameters)
    {
        OperatorsReportParameters reportParams = Utility.XmlStringToObject<OperatorsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_OPERATORS_REPORT_TITLE"), reportParams.GetDescription());
        DataTable dt = SqlDBManager.GetAllOperatorsReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);

        _rw.LocalReport.SubreportProcessing += new SubreportProcessingEventHandler(Process_Subreport);

        string filename = "OperatorsDetails";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.OperatorsDetails, false), filename);
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetOperatorsDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        // filename still holds "OperatorsDetails", so the parameter is ShowOperatorsDetails.
        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, filename), reportParams.IsDetails.ToString()));
    }

    /// <summary>
    /// Documents report: the DocumentsDetails subreport is always fed, and its visibility follows
    /// IsBatchTypeDetails. The column label choices made on the Crystal path are not applied here.
    /// </summary>
    private void initializeMSDocumentsReport(string reportParameters)
    {
        DocumentsReportParameters reportParams = Utility.XmlStringToObject<DocumentsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_DOCUMENTS_REPORT_TITLE"), reportParams.GetDescription());

        DataTable dt = SqlDBManager.GetDocumentsReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);

        _rw.LocalReport.SubreportProcessing += new SubreportProcessingEventHandler(Process_Subreport);

        string filename = "DocumentsDetails";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.DocumentsDetails, false), filename);
        // The detail query runs with the caller's BatchParameterName; no GUID substitution happens
        // on this engine.
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, filename), reportParams.IsBatchTypeDetails.ToString()));
    }

    /// <summary>
    /// Client documents report: both subreports get the same detail query. The two Show parameters
    /// make at most one of them visible: details on with no batch type shows
    /// ClientDocumentsDetails, details on with a batch type shows
    /// ClientDocumentsDetailsByBatchType, and details off shows neither.
    /// </summary>
    private void initializeMSClientDocumentsReport(string reportParameters)
    {
        DocumentsReportParameters reportParams = Utility.XmlStringToObject<DocumentsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_CLIENTDOCUMENTS_REPORT_TITLE"), reportParams.GetDescription());

        DataTable dt = SqlDBManager.GetDocumentsReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);

        _rw.LocalReport.SubreportProcessing += new SubreportProcessingEventHandler(Process_Subreport);

        string filename = "ClientDocumentsDetails";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.ClientDocumentsDetails, false), filename);
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        filename = "ClientDocumentsDetailsByBatchType";
        loadMSSubReportDeff(_rw.LocalReport, getReportFilePath(ReportManager.ReportType.ClientDocumentsDetailsByBatchType, false), filename);
        // Same query as the subreport above, and SourceImagePath is left as given, unlike the
        // Crystal path.
        _rw.LocalReport.DataSources.Add(new ReportDataSource(filename, SqlDBManager.GetClientDocumentsDetailsReportTable(Configuration.CurrentConnectionString, reportParams)));

        // For example, IsDocumentTypeDetails true and BatchTypeId null give "True" here and
        // "False" for the by-batch-type parameter below.
        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, "ClientDocumentsDetails"), (reportParams.IsDocumentTypeDetails && reportParams.BatchTypeId == null).ToString()));

        _rw.LocalReport.SetParameters(new ReportParameter(string.Format(PREFIX_SHOWPARAMETER, "ClientDocumentsDetailsByBatchType"), (reportParams.IsDocumentTypeDetails && reportParams.BatchTypeId != null).ToString()));
    }

    /// <summary>
    /// Workstations report with no subreports: load the localized definition, then bind the table
    /// as RepDataSet.
    /// </summary>
    private void initializeMSWorkstationsReport(string reportParameters)
    {
        WorkstationsReportParameters reportParams = Utility.XmlStringToObject<WorkstationsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_WORKSTATIONS_REPORT_TITLE"), reportParams.GetDescription());

        DataTable dt = SqlDBManager.GetWorkstationsReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);
    }

    /// <summary>
    /// Exceptions report, built the same way as the workstations report.
    /// </summary>
    private void initializeMSExceptionsReport(string reportParameters)
    {
        ExceptionsReportParameters reportParams = Utility.XmlStringToObject<ExceptionsReportParameters>(reportParameters);

        loadMSReportDeff(_rw.LocalReport, getReportFilePath(_reportType, false), ResourceHelper.LoadResString("MSG_EXCEPTIONS_REPORT_TITLE"), reportParams.GetDescription());

        DataTable dt = SqlDBManager.GetExceptionsReportTable(Configuration.CurrentConnectionString, reportParams);
        ReportDataSource rds = new ReportDataSource(NAME_REPORT_DATASET, dt);
        _rw.LocalReport.DataSources.Add(rds);
    }

    /// <summary>
    /// StringWriter reports UTF-16 as its encoding, and XDocument.Save writes the writer's encoding
    /// into the XML declaration. Overriding Encoding makes the saved text declare UTF-8 instead.
    /// </summary>
    private class StringWriterEx : StringWriter
    {
        private Encoding encoding;
        public StringWriterEx(Encoding Encoding)
        {
            encoding = Encoding;
        }
        public override Encoding Encoding
        {
            get
            {
                return encoding;
            }
        }
    }


    /// <summary>
    /// Rewrites the report definition XML in memory and returns it as a reader. Each Textbox's
    /// first Value element is set by the textbox name. A name starting with reportTitle gets the
    /// title and one starting with txtFilter gets the description. Any other textbox whose value is
    /// not an expression, meaning it does not start with "=", gets the resource string named after
    /// the textbox if one exists. For example, lblTotal with value "Total" takes
    /// LoadResStringNullIfNoExists("lblTotal") when that is non-null; "=Sum(Fields!Pages.Value)" is
    /// left as it is.
    /// </summary>
    public static TextReader LocalizeMSReport(Stream reportDefinition, string title, string description)
    {
        // Rewound first, so the whole file is parsed even if the stream has already been read.
        reportDefinition.Position = 0;
        XmlTextReader xReader = new XmlTextReader(reportDefinition);
        // With XmlResolver null, external DTDs and entities referenced by the file are not fetched
        // during parsing.
        xReader.XmlResolver = null;
        XDocument xdoc = XDocument.Load(xReader);
        // Elements are matched in the root's own namespace, so definitions using any RDL schema
        // namespace are handled.
        XNamespace ns = xdoc.Root.Name.Namespace;
        foreach (XElement textBoxElement in xdoc.Descendants(ns + "Textbox"))
        {
            string name = textBoxElement.Attribute("Name").Value;
            // Only the first Value under the textbox is changed, in document order.
            XElement value = textBoxElement.Descendants(ns + "Value").First();
            if (value != null)
            {
                // Prefix matching ignores case, so names such as "ReportTitle2" also receive the
                // title.
                if (name.StartsWith("reportTitle", StringComparison.InvariantCultureIgnoreCase))
                {
                    value.Value = title;
                }
                else if (name.StartsWith("txtFilter", StringComparison.InvariantCultureIgnoreCase))
                {
                    value.Value = description;
                }
                else if (!value.Value.StartsWith("="))
                {
                    // When no resource exists for the name, the designer's text is kept.
                    string res = ResourceHelper.LoadResStringNullIfNoExists(name);
                    if (res != null)
                    {
                        value.Value = res;
                    }
                }
            }
        }
        // Saving through the UTF-8 writer keeps the declaration consistent with the text handed to
        // LocalReport.
        StringWriterEx sw = new StringWriterEx(Encoding.UTF8);
        xdoc.Save(sw);
        // The returned StringReader holds the full text independently of the input stream, so the
        // caller can close that stream.
        StringReader outputReader = new StringReader(sw.ToString());
        return outputReader;
    }

    #endregion
}
