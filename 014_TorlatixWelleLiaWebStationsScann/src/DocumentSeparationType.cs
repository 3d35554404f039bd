/*
 * Six document separation choices, numbered 0 (Never) to 5 (OnePerFile) in declaration order.
 */
namespace Torlatix.WelleLia.WebStations.Scanning
{
    public enum DocumentSeparationType
    {
        Never,
	    OnePerBatch,
	    EveryNPages,
        Barcode,
        EmptyPage,
        OnePerFile,
    }
}
