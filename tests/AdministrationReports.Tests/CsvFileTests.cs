using System;
using Xunit;

namespace AdministrationReports.Tests
{
    /// <summary>The CSV file that a grid page's Save gives.</summary>
    [Collection(ReportData.Collection)]
    public class CsvFileTests
    {
        [Fact]
        public void HeaderLineHasAFieldForEachColumnWhenTheFirstColumnHasNoHeader()
        {
            // the sessions grid's first column (its check boxes) has no header text
            string session = Stations.OpenSession();
            try
            {
                using (var b = new Browser())
                {
                    b.Get("Sessions.aspx").Post(button: "btnSave");
                    string[] lines = b.Html.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                    Assert.True(lines.Length > 1, b.Text);
                    Assert.Equal(lines[1].Split(';').Length, lines[0].Split(';').Length);
                    // each value stands under its own header
                    int id = Array.IndexOf(lines[0].Split(';'), "Id");
                    Assert.Contains(lines, l => l.Split(';')[id] == session);
                }
            }
            finally
            {
                Stations.CloseSession(session);
            }
        }
    }
}
