namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        public WelleLiaWebServiceSoapClient() {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WelleLiaWebServiceSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }

        /// <summary>
        /// Exposes the HTTP cookie store of the inner channel so a session cookie set by the server
        /// can be shared or replaced between calls.
        /// </summary>
        public System.Net.CookieContainer CookieContainer {
            get {
                // The manager exists only when the binding carries an
                // HttpCookieContainerBindingElement; without it the getter yields null instead of
                // throwing.
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    return httpCookieContainerManager.CookieContainer;
                }
                else {
                    return null;
                }
            }
            // Assigning a container lets several clients share one set of cookies, so calls made
            // by one client carry the session opened by another.
            set {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    httpCookieContainerManager.CookieContainer = value;
                }
                else {
                    throw new System.InvalidOperationException("Unable to set the CookieContainer. Please make sure the binding contains an HttpC" +
                            "ookieContainerBindingElement.");
                }
            }
        }
        
        /// <summary>
        /// Each completion event stores its handlers in its own delegate field; adding and removing
        /// only combine delegates, so removing a handler that was never added has no effect.
        /// </summary>
        public event System.EventHandler<OpenSessionCompletedEventArgs> OpenSessionCompleted {
            // Handlers added twice are invoked twice, and both additions must be removed to stop
            // them.
            add {
                this.bl += value;
            }
            remove {
                this.bl -= value;
            }
        }
        
        public event System.EventHandler<OpenSessionExCompletedEventArgs> OpenSessionExCompleted {
            add {
                this.bm += value;
            }
            remove {
                this.bm -= value;
            }
        }
        
        public event System.EventHandler<GetProjectsCompletedEventArgs> GetProjectsCompleted {
            add {
                this.bn += value;
            }
            remove {
                this.bn -= value;
            }
        }
        
        public event System.EventHandler<GetProjectsForUserCompletedEventArgs> GetProjectsForUserCompleted {
            add {
                this.bo += value;
            }
            remove {
                this.bo -= value;
            }
        }
        
        public event System.EventHandler<GetProcessingStagesCompletedEventArgs> GetProcessingStagesCompleted {
            add {
                this.bp += value;
            }
            remove {
                this.bp -= value;
            }
        }
        
        public event System.EventHandler<GetProcessingStagesExtCompletedEventArgs> GetProcessingStagesExtCompleted {
            add {
                this.bq += value;
            }
            remove {
                this.bq -= value;
            }
        }
        
        public event System.EventHandler<GetTemplatesCompletedEventArgs> GetTemplatesCompleted {
            add {
                this.br += value;
            }
            remove {
                this.br -= value;
            }
        }
        
        public event System.EventHandler<GetBatchTypeTemplatesCompletedEventArgs> GetBatchTypeTemplatesCompleted {
            add {
                this.bs += value;
            }
            remove {
                this.bs -= value;
            }
        }
        
        /// <summary>
        /// Calls with no return value report completion through the plain AsyncCompletedEventArgs,
        /// which carries only the error, cancellation flag and user state.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseSessionCompleted {
            add {
                this.bt += value;
            }
            remove {
                this.bt -= value;
            }
        }
        
        public event System.EventHandler<OpenProjectCompletedEventArgs> OpenProjectCompleted {
            add {
                this.bu += value;
            }
            remove {
                this.bu -= value;
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseProjectCompleted {
            add {
                this.bv += value;
            }
            remove {
                this.bv -= value;
            }
        }
        
        public event System.EventHandler<GetBatchTypesCompletedEventArgs> GetBatchTypesCompleted {
            add {
                this.bw += value;
            }
            remove {
                this.bw -= value;
            }
        }
        
        public event System.EventHandler<AddNewBatchCompletedEventArgs> AddNewBatchCompleted {
            add {
                this.bx += value;
            }
            remove {
                this.bx -= value;
            }
        }
        
        /// <summary>
        /// The field names skip from bx to bz; this event is backed by bz, so a new event must not
        /// assume the next letter in the sequence is free.
        /// </summary>
        public event System.EventHandler<DeleteBatchCompletedEventArgs> DeleteBatchCompleted {
            add {
                this.bz += value;
            }
            remove {
                this.bz -= value;
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> AddNewImageCompleted {
            add {
                this.ca += value;
            }
            remove {
                this.ca -= value;
            }
        }
        
        public event System.EventHandler<AddNewDocumentCompletedEventArgs> AddNewDocumentCompleted {
            add {
                this.cb += value;
            }
            remove {
                this.cb -= value;
            }
        }
        
        public event System.EventHandler<AddNewEmptyDocumentCompletedEventArgs> AddNewEmptyDocumentCompleted {
            add {
                this.cc += value;
            }
            remove {
                this.cc -= value;
            }
        }
        
        public event System.EventHandler<AddNewPageCompletedEventArgs> AddNewPageCompleted {
            add {
                this.cd += value;
            }
            remove {
                this.cd -= value;
            }
        }
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ProcessBatchCompleted {
            add {
                this.ce += value;
            }
            remove {
                this.ce -= value;
            }
        }
        
        /// <summary>
        /// This event reports completion of the GetBatchPercentCompleted call, hence the doubled
        /// word in its name.
        /// </summary>
        public event System.EventHandler<GetBatchPercentCompletedCompletedEventArgs> GetBatchPercentCompletedCompleted {
            add {
                this.cf += value;
            }
            remove {
                this.cf -= value;
            }
        }
        
        public event System.EventHandler<GetDocumentsCompletedEventArgs> GetDocumentsCompleted {
            add {
                this.cg += value;
            }
            remove {
                this.cg -= value;
            }
        }
        
        public event System.EventHandler<GetDocumentResultsListCompletedEventArgs> GetDocumentResultsListCompleted {
            add {
                this.ch += value;
            }
            remove {
                this.ch -= value;
            }
        }
    }
}
