/*
 * Three modes for verifying a field: always, when uncertain, never.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public enum FieldVerificationMode
	{
		VerifyAlways,
		VerifyUncertain,
		VerifyNever
	}
}
