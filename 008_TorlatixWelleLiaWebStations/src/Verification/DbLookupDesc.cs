/*
 * Describes one database lookup: the database name, its field mappings, a main column name and a
 * primary flag. The values are stored exactly as passed, with no validation, and the list
 * reference is shared with the caller.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class DbLookupDesc
  {
    public DbLookupDesc(string dbName, List<FieldMappingDesc> fields, string mainColumnName, bool hasPrimary)
    {
      DbName = dbName;
      Fields = fields;
      MainColumnName = mainColumnName;
      HasPrimary = hasPrimary;
    }

    public string DbName { get; set; }
    public List<FieldMappingDesc> Fields { get; set; }
    public string MainColumnName { get; set; }
    public bool HasPrimary { get; set; }
  }
}
