using System.Net.Http;
using System.Text;

namespace AdministrationReports.Tests
{
    /// <summary>The script-service call the auto-complete extender makes (JSON: prefixText, count, contextKey).</summary>
    public static class AutoComplete
    {
        public static string Suggest(Browser b, string method, string prefix, string contextKey)
        {
            string json = "{\"prefixText\":\"" + prefix + "\",\"count\":10,\"contextKey\":\"" + contextKey + "\"}";
            return b.PostJson("BatchZoneServices.asmx/" + method, json);
        }
    }
}
