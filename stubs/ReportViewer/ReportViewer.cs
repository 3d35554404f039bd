// Stand-in for Microsoft.Reporting.WebForms (not served here): the report viewer control. It does not
// lay out the .rdlc definition; it renders the report's title, its parameters and each data source
// (and each subreport's data) as an HTML table.
using System;
using System.Collections;
using System.Data;
using System.Linq;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Xml.Linq;

namespace Microsoft.Reporting.WebForms
{
    public class ReportViewer : WebControl
    {
        public ReportViewer() : base(HtmlTextWriterTag.Div)
        {
            LocalReport = new LocalReport();
        }

        public LocalReport LocalReport { get; private set; }

        public bool SizeToReportContent { get; set; }

        public bool ShowToolBar { get; set; }

        public void Reset()
        {
            LocalReport = new LocalReport();
        }

        protected override void RenderContents(HtmlTextWriter writer)
        {
            string title = TextboxValue(LocalReport.Definition, "reportTitle");
            if (!string.IsNullOrEmpty(title))
                writer.Write("<h2 class=\"ReportTitle\">{0}</h2>", HttpUtility.HtmlEncode(title));
            string filter = TextboxValue(LocalReport.Definition, "txtFilter");
            if (!string.IsNullOrEmpty(filter))
                writer.Write("<p class=\"ReportFilter\">{0}</p>", HttpUtility.HtmlEncode(filter));

            if (LocalReport.Parameters.Count > 0)
            {
                writer.Write("<table class=\"ReportParameters\">");
                foreach (ReportParameter p in LocalReport.Parameters)
                {
                    string[] values = new string[p.Values.Count];
                    p.Values.CopyTo(values, 0);
                    writer.Write("<tr><th>{0}</th><td>{1}</td></tr>", HttpUtility.HtmlEncode(p.Name), HttpUtility.HtmlEncode(string.Join(", ", values)));
                }
                writer.Write("</table>");
            }

            foreach (ReportDataSource ds in LocalReport.DataSources)
                RenderDataSource(writer, ds);

            foreach (string name in LocalReport.SubreportNames.ToList())
                foreach (ReportDataSource ds in LocalReport.GetSubreportData(name))
                    RenderDataSource(writer, new ReportDataSource(name, ds.Value));
        }

        /// <summary>The value of the first text box whose name starts with the given one (any case).</summary>
        private static string TextboxValue(XDocument definition, string name)
        {
            if (definition == null || definition.Root == null)
                return null;
            XElement textbox = definition.Descendants().FirstOrDefault(e => e.Name.LocalName == "Textbox"
                && ((string)e.Attribute("Name") ?? "").StartsWith(name, System.StringComparison.OrdinalIgnoreCase));
            if (textbox == null)
                return null;
            XElement value = textbox.Descendants().FirstOrDefault(e => e.Name.LocalName == "Value");
            return value == null ? null : value.Value;
        }

        private static void RenderDataSource(HtmlTextWriter writer, ReportDataSource ds)
        {
            writer.Write("<table class=\"ReportTable\" border=\"1\" cellspacing=\"0\" cellpadding=\"3\" data-source=\"{0}\">", HttpUtility.HtmlAttributeEncode(ds.Name ?? ""));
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
