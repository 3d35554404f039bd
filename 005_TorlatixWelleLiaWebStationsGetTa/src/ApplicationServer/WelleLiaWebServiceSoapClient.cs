/*
 * Provides a WCF SOAP client for the WelleLia web service contract. It derives from ClientBase, so
 * channel creation, endpoint resolution and closing come from the base class. The constructors
 * only choose how the endpoint is resolved: from configuration by name, with an optional address
 * override, or from an explicit binding and address. Cookies are reached through the channel's
 * HTTP cookie manager, so the cookie property works only when the binding supplies one. One
 * completion event is declared per service operation, each typed with that operation's own
 * argument class.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// The endpoint is taken from the application configuration for this contract, and the base
        /// class fails if no endpoint or more than one endpoint matches.
        /// </summary>
        public WelleLiaWebServiceSoapClient() {
        }
        
        /// <summary>
        /// Picks a named endpoint element from configuration, which is needed when several
        /// endpoints are defined for the same contract.
        /// </summary>
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        /// <summary>
        /// The string address replaces the configured address but keeps the named endpoint's
        /// binding and behaviors.
        /// </summary>
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        /// <summary>
        /// Builds the client without any configuration, so the binding and the address must both be
        /// supplied in code.
        /// </summary>
        public WelleLiaWebServiceSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /// <summary>
        /// The getter returns null instead of throwing when the binding has no cookie manager, so
        /// callers must check before adding cookies, while the setter throws in that same case.
        /// </summary>
        public System.Net.CookieContainer CookieContainer {
            get {
                // The manager is looked up again on each access rather than cached, so the
                // container returned is whatever the channel holds at that moment.
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    return httpCookieContainerManager.CookieContainer;
                }
                else {
                    return null;
                }
            }
            set {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    httpCookieContainerManager.CookieContainer = value;
                }
                else {
                    // Throwing here stops a caller from assuming that cookies will be sent when
                    // the binding cannot carry them.
                    throw new System.InvalidOperationException("Unable to set the CookieContainer. Please make sure the binding contains an HttpC" +
                            "ookieContainerBindingElement.");
                }
            }
        }
        
        /// <summary>
        /// Each event's argument type matches the operation it reports.
        /// </summary>
        public event System.EventHandler<OpenSessionCompletedEventArgs> OpenSessionCompleted;
        
        public event System.EventHandler<OpenSessionExCompletedEventArgs> OpenSessionExCompleted;
        
        public event System.EventHandler<GetProjectsCompletedEventArgs> GetProjectsCompleted;
        
        public event System.EventHandler<GetProjectsForUserCompletedEventArgs> GetProjectsForUserCompleted;
        
        public event System.EventHandler<GetProcessingStagesCompletedEventArgs> GetProcessingStagesCompleted;
        
        public event System.EventHandler<GetProcessingStagesExtCompletedEventArgs> GetProcessingStagesExtCompleted;
        
        public event System.EventHandler<GetTemplatesCompletedEventArgs> GetTemplatesCompleted;
        
        public event System.EventHandler<GetBatchTypeTemplatesCompletedEventArgs> GetBatchTypeTemplatesCompleted;
        
        /// <summary>
        /// Events typed with plain AsyncCompletedEventArgs, such as this one and those for
        /// CloseProject, AddNewImage and ProcessBatch, carry only error and cancellation state and
        /// no result value.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseSessionCompleted;
        
        public event System.EventHandler<OpenProjectCompletedEventArgs> OpenProjectCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseProjectCompleted;
        
        public event System.EventHandler<GetBatchTypesCompletedEventArgs> GetBatchTypesCompleted;
        
        public event System.EventHandler<AddNewBatchCompletedEventArgs> AddNewBatchCompleted;
        
        public event System.EventHandler<DeleteBatchCompletedEventArgs> DeleteBatchCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> AddNewImageCompleted;
        
        public event System.EventHandler<AddNewDocumentCompletedEventArgs> AddNewDocumentCompleted;
        
        public event System.EventHandler<AddNewEmptyDocumentCompletedEventArgs> AddNewEmptyDocumentCompleted;
        
        public event System.EventHandler<AddNewPageCompletedEventArgs> AddNewPageCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ProcessBatchCompleted;
        
        public event System.EventHandler<GetBatchPercentCompletedCompletedEventArgs> GetBatchPercentCompletedCompleted;
        
        public event System.EventHandler<GetDocumentsCompletedEventArgs> GetDocumentsCompleted;
        
        public event System.EventHandler<GetDocumentResultsListCompletedEventArgs> GetDocumentResultsListCompleted;
    }
}
