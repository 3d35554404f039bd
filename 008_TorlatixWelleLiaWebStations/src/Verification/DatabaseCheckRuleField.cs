/*
 * One column-to-field pair of a database check rule, fixed when it is constructed.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
  public class DatabaseCheckRuleField {
    public DatabaseCheckRuleField(string column, string field) {
      Column = column;
      Field = field;
    }

    public string Column { get; private set; }
    public string Field { get; private set; }
  }
}
