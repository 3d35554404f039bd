namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    
    
    public partial class Role {
        
        /// <summary>
        /// Role type of the verification operator (Role.Type).
        /// </summary>
        public const int Verifier = RoleType.UserRole;
    }
}
