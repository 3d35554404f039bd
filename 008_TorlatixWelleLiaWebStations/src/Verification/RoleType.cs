namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Role types of the application server that the station tells apart; GeneralInformation.CurrentRole holds
	/// one of them.
	/// </summary>
	public static class RoleType
	{
		/// <summary>
		/// The verification operator, the role a verification session opens with by default.
		/// </summary>
		public const int UserRole = 3;

		/// <summary>
		/// The front-office client user (ApplicationServerWrapper.FrontOfficeRoleType).
		/// </summary>
		public const int ClientUser = 13;
	}
}
