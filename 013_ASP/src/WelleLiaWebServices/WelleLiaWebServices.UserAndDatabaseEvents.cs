/*
 * Declares the completion events for user queries, logging, processing-node registration, database
 * and file-storage configuration, drive information, project deletion, license parameters and
 * tickets. Several match synchronous methods of this class, which return their results directly
 * instead of raising these events. Each event is null until a handler subscribes with +=.
 */
using System;
using System.Collections.Generic;
using System.Web.Services;
using System.Xml.Serialization;
using WelleLiaWebServices;

namespace WelleLiaWebServices {
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public event GetUsersCompletedEventHandler GetUsersCompleted;
        
        public event GetUsersExCompletedEventHandler GetUsersExCompleted;
        
        public event GetUserInfoCompletedEventHandler GetUserInfoCompleted;
        
        public event GetCurrentUserRolesCompletedEventHandler GetCurrentUserRolesCompleted;

        public event WriteToLogCompletedEventHandler WriteToLogCompleted;
        
        public event RegisterProcessingNodeCompletedEventHandler RegisterProcessingNodeCompleted;
        
        public event UnregisterProcessingNodeCompletedEventHandler UnregisterProcessingNodeCompleted;
        
        /// <summary>
        /// GetDatabaseConnectionString hands back its string and sqlType through its return value
        /// and out parameter, and never raises this event.
        /// </summary>
        public event GetDatabaseConnectionStringCompletedEventHandler GetDatabaseConnectionStringCompleted;
        
        public event SetDatabaseConnectionStringCompletedEventHandler SetDatabaseConnectionStringCompleted;
        
        /// <summary>
        /// ConfigureDatabase reports only through its boolean return, so this event stays silent on
        /// a blocking call.
        /// </summary>
        public event ConfigureDatabaseCompletedEventHandler ConfigureDatabaseCompleted;
        
        public event ConfigureOracleDatabaseCompletedEventHandler ConfigureOracleDatabaseCompleted;
        
        /// <summary>
        /// CheckServerConnection's blocking form passes back its message as an out parameter rather
        /// than through this event.
        /// </summary>
        public event CheckServerConnectionCompletedEventHandler CheckServerConnectionCompleted;
        
        public event CheckOracleServerConnectionCompletedEventHandler CheckOracleServerConnectionCompleted;
        
        public event UpgradeDatabaseCompletedEventHandler UpgradeDatabaseCompleted;
        
        public event GetFileStoragePathCompletedEventHandler GetFileStoragePathCompleted;
        
        public event SetFileStoragePathCompletedEventHandler SetFileStoragePathCompleted;
        
        public event GetServerDrivesInfoCompletedEventHandler GetServerDrivesInfoCompleted;
        
        public event GetFileStorageInfoCompletedEventHandler GetFileStorageInfoCompleted;
        
        /// <summary>
        /// The void DeleteProject method signals failure by exception and does not raise this
        /// event.
        /// </summary>
        public event DeleteProjectCompletedEventHandler DeleteProjectCompleted;
        
        public event GetLicenseParametersCompletedEventHandler GetLicenseParametersCompleted;
        
        public event UpdateLicenseParametersCompletedEventHandler UpdateLicenseParametersCompleted;
        
        public event ResetLicenseParametersCompletedEventHandler ResetLicenseParametersCompleted;
        
        public event GetNewTicketCompletedEventHandler GetNewTicketCompleted;
        
        public event UpdateTicketCompletedEventHandler UpdateTicketCompleted;
        
        public event ReleaseTicketCompletedEventHandler ReleaseTicketCompleted;
    }
}
