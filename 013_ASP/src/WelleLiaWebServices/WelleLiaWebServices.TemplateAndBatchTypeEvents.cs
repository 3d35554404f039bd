#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System;
    using System.Web.Services;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        public event LoadPageCompletedEventHandler LoadPageCompleted;
        
        public event GetTemplatesCompletedEventHandler GetTemplatesCompleted;
        
        public event GetUpdatedTemplatesCompletedEventHandler GetUpdatedTemplatesCompleted;
        
        public event AddNewTemplateCompletedEventHandler AddNewTemplateCompleted;
        
        public event DeleteTemplateCompletedEventHandler DeleteTemplateCompleted;
        
        public event GetCheckoutInfoCompletedEventHandler GetCheckoutInfoCompleted;
        
        /// <summary>
        /// Raising any of these needs a null check first, as OnDBCacheLookupOperationCompleted does
        /// for its own event, because invoking a null delegate throws.
        /// </summary>
        public event CheckOutTemplateCompletedEventHandler CheckOutTemplateCompleted;
        
        public event LoadTemplateCompletedEventHandler LoadTemplateCompleted;
        
        public event CheckInTemplateCompletedEventHandler CheckInTemplateCompleted;
        
        public event UndoCheckoutTemplateCompletedEventHandler UndoCheckoutTemplateCompleted;
        
        public event UpdateTemplateInfoCompletedEventHandler UpdateTemplateInfoCompleted;
        
        public event MoveTemplateCompletedEventHandler MoveTemplateCompleted;
        
        public event LoadTemplateAttachmentCompletedEventHandler LoadTemplateAttachmentCompleted;
        
        public event SaveTemplateAttachmentCompletedEventHandler SaveTemplateAttachmentCompleted;
        
        public event GetAttachmentNamesCompletedEventHandler GetAttachmentNamesCompleted;
        
        public event RemoveAttachmentCompletedEventHandler RemoveAttachmentCompleted;
        
        public event GetBatchTypesCompletedEventHandler GetBatchTypesCompleted;
        
        public event GetUpdatedBatchTypesCompletedEventHandler GetUpdatedBatchTypesCompleted;
        
        public event GetAllowedBatchTypesCompletedEventHandler GetAllowedBatchTypesCompleted;
        
        public event AddNewBatchTypeCompletedEventHandler AddNewBatchTypeCompleted;
        
        public event DeleteBatchTypeCompletedEventHandler DeleteBatchTypeCompleted;
        
        public event LoadBatchTypeCompletedEventHandler LoadBatchTypeCompleted;
        
        public event SaveBatchTypeCompletedEventHandler SaveBatchTypeCompleted;
        
        public event DeleteLockedCompletedEventHandler DeleteLockedCompleted;

        /// <summary>
        /// Field-like events can be assigned or invoked only inside this class; code outside can
        /// only add or remove handlers.
        /// </summary>
        public event ReleaseLockCompletedEventHandler ReleaseLockCompleted;
    }
}

#pragma warning restore 1591
