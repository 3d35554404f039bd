// Stand-in for Microsoft.Reporting.WebForms (not served here): the report viewer control, a plain renderer.
// It does not lay out pages. From the loaded .rdlc definition it shows the report's title and filter text
// boxes, the parameters set on the report, each table (Table or Tablix) of the body as an HTML table over
// its data set (header rows as written, detail rows once per data row; "=Fields!X.Value" and
// "=Parameters!X.Value" are evaluated, other expressions are shown as written) and each subreport whose
// Hidden expression is not true, with the data its owner hands in through SubreportProcessing.
// Without a definition it shows every data source as a table of all its columns.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text.RegularExpressions;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Xml.Linq;

namespace Microsoft.Reporting.WebForms
{
    public class ReportViewer : WebControl
    {
        private static readonly Regex FieldExpression = new Regex(@"^=\s*Fields!(\w+)\.Value\s*$", RegexOptions.IgnoreCase);
        private static readonly Regex ParameterExpression = new Regex(@"^=\s*(Not\s+)?Parameters!(\w+)\.Value\s*$", RegexOptions.IgnoreCase);

        public ReportViewer() : base(HtmlTextWriterTag.Div)
        {
            LocalReport = new LocalReport();
        }

        public LocalReport LocalReport { get; private set; }

        /// <summary>
        /// Stored but never read by this stub's rendering, unlike the real control, where it makes
        /// the viewer grow to the size of the rendered report.
        /// </summary>
        public bool SizeToReportContent { get; set; }

        /// <summary>
        /// Defaults to false here and is never read, while the real control shows its toolbar by
        /// default.
        /// </summary>
        public bool ShowToolBar { get; set; }

        /// <summary>
        /// Only swaps in a fresh LocalReport, so the old report's data sources, parameters and
        /// SubreportProcessing handlers are dropped; the real Reset also returns the control's
        /// other settings to their defaults.
        /// </summary>
        public void Reset()
        {
            LocalReport = new LocalReport();
        }

        /// <summary>
        /// The real control lays out and serves the report page by page; this stub writes the whole
        /// report inline in one pass.
        /// </summary>
        protected override void RenderContents(HtmlTextWriter writer)
        {
            XDocument definition = LocalReport.Definition;
            if (definition == null || definition.Root == null)
            {
                foreach (ReportDataSource ds in LocalReport.DataSources)
                    RenderAllColumns(writer, ds);
                return;
            }

            foreach (XElement textbox in Named(definition.Root, "Textbox"))
            {
                string name = (string)textbox.Attribute("Name") ?? "";
                if (name.StartsWith("reportTitle", StringComparison.OrdinalIgnoreCase))
                    writer.Write("<h2 class=\"ReportTitle\">{0}</h2>", HttpUtility.HtmlEncode(Value(textbox)));
                else if (name.StartsWith("txtFilter", StringComparison.OrdinalIgnoreCase) && Value(textbox).Length > 0)
                    writer.Write("<p class=\"ReportFilter\">{0}</p>", HttpUtility.HtmlEncode(Value(textbox)));
            }

            if (LocalReport.Parameters.Count > 0)
            {
                writer.Write("<table class=\"ReportParameters\">");
                foreach (ReportParameter p in LocalReport.Parameters)
                    writer.Write("<tr><th>{0}</th><td>{1}</td></tr>", HttpUtility.HtmlEncode(p.Name), HttpUtility.HtmlEncode(ParameterValue(p.Name)));
                writer.Write("</table>");
            }

            RenderBody(writer, definition.Root, name => LocalReport.DataSources[name], true);
        }

        /// <summary>The tables and subreports of a report (or subreport) body, in the order written.</summary>
        private void RenderBody(HtmlTextWriter writer, XElement report, Func<string, ReportDataSource> data, bool isMainReport)
        {
            Dictionary<string, XElement> dataSets = Named(report, "DataSet").ToDictionary(d => (string)d.Attribute("Name") ?? "", StringComparer.OrdinalIgnoreCase);
            foreach (XElement item in report.Descendants().Where(e => e.Name.LocalName == "Table" || e.Name.LocalName == "Tablix" || e.Name.LocalName == "Subreport"))
            {
                if (item.Name.LocalName == "Subreport")
                {
                    // Subreports inside a subreport are never rendered here, because isMainReport
                    // is false for them, whereas the real engine processes nested subreports.
                    if (isMainReport && !IsHidden(item))
                        RenderSubreport(writer, (string)Child(item, "ReportName"));
                    continue;
                }
                string dataSetName = (string)Child(item, "DataSetName") ?? dataSets.Keys.FirstOrDefault() ?? "";
                XElement dataSet;
                dataSets.TryGetValue(dataSetName, out dataSet);
                RenderTable(writer, item, dataSet, data(dataSetName));
            }
        }

        private void RenderSubreport(HtmlTextWriter writer, string reportName)
        {
            XDocument definition = LocalReport.GetSubreportDefinition(reportName);
            if (definition == null || definition.Root == null)
                return;
            ReportDataSourceCollection data = LocalReport.GetSubreportData(reportName);
            writer.Write("<div class=\"Subreport\" data-report=\"{0}\">", HttpUtility.HtmlAttributeEncode(reportName));
            RenderBody(writer, definition.Root, name => data[name], false);
            writer.Write("</div>");
        }

