namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Provides information for the root node of the document template.
  /// </summary>
  public class TemplateRoot : TemplateFieldBase
  {
    /// <summary>
    /// Initializes a new instance of the <see cref="TemplateRoot"/> class.
    /// </summary>
    public TemplateRoot()
      : base(0, TemplateFieldType.Section, string.Empty, string.Empty, false, false, true, false, 0,
      new TemplateFieldRuleSettings(false, false, false, false))
    {
    }
  }
}
