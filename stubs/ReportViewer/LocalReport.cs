// Stand-in for Microsoft.Reporting.WebForms (not served here): a report processed on the web server.
// It keeps the loaded definitions (.rdlc XML), data sources and parameters; ReportViewer shows them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Linq;

namespace Microsoft.Reporting.WebForms
{
    public sealed class LocalReport
    {
        private readonly Dictionary<string, XDocument> _subreports = new Dictionary<string, XDocument>(StringComparer.OrdinalIgnoreCase);
        private readonly List<ReportParameter> _parameters = new List<ReportParameter>();

        public LocalReport()
        {
            DataSources = new ReportDataSourceCollection();
        }

        public ReportDataSourceCollection DataSources { get; private set; }

        public string ReportPath { get; set; }

        public event SubreportProcessingEventHandler SubreportProcessing;

        /// <summary>The loaded report definition, or null.</summary>
        public XDocument Definition { get; private set; }

        public IList<ReportParameter> Parameters
        {
            get { return _parameters.AsReadOnly(); }
        }

        public void LoadReportDefinition(Stream report)
        {
            Definition = XDocument.Load(report);
        }

        public void LoadReportDefinition(TextReader report)
        {
            Definition = XDocument.Load(report);
        }

        public void LoadSubreportDefinition(string reportName, Stream report)
        {
            _subreports[reportName] = XDocument.Load(report);
        }

        public void LoadSubreportDefinition(string reportName, TextReader report)
        {
            _subreports[reportName] = XDocument.Load(report);
        }

        public IEnumerable<string> SubreportNames
        {
            get { return _subreports.Keys; }
        }

        /// <summary>The definition loaded for a subreport name, or null.</summary>
        public XDocument GetSubreportDefinition(string reportName)
        {
            XDocument definition;
            return reportName != null && _subreports.TryGetValue(reportName, out definition) ? definition : null;
        }

        public void SetParameters(ReportParameter parameter)
        {
            SetParameters(new[] { parameter });
        }

        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter p in parameters)
            {
                // Any name is accepted here and replaces an earlier value of the same name; the
                // real class checks names against the report definition.
                _parameters.RemoveAll(x => string.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase));
                _parameters.Add(p);
            }
        }

        /// <summary>
        /// Empty in this stub, unlike the real LocalReport, which makes the report be processed
        /// again with current data on its next render.
        /// </summary>
        public void Refresh()
        {
        }

        /// <summary>Asks the report's owner for the data of a subreport, as the report engine does.</summary>
        public ReportDataSourceCollection GetSubreportData(string reportName)
        {
            SubreportProcessingEventArgs e = new SubreportProcessingEventArgs(reportName);
            SubreportProcessingEventHandler handler = SubreportProcessing;
            if (handler != null)
                handler(this, e);
            return e.DataSources;
        }
    }
}
