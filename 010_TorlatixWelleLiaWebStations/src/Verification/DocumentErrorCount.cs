/*
 * Holds one document's counts of errors, warnings, uncertain fields and uncertain characters as
 * settable integer properties, with no logic tying them together.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class DocumentErrorCount
    {
        public int AssemblingErrorCount { get; set; }
        public int UnmatchedErrorCount { get; set; }
        public int RuleErrorCount { get; set; }
        public int RuleWarningCount { get; set; }
        public int FormatErrorCount { get; set; }
        public int FormatWarningCount { get; set; }
        public int UncertainFieldCount { get; set; }
        public int UncertainCharacterCount { get; set; }
    }
}
