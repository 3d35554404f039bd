/*
 * Describes a named check against a data source through its column-to-field pairs. HasPrimary is
 * the only member that can be set after construction.
 */
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
  public class DatabaseCheckRule {

    public DatabaseCheckRule(string name, string dataSourceName, IEnumerable<DatabaseCheckRuleField> fields) {
      Name = name;
      DataSourceName = dataSourceName;
      // Copied into an array, so later changes to the caller's sequence are not seen. A null
      // sequence throws here.
      Fields = fields.ToArray();
    }

    public string Name { get; private set; }
    public string DataSourceName { get; private set; }
    public IEnumerable<DatabaseCheckRuleField> Fields { get; private set; }

    public bool HasPrimary { get; set; }
  }
}
