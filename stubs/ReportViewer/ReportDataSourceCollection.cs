// Stand-in for Microsoft.Reporting.WebForms (not served here): the data sources of a report.
using System.Collections.ObjectModel;

namespace Microsoft.Reporting.WebForms
{
    public sealed class ReportDataSourceCollection : Collection<ReportDataSource>
    {
        public ReportDataSource this[string name]
        {
            get
            {
                foreach (ReportDataSource item in this)
                    if (string.Equals(item.Name, name, System.StringComparison.OrdinalIgnoreCase))
                        return item;
                return null;
            }
        }
    }
}
