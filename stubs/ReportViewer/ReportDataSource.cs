// Stand-in for Microsoft.Reporting.WebForms (not served here): a named data source of a LocalReport.
namespace Microsoft.Reporting.WebForms
{
    public sealed class ReportDataSource
    {
        public ReportDataSource()
        {
        }

        public ReportDataSource(string name, object dataSourceValue)
        {
            Name = name;
            Value = dataSourceValue;
        }

        public string Name { get; set; }

        /// <summary>A DataTable, DataView or an enumerable of values.</summary>
        public object Value { get; set; }
    }
}
