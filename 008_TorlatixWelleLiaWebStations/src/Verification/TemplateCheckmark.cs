namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Provides information about a document template checkmark.
  /// </summary>
  public class TemplateCheckmark : TemplateFieldBase
  {
    /// <summary>
    /// Initializes a new instance of the <see cref="TemplateCheckmark"/> class.
    /// </summary>
    /// <param name="id">Document template checkmark identifier.</param>
    /// <param name="name">Document template checkmark name.</param>
    /// <param name="caption">Document template checkmark caption.</param>
    /// <param name="isRepetetive">Determine whether only one checkmark from the group can be selected or not.</param>
    /// <param name="isReadOnly">Determine whether the checkmark is read-only or not.</param>
    /// <param name="isVisible">Determine whether the checkmark is visible for verification or not.</param>
    /// <param name="isSummary">Determine whether the checkmark is a group object or not.</param>
    /// <param name="maxRegionsCount">Maximum checkmarks count.</param>
    /// <param name="ruleSettings">Rule settings.</param>
    public TemplateCheckmark(
      int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary,
      int maxRegionsCount, TemplateFieldRuleSettings ruleSettings)
        : base(id, TemplateFieldType.Checkmark, name, caption, isRepetetive, isReadOnly, isVisible, isSummary,
          maxRegionsCount, ruleSettings)
    {
    }
  }
}
