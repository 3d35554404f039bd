// Part of the application-server stand-in: the DbCache service (look-up tables that the verification editor
// searches while typing and edits), at /WelleLia11/Server/WebServices.dll?Handler=DbCache (nginx rewrites it to
// DbCache.asmx). Rows are kept per project and cache name in the store (DbCacheRows, DbCacheValues).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace AppServer
{
    [XmlType(Namespace = Version2.NS)]
    public class SearchPair
    {
        public string FieldName;
        public string FieldValue;
    }

    [XmlType(Namespace = Version2.NS)]
    public class SimpleResultField
    {
        public string FieldName;
        public string FieldValue;
    }

    [XmlType(Namespace = Version2.NS)]
    public class SimpleResultRow
    {
        [XmlArrayItem("SimpleResultField")] public SimpleResultField[] Fields;
    }

    [XmlType(Namespace = Version2.NS)]
    public class SearchResultField
    {
        public string FieldName;
        public string FieldValue;
        /// <summary>How many leading characters of the value matched the search.</summary>
        public string SymbolHits;
    }

    [XmlType(Namespace = Version2.NS)]
    public class SearchResultRow
    {
        [XmlArrayItem("SearchResultField")] public SearchResultField[] ResultFields;
    }

    [WebService(Namespace = Version2.NS)]
    [WebServiceBinding(Name = "WelleLiaWebServiceSoap", Namespace = Version2.NS)]
    [SoapDocumentService(RoutingStyle = SoapServiceRoutingStyle.RequestElement)]
    public class DbCache : WebService
    {
        const string NS = Version2.NS;

        /// <summary>Rows of the cache whose values start with every searched value (case-insensitive), as column→value maps.</summary>
        static List<KeyValuePair<int, Dictionary<string, string>>> Find(int projectId, string cacheName, SearchPair[] pairs, int max)
        {
            var rows = new List<KeyValuePair<int, Dictionary<string, string>>>();
            var ids = Store.Query("SELECT Id FROM DbCacheRows WHERE ProjectId=@p0 AND CacheName=@p1 ORDER BY Id", r => r.I("Id"), projectId, cacheName ?? "");
            foreach (int id in ids)
            {
                var values = Store.Query("SELECT Col, Value FROM DbCacheValues WHERE RowId=@p0 ORDER BY rowid", r => new KeyValuePair<string, string>(r.S("Col"), r.S("Value")), id)
                    .ToDictionary(p => p.Key, p => p.Value, StringComparer.OrdinalIgnoreCase);
                bool match = (pairs ?? new SearchPair[0]).Where(p => p != null && !string.IsNullOrEmpty(p.FieldValue))
                    .All(p => values.TryGetValue(p.FieldName ?? "", out string v) && v.StartsWith(p.FieldValue, StringComparison.OrdinalIgnoreCase));
                if (!match) continue;
                rows.Add(new KeyValuePair<int, Dictionary<string, string>>(id, values));
                if (max > 0 && rows.Count >= max) break;
            }
            return rows;
        }

        static void Write(int rowId, string[] columns, string[] values)
        {
            columns = columns ?? new string[0];
            values = values ?? new string[0];
            if (columns.Length != values.Length) throw Workflow.Fault("Columns and values differ in number.");
            for (int i = 0; i < columns.Length; i++)
                Store.Exec("INSERT OR REPLACE INTO DbCacheValues (RowId, Col, Value) VALUES (@p0,@p1,@p2)", rowId, columns[i], values[i] ?? "");
        }

        [WebMethod]
        [SoapDocumentMethod("#SimpleSelect", RequestNamespace = NS, ResponseNamespace = NS, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlArray("return"), XmlArrayItem("SimpleResultRow")]
        public SimpleResultRow[] SimpleSelect(int projectId, int templateId, int templateVersion, string cacheName, [XmlArrayItem("SearchPair")] SearchPair[] searchPairs, int maxRowsCount)
        {
            return Find(projectId, cacheName, searchPairs, maxRowsCount).Select(r => new SimpleResultRow
            {
                Fields = r.Value.Select(v => new SimpleResultField { FieldName = v.Key, FieldValue = v.Value }).ToArray()
            }).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethod("#InvoiceLookup", RequestNamespace = NS, ResponseNamespace = NS, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlArray("return"), XmlArrayItem("SearchResultRow")]
        public SearchResultRow[] InvoiceLookup(int projectId, int templateId, int templateVersion, string cacheName, [XmlArrayItem("SearchPair")] SearchPair[] searchPairs, string editableFieldName, int editableFieldCursorPos)
        {
            var searched = (searchPairs ?? new SearchPair[0]).Where(p => p != null && p.FieldName != null).ToDictionary(p => p.FieldName, p => p.FieldValue ?? "", StringComparer.OrdinalIgnoreCase);
            // the field being edited is searched up to the cursor
            if (editableFieldName != null && searched.TryGetValue(editableFieldName, out string typed) && editableFieldCursorPos >= 0 && editableFieldCursorPos < typed.Length)
                searched[editableFieldName] = typed.Substring(0, editableFieldCursorPos);
            var pairs = searched.Select(p => new SearchPair { FieldName = p.Key, FieldValue = p.Value }).ToArray();
            return Find(projectId, cacheName, pairs, 0).Select(r => new SearchResultRow
            {
                ResultFields = r.Value.Select(v => new SearchResultField
                {
                    FieldName = v.Key, FieldValue = v.Value,
                    SymbolHits = (searched.TryGetValue(v.Key, out string s) ? s.Length : 0).ToString()
                }).ToArray()
            }).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethod("#AddRecord", RequestNamespace = NS, ResponseNamespace = NS, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public string AddRecord(int projectId, int templateId, int templateVersion, string cacheName, [XmlArrayItem("column")] string[] columns, [XmlArrayItem("value")] string[] values)
        {
            if (string.IsNullOrEmpty(cacheName)) throw Workflow.Fault("No cache name given.");
            lock (Store.Sync)
            {
                int id = Store.Insert("INSERT INTO DbCacheRows (ProjectId, CacheName) VALUES (@p0,@p1)", projectId, cacheName);
                Write(id, columns, values);
                return id.ToString();
            }
        }

        [WebMethod]
        [SoapDocumentMethod("#UpdateRecord", RequestNamespace = NS, ResponseNamespace = NS, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public void UpdateRecord(int projectId, int templateId, int templateVersion, string cacheName, string primaryKey, [XmlArrayItem("column")] string[] columns, [XmlArrayItem("value")] string[] values)
        {
            int id;
            if (!int.TryParse(primaryKey, out id) || Store.Scalar<int>("SELECT COUNT(*) FROM DbCacheRows WHERE Id=@p0 AND ProjectId=@p1 AND CacheName=@p2", id, projectId, cacheName ?? "") == 0)
                throw Workflow.Fault("Record {0} does not exist in {1}.", primaryKey, cacheName);
            Write(id, columns, values);
        }
    }
}
