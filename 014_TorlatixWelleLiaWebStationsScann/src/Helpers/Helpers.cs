// The namespace Torlatix.WelleLia.WebStations.Scanning.Helpers, which ImportingChildWindow and
// InstallPromptChildWindow import; none of its types is used by the code here.
namespace Torlatix.WelleLia.WebStations.Scanning.Helpers
{
}
