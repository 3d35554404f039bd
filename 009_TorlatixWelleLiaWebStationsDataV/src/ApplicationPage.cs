/*
 * Lists three verification page kinds: group, checkmark and context.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public enum ApplicationPage
	{
		GroupVerificationPage,
		CheckmarkVerificationPage,
		ContextVerificationPage
	}
}
