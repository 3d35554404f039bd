/*
 * Holds the choice recorded by the three cancel prompt buttons.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public enum CancelPromptResult
	{
		SaveChanges,
		DoNotSaveChanges,

		DoNotCancel
	}
}
