#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System;
    using System.Web.Services;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// Each accessor pair below follows the same pattern. Add combines the handler into an
        /// invocation list, and remove takes it back out. Subscribing the same handler twice makes
        /// it run twice per completion, so it must be removed twice.
        /// </summary>
        public event LoadPageCompletedEventHandler LoadPageCompleted {
            add {
                // Delegate.Combine returns the other operand when one side is null. The first
                // subscription therefore stores the handler itself, and a null value leaves the
                // list unchanged.
                this.bg = ((LoadPageCompletedEventHandler)(System.Delegate.Combine(this.bg, value)));
            }
            remove {
                // Delegate.Remove drops only the last matching occurrence. It returns null once
                // the list is empty, and it leaves the list unchanged when the handler was never
                // added.
                this.bg = ((LoadPageCompletedEventHandler)(System.Delegate.Remove(this.bg, value)));
            }
        }
        
        /// <summary>
        /// This has the same add and remove semantics as LoadPageCompleted. Only the delegate type
        /// and the backing member differ.
        /// </summary>
        public event GetTemplatesCompletedEventHandler GetTemplatesCompleted {
            add {
                this.bh = ((GetTemplatesCompletedEventHandler)(System.Delegate.Combine(this.bh, value)));
            }
            remove {
                this.bh = ((GetTemplatesCompletedEventHandler)(System.Delegate.Remove(this.bh, value)));
            }
        }
        
        /// <summary>
        /// Subscribers to this event and to GetTemplatesCompleted are kept apart. A handler
        /// attached to one is never invoked for the other.
        /// </summary>
        public event GetUpdatedTemplatesCompletedEventHandler GetUpdatedTemplatesCompleted {
            add {
                this.bi = ((GetUpdatedTemplatesCompletedEventHandler)(System.Delegate.Combine(this.bi, value)));
            }
            remove {
                this.bi = ((GetUpdatedTemplatesCompletedEventHandler)(System.Delegate.Remove(this.bi, value)));
            }
        }
        
        /// <summary>
        /// The cast back to the event's delegate type is needed because Combine and Remove are
        /// typed as returning Delegate. Both operands are always of this delegate type, so the cast
        /// holds.
        /// </summary>
        public event AddNewTemplateCompletedEventHandler AddNewTemplateCompleted {
            add {
                this.bj = ((AddNewTemplateCompletedEventHandler)(System.Delegate.Combine(this.bj, value)));
            }
            remove {
                this.bj = ((AddNewTemplateCompletedEventHandler)(System.Delegate.Remove(this.bj, value)));
            }
        }
        
        public event DeleteTemplateCompletedEventHandler DeleteTemplateCompleted {
            add {
                this.bk = ((DeleteTemplateCompletedEventHandler)(System.Delegate.Combine(this.bk, value)));
            }
            remove {
                this.bk = ((DeleteTemplateCompletedEventHandler)(System.Delegate.Remove(this.bk, value)));
            }
        }
        
        /// <summary>
        /// Removing a handler that was never subscribed is harmless here and raises no exception.
        /// </summary>
        public event GetCheckoutInfoCompletedEventHandler GetCheckoutInfoCompleted {
            add {
                this.bl = ((GetCheckoutInfoCompletedEventHandler)(System.Delegate.Combine(this.bl, value)));
            }
            remove {
                this.bl = ((GetCheckoutInfoCompletedEventHandler)(System.Delegate.Remove(this.bl, value)));
            }
        }
        
        /// <summary>
        /// The template checkout, load, check-in and undo events below each keep their own list.
        /// Unsubscribing from one does not affect the others.
        /// </summary>
        public event CheckOutTemplateCompletedEventHandler CheckOutTemplateCompleted {
            add {
                this.bm = ((CheckOutTemplateCompletedEventHandler)(System.Delegate.Combine(this.bm, value)));
            }
            remove {
                this.bm = ((CheckOutTemplateCompletedEventHandler)(System.Delegate.Remove(this.bm, value)));
            }
        }
        
        public event LoadTemplateCompletedEventHandler LoadTemplateCompleted {
            add {
                this.bn = ((LoadTemplateCompletedEventHandler)(System.Delegate.Combine(this.bn, value)));
            }
            remove {
                this.bn = ((LoadTemplateCompletedEventHandler)(System.Delegate.Remove(this.bn, value)));
            }
        }
        
        public event CheckInTemplateCompletedEventHandler CheckInTemplateCompleted {
            add {
                this.bo = ((CheckInTemplateCompletedEventHandler)(System.Delegate.Combine(this.bo, value)));
            }
            remove {
                this.bo = ((CheckInTemplateCompletedEventHandler)(System.Delegate.Remove(this.bo, value)));
            }
        }
        
        public event UndoCheckoutTemplateCompletedEventHandler UndoCheckoutTemplateCompleted {
            add {
                this.bp = ((UndoCheckoutTemplateCompletedEventHandler)(System.Delegate.Combine(this.bp, value)));
            }
            remove {
                this.bp = ((UndoCheckoutTemplateCompletedEventHandler)(System.Delegate.Remove(this.bp, value)));
            }
        }
        
        public event UpdateTemplateInfoCompletedEventHandler UpdateTemplateInfoCompleted {
            add {
                this.bq = ((UpdateTemplateInfoCompletedEventHandler)(System.Delegate.Combine(this.bq, value)));
            }
            remove {
                this.bq = ((UpdateTemplateInfoCompletedEventHandler)(System.Delegate.Remove(this.bq, value)));
            }
        }
        
        /// <summary>
        /// A handler added through an anonymous method or lambda can only be removed by passing the
        /// same delegate instance. An equivalent new lambda will not match.
        /// </summary>
        public event MoveTemplateCompletedEventHandler MoveTemplateCompleted {
            add {
                this.br = ((MoveTemplateCompletedEventHandler)(System.Delegate.Combine(this.br, value)));
            }
            remove {
                this.br = ((MoveTemplateCompletedEventHandler)(System.Delegate.Remove(this.br, value)));
            }
        }
        
        /// <summary>
        /// The attachment events below follow the same pattern. Each completion notification
        /// reaches only the handlers on its own list.
        /// </summary>
        public event LoadTemplateAttachmentCompletedEventHandler LoadTemplateAttachmentCompleted {
            add {
                this.bs = ((LoadTemplateAttachmentCompletedEventHandler)(System.Delegate.Combine(this.bs, value)));
            }
            remove {
                this.bs = ((LoadTemplateAttachmentCompletedEventHandler)(System.Delegate.Remove(this.bs, value)));
            }
        }
        
        public event SaveTemplateAttachmentCompletedEventHandler SaveTemplateAttachmentCompleted {
            add {
                this.bt = ((SaveTemplateAttachmentCompletedEventHandler)(System.Delegate.Combine(this.bt, value)));
            }
            remove {
                this.bt = ((SaveTemplateAttachmentCompletedEventHandler)(System.Delegate.Remove(this.bt, value)));
            }
        }
        
        public event GetAttachmentNamesCompletedEventHandler GetAttachmentNamesCompleted {
            add {
                this.bu = ((GetAttachmentNamesCompletedEventHandler)(System.Delegate.Combine(this.bu, value)));
            }
            remove {
                this.bu = ((GetAttachmentNamesCompletedEventHandler)(System.Delegate.Remove(this.bu, value)));
            }
        }
        
        public event RemoveAttachmentCompletedEventHandler RemoveAttachmentCompleted {
            add {
                this.bv = ((RemoveAttachmentCompletedEventHandler)(System.Delegate.Combine(this.bv, value)));
            }
            remove {
                this.bv = ((RemoveAttachmentCompletedEventHandler)(System.Delegate.Remove(this.bv, value)));
            }
        }
        
        /// <summary>
        /// The batch type events below keep their lists separate from the template events. A
        /// handler meant for both must be added to each event.
        /// </summary>
        public event GetBatchTypesCompletedEventHandler GetBatchTypesCompleted {
            add {
                this.bw = ((GetBatchTypesCompletedEventHandler)(System.Delegate.Combine(this.bw, value)));
            }
            remove {
                this.bw = ((GetBatchTypesCompletedEventHandler)(System.Delegate.Remove(this.bw, value)));
            }
        }
        
        public event GetUpdatedBatchTypesCompletedEventHandler GetUpdatedBatchTypesCompleted {
            add {
                this.bx = ((GetUpdatedBatchTypesCompletedEventHandler)(System.Delegate.Combine(this.bx, value)));
            }
            remove {
                this.bx = ((GetUpdatedBatchTypesCompletedEventHandler)(System.Delegate.Remove(this.bx, value)));
            }
        }
        
        /// <summary>
        /// Combining an existing list with another multicast delegate appends all of that
        /// delegate's targets in their order.
        /// </summary>
        public event GetAllowedBatchTypesCompletedEventHandler GetAllowedBatchTypesCompleted {
            add {
                this.bz = ((GetAllowedBatchTypesCompletedEventHandler)(System.Delegate.Combine(this.bz, value)));
            }
            remove {
                this.bz = ((GetAllowedBatchTypesCompletedEventHandler)(System.Delegate.Remove(this.bz, value)));
            }
        }
        
        /// <summary>
        /// Invocation order follows subscription order, so handlers added earlier run first when
        /// the completion is raised.
        /// </summary>
        public event AddNewBatchTypeCompletedEventHandler AddNewBatchTypeCompleted {
            add {
                this.ca = ((AddNewBatchTypeCompletedEventHandler)(System.Delegate.Combine(this.ca, value)));
            }
            remove {
                this.ca = ((AddNewBatchTypeCompletedEventHandler)(System.Delegate.Remove(this.ca, value)));
            }
        }
        
        public event DeleteBatchTypeCompletedEventHandler DeleteBatchTypeCompleted {
            add {
                this.cb = ((DeleteBatchTypeCompletedEventHandler)(System.Delegate.Combine(this.cb, value)));
            }
            remove {
                this.cb = ((DeleteBatchTypeCompletedEventHandler)(System.Delegate.Remove(this.cb, value)));
            }
        }
        
        public event LoadBatchTypeCompletedEventHandler LoadBatchTypeCompleted {
            add {
                this.cc = ((LoadBatchTypeCompletedEventHandler)(System.Delegate.Combine(this.cc, value)));
            }
            remove {
                this.cc = ((LoadBatchTypeCompletedEventHandler)(System.Delegate.Remove(this.cc, value)));
            }
        }
        
        public event SaveBatchTypeCompletedEventHandler SaveBatchTypeCompleted {
            add {
                this.cd = ((SaveBatchTypeCompletedEventHandler)(System.Delegate.Combine(this.cd, value)));
            }
            remove {
                this.cd = ((SaveBatchTypeCompletedEventHandler)(System.Delegate.Remove(this.cd, value)));
            }
        }
        
        /// <summary>
        /// This works like the other events. After the last handler is removed the stored value
        /// becomes null again, as if nothing had subscribed.
        /// </summary>
        public event DeleteLockedCompletedEventHandler DeleteLockedCompleted {
            add {
                this.ce = ((DeleteLockedCompletedEventHandler)(System.Delegate.Combine(this.ce, value)));
            }
            remove {
                this.ce = ((DeleteLockedCompletedEventHandler)(System.Delegate.Remove(this.ce, value)));
            }
        }

        /// <summary>
        /// Removing a handler while another one is still attached leaves the remaining handlers in
        /// their original order.
        /// </summary>
        public event ReleaseLockCompletedEventHandler ReleaseLockCompleted {
            add {
                this.cf = ((ReleaseLockCompletedEventHandler)(System.Delegate.Combine(this.cf, value)));
            }
            remove {
                this.cf = ((ReleaseLockCompletedEventHandler)(System.Delegate.Remove(this.cf, value)));
            }
        }
    }
}

#pragma warning restore 1591
