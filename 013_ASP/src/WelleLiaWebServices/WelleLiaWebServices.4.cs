using System;
using System.Web.Services;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace WelleLiaWebServices {
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// Custom add/remove accessors keep each handler list in a two-letter backing field; every
        /// event below follows this same pattern with its own field, so adding a new event needs a
        /// distinct field that no other accessor uses.
        /// </summary>
        public event GetStorageIdentityCompletedEventHandler GetStorageIdentityCompleted {
            add {
                // Delegate.Combine returns a new invocation list rather than changing the old one,
                // so the result must be assigned back; a null field simply becomes the added
                // handler.
                this.cg = ((GetStorageIdentityCompletedEventHandler)(System.Delegate.Combine(this.cg, value)));
            }
            remove {
                // Delegate.Remove drops the last matching occurrence only; a handler subscribed
                // twice stays subscribed once, and removing one that was never added leaves the
                // field unchanged.
                this.cg = ((GetStorageIdentityCompletedEventHandler)(System.Delegate.Remove(this.cg, value)));
            }
        }
        
        /// <summary>
        /// Each accessor pair must read and write the same field; pairing an add on one field with
        /// a remove on another would leave handlers that can never be detached.
        /// </summary>
        public event OpenSessionCompletedEventHandler OpenSessionCompleted {
            add {
                // The cast is needed because Combine returns the base Delegate type; it only
                // succeeds when both operands share this delegate type.
                this.ch = ((OpenSessionCompletedEventHandler)(System.Delegate.Combine(this.ch, value)));
            }
            remove {
                this.ch = ((OpenSessionCompletedEventHandler)(System.Delegate.Remove(this.ch, value)));
            }
        }
        
        public event CloseSessionCompletedEventHandler CloseSessionCompleted {
            add {
                this.ci = ((CloseSessionCompletedEventHandler)(System.Delegate.Combine(this.ci, value)));
            }
            remove {
                this.ci = ((CloseSessionCompletedEventHandler)(System.Delegate.Remove(this.ci, value)));
            }
        }
        
        public event GetSessionInfoCompletedEventHandler GetSessionInfoCompleted {
            add {
                this.cj = ((GetSessionInfoCompletedEventHandler)(System.Delegate.Combine(this.cj, value)));
            }
            remove {
                this.cj = ((GetSessionInfoCompletedEventHandler)(System.Delegate.Remove(this.cj, value)));
            }
        }
        
        /// <summary>
        /// The events from here to the end follow the same contract: adding appends to the
        /// invocation list, so handlers run in subscription order on completion.
        /// </summary>
        public event CreateTaskCompletedEventHandler CreateTaskCompleted {
            add {
                this.ck = ((CreateTaskCompletedEventHandler)(System.Delegate.Combine(this.ck, value)));
            }
            remove {
                this.ck = ((CreateTaskCompletedEventHandler)(System.Delegate.Remove(this.ck, value)));
            }
        }
        
        public event CreateTasksForFreeDocumentsCompletedEventHandler CreateTasksForFreeDocumentsCompleted {
            add {
                this.cl = ((CreateTasksForFreeDocumentsCompletedEventHandler)(System.Delegate.Combine(this.cl, value)));
            }
            remove {
                this.cl = ((CreateTasksForFreeDocumentsCompletedEventHandler)(System.Delegate.Remove(this.cl, value)));
            }
        }
        
        public event OpenTaskCompletedEventHandler OpenTaskCompleted {
            add {
                this.cm = ((OpenTaskCompletedEventHandler)(System.Delegate.Combine(this.cm, value)));
            }
            remove {
                this.cm = ((OpenTaskCompletedEventHandler)(System.Delegate.Remove(this.cm, value)));
            }
        }
        
        public event HasTaskCompletedEventHandler HasTaskCompleted {
            add {
                this.cn = ((HasTaskCompletedEventHandler)(System.Delegate.Combine(this.cn, value)));
            }
            remove {
                this.cn = ((HasTaskCompletedEventHandler)(System.Delegate.Remove(this.cn, value)));
            }
        }
        
        public event CloseTaskCompletedEventHandler CloseTaskCompleted {
            add {
                this.co = ((CloseTaskCompletedEventHandler)(System.Delegate.Combine(this.co, value)));
            }
            remove {
                this.co = ((CloseTaskCompletedEventHandler)(System.Delegate.Remove(this.co, value)));
            }
        }
        
        /// <summary>
        /// Routing, cancelling, destroying and sending tasks each have a separate completion event,
        /// so a caller must subscribe to the specific one that matches the asynchronous call it
        /// starts.
        /// </summary>
        public event RouteTaskDocumentsCompletedEventHandler RouteTaskDocumentsCompleted {
            add {
                this.cp = ((RouteTaskDocumentsCompletedEventHandler)(System.Delegate.Combine(this.cp, value)));
            }
            remove {
                this.cp = ((RouteTaskDocumentsCompletedEventHandler)(System.Delegate.Remove(this.cp, value)));
            }
        }
        
        public event CancelTaskCompletedEventHandler CancelTaskCompleted {
            add {
                this.cq = ((CancelTaskCompletedEventHandler)(System.Delegate.Combine(this.cq, value)));
            }
            remove {
                this.cq = ((CancelTaskCompletedEventHandler)(System.Delegate.Remove(this.cq, value)));
            }
        }
        
        public event DestroyTaskCompletedEventHandler DestroyTaskCompleted {
            add {
                this.cr = ((DestroyTaskCompletedEventHandler)(System.Delegate.Combine(this.cr, value)));
            }
            remove {
                this.cr = ((DestroyTaskCompletedEventHandler)(System.Delegate.Remove(this.cr, value)));
            }
        }
        
        public event SendTaskCompletedEventHandler SendTaskCompleted {
            add {
                this.cs = ((SendTaskCompletedEventHandler)(System.Delegate.Combine(this.cs, value)));
            }
            remove {
                this.cs = ((SendTaskCompletedEventHandler)(System.Delegate.Remove(this.cs, value)));
            }
        }
        
        /// <summary>
        /// Stage transfers for a whole batch and for selected documents report through separate
        /// events and separate fields.
        /// </summary>
        public event SendBatchToStageCompletedEventHandler SendBatchToStageCompleted {
            add {
                this.ct = ((SendBatchToStageCompletedEventHandler)(System.Delegate.Combine(this.ct, value)));
            }
            remove {
                this.ct = ((SendBatchToStageCompletedEventHandler)(System.Delegate.Remove(this.ct, value)));
            }
        }
        
        public event SendDocumentsToStageCompletedEventHandler SendDocumentsToStageCompleted {
            add {
                this.cu = ((SendDocumentsToStageCompletedEventHandler)(System.Delegate.Combine(this.cu, value)));
            }
            remove {
                this.cu = ((SendDocumentsToStageCompletedEventHandler)(System.Delegate.Remove(this.cu, value)));
            }
        }
        
        public event GetCurrentTaskCompletedEventHandler GetCurrentTaskCompleted {
            add {
                this.cv = ((GetCurrentTaskCompletedEventHandler)(System.Delegate.Combine(this.cv, value)));
            }
            remove {
                this.cv = ((GetCurrentTaskCompletedEventHandler)(System.Delegate.Remove(this.cv, value)));
            }
        }
        
        public event SetCurrentTaskCompletedEventHandler SetCurrentTaskCompleted {
            add {
                this.cw = ((SetCurrentTaskCompletedEventHandler)(System.Delegate.Combine(this.cw, value)));
            }
            remove {
                this.cw = ((SetCurrentTaskCompletedEventHandler)(System.Delegate.Remove(this.cw, value)));
            }
        }
        
        public event GetAvailableQueuesCompletedEventHandler GetAvailableQueuesCompleted {
            add {
                this.cx = ((GetAvailableQueuesCompletedEventHandler)(System.Delegate.Combine(this.cx, value)));
            }
            remove {
                this.cx = ((GetAvailableQueuesCompletedEventHandler)(System.Delegate.Remove(this.cx, value)));
            }
        }
        
        public event GetQueueTasksCompletedEventHandler GetQueueTasksCompleted {
            add {
                this.cy = ((GetQueueTasksCompletedEventHandler)(System.Delegate.Combine(this.cy, value)));
            }
            remove {
                this.cy = ((GetQueueTasksCompletedEventHandler)(System.Delegate.Remove(this.cy, value)));
            }
        }
        
        public event GetPostponedTasksCompletedEventHandler GetPostponedTasksCompleted {
            add {
                this.cz = ((GetPostponedTasksCompletedEventHandler)(System.Delegate.Combine(this.cz, value)));
            }
            remove {
                this.cz = ((GetPostponedTasksCompletedEventHandler)(System.Delegate.Remove(this.cz, value)));
            }
        }
        
        /// <summary>
        /// Loading and saving routing schemas report through distinct events; a handler on one is
        /// not called when the other completes.
        /// </summary>
        public event LoadRoutingSchemaCompletedEventHandler LoadRoutingSchemaCompleted {
            add {
                this.da = ((LoadRoutingSchemaCompletedEventHandler)(System.Delegate.Combine(this.da, value)));
            }
            remove {
                this.da = ((LoadRoutingSchemaCompletedEventHandler)(System.Delegate.Remove(this.da, value)));
            }
        }
        
        public event SaveRoutingSchemaCompletedEventHandler SaveRoutingSchemaCompleted {
            add {
                this.db = ((SaveRoutingSchemaCompletedEventHandler)(System.Delegate.Combine(this.db, value)));
            }
            remove {
                this.db = ((SaveRoutingSchemaCompletedEventHandler)(System.Delegate.Remove(this.db, value)));
            }
        }
        
        public event GetTaskItemsCompletedEventHandler GetTaskItemsCompleted {
            add {
                this.dc = ((GetTaskItemsCompletedEventHandler)(System.Delegate.Combine(this.dc, value)));
            }
            remove {
                this.dc = ((GetTaskItemsCompletedEventHandler)(System.Delegate.Remove(this.dc, value)));
            }
        }
        
        /// <summary>
        /// Batch and task item reads keep separate handler lists even though both return items.
        /// </summary>
        public event GetBatchItemsCompletedEventHandler GetBatchItemsCompleted {
            add {
                this.dd = ((GetBatchItemsCompletedEventHandler)(System.Delegate.Combine(this.dd, value)));
            }
            remove {
                this.dd = ((GetBatchItemsCompletedEventHandler)(System.Delegate.Remove(this.dd, value)));
            }
        }
        
        public event GetTaskInfoCompletedEventHandler GetTaskInfoCompleted {
            add {
                this.de = ((GetTaskInfoCompletedEventHandler)(System.Delegate.Combine(this.de, value)));
            }
            remove {
                this.de = ((GetTaskInfoCompletedEventHandler)(System.Delegate.Remove(this.de, value)));
            }
        }
        
        /// <summary>
        /// Last event in the set; any further completion event needs its own backing field
        /// following the same add and remove pattern.
        /// </summary>
        public event SetTaskAttributesCompletedEventHandler SetTaskAttributesCompleted {
            add {
                this.df = ((SetTaskAttributesCompletedEventHandler)(System.Delegate.Combine(this.df, value)));
            }
            remove {
                this.df = ((SetTaskAttributesCompletedEventHandler)(System.Delegate.Remove(this.df, value)));
            }
        }
    }
}
