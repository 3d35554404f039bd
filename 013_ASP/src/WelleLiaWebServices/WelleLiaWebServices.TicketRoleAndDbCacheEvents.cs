#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public event GetTicketsCompletedEventHandler GetTicketsCompleted;
        public event GetLoggedOnUserNameCompletedEventHandler GetLoggedOnUserNameCompleted;
        public event GetBLOBCompletedEventHandler GetBLOBCompleted;
        public event SendBLOBCompletedEventHandler SendBLOBCompleted;
        public event GetStatisticsCompletedEventHandler GetStatisticsCompleted;
        public event GetWorkstationTypesCompletedEventHandler GetWorkstationTypesCompleted;
        public event SaveWorkstationTypesCompletedEventHandler SaveWorkstationTypesCompleted;
        public event AddWorkstationTypeCompletedEventHandler AddWorkstationTypeCompleted;
        public event DeleteWorkstationTypeCompletedEventHandler DeleteWorkstationTypeCompleted;
        public event UpdateWorkstationTypeCompletedEventHandler UpdateWorkstationTypeCompleted;
        public event GetRolesCompletedEventHandler GetRolesCompleted;
        public event SaveRolesCompletedEventHandler SaveRolesCompleted;
        public event AddRoleCompletedEventHandler AddRoleCompleted;
        public event DeleteRoleCompletedEventHandler DeleteRoleCompleted;
        public event UpdateRoleCompletedEventHandler UpdateRoleCompleted;
        public event GetDBCachesCompletedEventHandler GetDBCachesCompleted;
        public event SaveDBCacheCompletedEventHandler SaveDBCacheCompleted;
        public event DeleteDBCacheCompletedEventHandler DeleteDBCacheCompleted;
        public event RebuildDBCacheCompletedEventHandler RebuildDBCacheCompleted;
        /// <summary>
        /// OnDBCacheLookupOperationCompleted raises this event. It builds
        /// DBCacheLookupCompletedEventArgs from the finished call's results, error, cancellation
        /// flag and user state, and does so only when a handler is attached.
        /// </summary>
        public event DBCacheLookupCompletedEventHandler DBCacheLookupCompleted;
        public event AddDBCacheRecordCompletedEventHandler AddDBCacheRecordCompleted;
        public event UpdateDBCacheRecordCompletedEventHandler UpdateDBCacheRecordCompleted;
        public event DeleteDBCacheRecordCompletedEventHandler DeleteDBCacheRecordCompleted;
        public event GetVersionCompletedEventHandler GetVersionCompleted;
        public event GetVersionExWCompletedEventHandler GetVersionExWCompleted;
        public event CreateRequestCompletedEventHandler CreateRequestCompleted;
    }
}

#pragma warning restore 1591
