/*
 * Stages of a verification run, from invalid XML or nothing to verify through completion.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>The enum represents current verification stage</summary>
	public enum VerificationStage
	{
		InvalidXml,
		NothingToVerify,
		NothingToVerifyFromLocalStorage,
		GroupVerification,
		CheckmarkGroupVerification,
		ContextVerification,
		VerificationCompleted
	}
}
