/*
 * Plain holder of per-document counters for assembling, unmatched, rule, format and uncertainty
 * errors and warnings, with no logic; each starts at zero.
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
