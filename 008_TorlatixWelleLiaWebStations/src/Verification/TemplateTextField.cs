/*
 * Defines a text-type template field, which adds a maximum length to the common template field
 * settings.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
  public class TemplateTextField : TemplateFieldBase
  {
    public int MaxLength
    {
      get { return _maxLength; }
    }
    
    public TemplateTextField(int id, string name, string caption, bool isRepetetive, 
      bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, 
      int maxLength, TemplateFieldRuleSettings ruleSettings)
      : base(id, TemplateFieldType.Text, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
    {
      // Zero is accepted and negative lengths are rejected. The field type is fixed to `Text` in
      // the base call.
      Assertions.ArgumentValid(maxLength >= 0);
      _maxLength = maxLength;
    }

    private int _maxLength;
  }
}