        /// <summary>Rows without field expressions are header (or footer) rows, written once; the others repeat per data row.</summary>
        private void RenderTable(HtmlTextWriter writer, XElement table, XElement dataSet, ReportDataSource ds)
        {
            DataTable rows = ds == null ? null : ds.Value as DataTable;
            if (rows == null && ds != null && ds.Value is DataView)
                rows = ((DataView)ds.Value).ToTable();
            Dictionary<string, string> fields = dataSet == null ? new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
                : Named(dataSet, "Field").ToDictionary(f => (string)f.Attribute("Name") ?? "", f => (string)Child(f, "DataField") ?? (string)f.Attribute("Name"), StringComparer.OrdinalIgnoreCase);

            writer.Write("<table class=\"ReportTable\" border=\"1\" cellspacing=\"0\" cellpadding=\"3\" data-name=\"{0}\">", HttpUtility.HtmlAttributeEncode((string)table.Attribute("Name") ?? ""));
            bool anyRow = rows != null && rows.Rows.Count > 0;
            foreach (XElement row in table.Descendants().Where(e => e.Name.LocalName == "TableRow" || e.Name.LocalName == "TablixRow"))
            {
                List<XElement> cells = Named(row, "Textbox").ToList();
                // A row counts as a detail row only if it holds a field expression, not by tablix
                // grouping, so a group header that shows a field repeats once per data row here.
                bool isDetail = cells.Any(c => FieldExpression.IsMatch(Value(c)));
                if (!isDetail)
                {
                    writer.Write("<tr>");
                    foreach (XElement cell in cells)
                        writer.Write("<th>{0}</th>", HttpUtility.HtmlEncode(Evaluate(Value(cell), null, fields)));
                    writer.Write("</tr>");
                }
                else if (anyRow)
                {
                    foreach (DataRow data in rows.Rows)
                    {
                        writer.Write("<tr>");
                        foreach (XElement cell in cells)
                            writer.Write("<td>{0}</td>", HttpUtility.HtmlEncode(Evaluate(Value(cell), data, fields)));
                        writer.Write("</tr>");
                    }
                }
            }
            writer.Write("</table>");
            if (!anyRow)
                writer.Write("<p class=\"ReportNoRows\">{0}</p>", HttpUtility.HtmlEncode((string)Child(table, "NoRows") ?? ""));
        }

        /// <summary>
        /// Only a whole-value =Fields!X.Value or =Parameters!X.Value is evaluated; anything else,
        /// e.g. =Sum(Fields!Qty.Value), comes back as its literal text, where the real engine
        /// computes it.
        /// </summary>
        private string Evaluate(string expression, DataRow row, Dictionary<string, string> fields)
        {
            Match m = FieldExpression.Match(expression);
            if (m.Success)
            {
                if (row == null)
                    return "";
                string column;
                if (!fields.TryGetValue(m.Groups[1].Value, out column))
                    column = m.Groups[1].Value;
                return row.Table.Columns.Contains(column) ? Convert.ToString(row[column]) : "";
            }
            m = ParameterExpression.Match(expression);
            if (m.Success)
                return ParameterValue(m.Groups[2].Value);
            return expression;
        }

        /// <summary>A subreport is left out when its Hidden value is "true" or evaluates to it.</summary>
        private bool IsHidden(XElement item)
        {
            XElement visibility = Child(item, "Visibility");
            string hidden = visibility == null ? null : (string)Child(visibility, "Hidden");
            if (string.IsNullOrEmpty(hidden))
                return false;
            Match m = ParameterExpression.Match(hidden);
            bool value = m.Success ? string.Equals(ParameterValue(m.Groups[2].Value), "true", StringComparison.OrdinalIgnoreCase)
                                   : string.Equals(hidden.Trim(), "true", StringComparison.OrdinalIgnoreCase);
            return m.Success && m.Groups[1].Success ? !value : value;
        }

        private string ParameterValue(string name)
        {
            ReportParameter p = LocalReport.Parameters.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase));
            if (p == null)
                return "";
            string[] values = new string[p.Values.Count];
            p.Values.CopyTo(values, 0);
            return string.Join(", ", values);
        }

        private static IEnumerable<XElement> Named(XElement root, string localName)
        {
            return root.Descendants().Where(e => e.Name.LocalName == localName);
        }

        private static XElement Child(XElement element, string localName)
        {
            return element.Elements().FirstOrDefault(e => e.Name.LocalName == localName);
        }

        private static string Value(XElement textbox)
        {
            XElement value = textbox.Descendants().FirstOrDefault(e => e.Name.LocalName == "Value");
            return value == null ? "" : value.Value;
        }

        private static void RenderAllColumns(HtmlTextWriter writer, ReportDataSource ds)
        {
            writer.Write("<table class=\"ReportTable\" border=\"1\" cellspacing=\"0\" cellpadding=\"3\" data-name=\"{0}\">", HttpUtility.HtmlAttributeEncode(ds.Name ?? ""));
            DataTable table = ds.Value as DataTable;
            if (table == null && ds.Value is DataView)
                table = ((DataView)ds.Value).ToTable();
            if (table != null)
            {
                writer.Write("<tr>");
                foreach (DataColumn c in table.Columns)
                    writer.Write("<th>{0}</th>", HttpUtility.HtmlEncode(c.ColumnName));
                writer.Write("</tr>");
                foreach (DataRow row in table.Rows)
                {
                    writer.Write("<tr>");
                    foreach (object item in row.ItemArray)
                        writer.Write("<td>{0}</td>", HttpUtility.HtmlEncode(Convert.ToString(item)));
                    writer.Write("</tr>");
                }
            }
            else if (ds.Value is IEnumerable)
            {
                foreach (object item in (IEnumerable)ds.Value)
                    writer.Write("<tr><td>{0}</td></tr>", HttpUtility.HtmlEncode(Convert.ToString(item)));
            }
            writer.Write("</table>");
        }
    }
}
