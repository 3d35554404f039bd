/*
 * Validates a checkmark group: it counts the group's checked checkmarks and compares the count
 * with the minimum and maximum set on the group's template.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class CheckmarkGroupFormatRule : ClientFormatRule
    {
        private DocumentCheckmarkGroup _checkmarkGroup;

        public CheckmarkGroupFormatRule(DocumentCheckmarkGroup checkmarkGroup, RuleErrorCriticality errorCriticality)
            : base(checkmarkGroup, errorCriticality)
        {
            _checkmarkGroup = checkmarkGroup;
        }

        protected override void DoCheck()
        {
            int checkedCount = 0;
            foreach (DocumentCheckmark checkmark in _checkmarkGroup.Descendants)
            {
                if (checkmark.Value)
                    checkedCount++;
            }

            // The cast throws InvalidCastException if the template field is of another type.
            var templateCheckMarkGroup = (TemplateCheckmarkGroup)_checkmarkGroup.TemplateField;
            // Example with minimum 1 and maximum 1: no checked mark gives the select-one error,
            // two give the multiple-selection error, and exactly one clears the error.
            if (checkedCount < templateCheckMarkGroup.MinSelectedCount)
                SetError(Resources.RuleErrorStrings.SelectOneCheckmark);
            else if (checkedCount > templateCheckMarkGroup.MaxSelectedCount)
                SetError(Resources.RuleErrorStrings.MultipleSelectionProhibited);
            else
                ClearError();
        }
    }
}
