#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// Subscription list for GetTicketsCompleted. Add and remove never take a lock: each builds
        /// a new delegate and swaps it into the backing field only if no other thread changed the
        /// field in the meantime.
        /// </summary>
        public event GetTicketsCompletedEventHandler GetTicketsCompleted {
            // Adding the same handler twice puts it in the list twice, and it then runs twice per
            // completion.
            add {
                GetTicketsCompletedEventHandler handler;
                GetTicketsCompletedEventHandler updated;
                // Retry loop. CompareExchange returns what the field held before the call. If that
                // differs by reference from the snapshot, another thread subscribed or
                // unsubscribed first, so the list is rebuilt from the fresh value. Without the
                // loop, one of two racing changes would be lost.
                do {
                    // Take one snapshot of the field per attempt. Both the Combine input and the
                    // expected value for the swap must be this same reference.
                    handler = this.eh;
                    // Delegates are immutable, so Combine returns a new list and leaves the
                    // snapshot in handler untouched. A null snapshot yields value itself, and a
                    // null value yields the snapshot unchanged.
                    updated = ((GetTicketsCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetTicketsCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eh, updated, handler))) != ((GetTicketsCompletedEventHandler)(handler)));
            }
            // Same compare-and-swap retry as in add. A remove racing an add on another thread
            // cannot undo that add.
            remove {
                GetTicketsCompletedEventHandler handler;
                GetTicketsCompletedEventHandler updated;
                do {
                    // Fresh snapshot on every attempt. Reusing an old one would make the swap fail
                    // forever once the field had changed.
                    handler = this.eh;
                    // Remove drops only the last occurrence of value. After two identical adds,
                    // one remove leaves one copy. A handler that was never added, or a null value,
                    // leaves the list as it was. Removing the only entry yields null, so the field
                    // then reads as having no subscribers.
                    updated = ((GetTicketsCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetTicketsCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eh, updated, handler))) != ((GetTicketsCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetLoggedOnUserNameCompleted, kept in this.ei with the same
        /// lock-free add and remove as GetTicketsCompleted.
        /// </summary>
        public event GetLoggedOnUserNameCompletedEventHandler GetLoggedOnUserNameCompleted {
            add {
                GetLoggedOnUserNameCompletedEventHandler handler;
                GetLoggedOnUserNameCompletedEventHandler updated;
                do {
                    handler = this.ei;
                    updated = ((GetLoggedOnUserNameCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetLoggedOnUserNameCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ei, updated, handler))) != ((GetLoggedOnUserNameCompletedEventHandler)(handler)));
            }
            // Drops the last matching entry. An unknown or null handler changes nothing.
            remove {
                GetLoggedOnUserNameCompletedEventHandler handler;
                GetLoggedOnUserNameCompletedEventHandler updated;
                do {
                    handler = this.ei;
                    updated = ((GetLoggedOnUserNameCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetLoggedOnUserNameCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ei, updated, handler))) != ((GetLoggedOnUserNameCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetBLOBCompleted in this.ej. Concurrent subscribers are merged by
        /// the retry loop rather than overwritten.
        /// </summary>
        public event GetBLOBCompletedEventHandler GetBLOBCompleted {
            add {
                GetBLOBCompletedEventHandler handler;
                GetBLOBCompletedEventHandler updated;
                do {
                    handler = this.ej;
                    updated = ((GetBLOBCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetBLOBCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ej, updated, handler))) != ((GetBLOBCompletedEventHandler)(handler)));
            }
            // Removing the last handler sets this.ej to null.
            remove {
                GetBLOBCompletedEventHandler handler;
                GetBLOBCompletedEventHandler updated;
                do {
                    handler = this.ej;
                    updated = ((GetBLOBCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetBLOBCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ej, updated, handler))) != ((GetBLOBCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for SendBLOBCompleted in this.ek. It is kept separate from
        /// GetBLOBCompleted, so each handler hears only its own call's completion.
        /// </summary>
        public event SendBLOBCompletedEventHandler SendBLOBCompleted {
            add {
                SendBLOBCompletedEventHandler handler;
                SendBLOBCompletedEventHandler updated;
                do {
                    handler = this.ek;
                    updated = ((SendBLOBCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((SendBLOBCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ek, updated, handler))) != ((SendBLOBCompletedEventHandler)(handler)));
            }
            // Same retry rule as add. Duplicates are removed one per call.
            remove {
                SendBLOBCompletedEventHandler handler;
                SendBLOBCompletedEventHandler updated;
                do {
                    handler = this.ek;
                    updated = ((SendBLOBCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((SendBLOBCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ek, updated, handler))) != ((SendBLOBCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetStatisticsCompleted in this.el, using the same compare-and-swap
        /// pattern.
        /// </summary>
        public event GetStatisticsCompletedEventHandler GetStatisticsCompleted {
            add {
                GetStatisticsCompletedEventHandler handler;
                GetStatisticsCompletedEventHandler updated;
                do {
                    handler = this.el;
                    updated = ((GetStatisticsCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetStatisticsCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.el, updated, handler))) != ((GetStatisticsCompletedEventHandler)(handler)));
            }
            // A handler that is not subscribed leaves this.el unchanged.
            remove {
                GetStatisticsCompletedEventHandler handler;
                GetStatisticsCompletedEventHandler updated;
                do {
                    handler = this.el;
                    updated = ((GetStatisticsCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetStatisticsCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.el, updated, handler))) != ((GetStatisticsCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetWorkstationTypesCompleted in this.em.
        /// </summary>
        public event GetWorkstationTypesCompletedEventHandler GetWorkstationTypesCompleted {
            add {
                GetWorkstationTypesCompletedEventHandler handler;
                GetWorkstationTypesCompletedEventHandler updated;
                do {
                    handler = this.em;
                    updated = ((GetWorkstationTypesCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetWorkstationTypesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.em, updated, handler))) != ((GetWorkstationTypesCompletedEventHandler)(handler)));
            }
            // Removes one occurrence per call, retrying if this.em changed during the attempt.
            remove {
                GetWorkstationTypesCompletedEventHandler handler;
                GetWorkstationTypesCompletedEventHandler updated;
                do {
                    handler = this.em;
                    updated = ((GetWorkstationTypesCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetWorkstationTypesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.em, updated, handler))) != ((GetWorkstationTypesCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for SaveWorkstationTypesCompleted in this.en.
        /// </summary>
        public event SaveWorkstationTypesCompletedEventHandler SaveWorkstationTypesCompleted {
            add {
                SaveWorkstationTypesCompletedEventHandler handler;
                SaveWorkstationTypesCompletedEventHandler updated;
                do {
                    handler = this.en;
                    updated = ((SaveWorkstationTypesCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((SaveWorkstationTypesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.en, updated, handler))) != ((SaveWorkstationTypesCompletedEventHandler)(handler)));
            }
            // Removing an absent handler is a no-op. Removing the last one leaves null.
            remove {
                SaveWorkstationTypesCompletedEventHandler handler;
                SaveWorkstationTypesCompletedEventHandler updated;
                do {
                    handler = this.en;
                    updated = ((SaveWorkstationTypesCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((SaveWorkstationTypesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.en, updated, handler))) != ((SaveWorkstationTypesCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for AddWorkstationTypeCompleted in this.eo.
        /// </summary>
        public event AddWorkstationTypeCompletedEventHandler AddWorkstationTypeCompleted {
            add {
                AddWorkstationTypeCompletedEventHandler handler;
                AddWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.eo;
                    updated = ((AddWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((AddWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eo, updated, handler))) != ((AddWorkstationTypeCompletedEventHandler)(handler)));
            }
            // Same lock-free remove, with the last occurrence dropped first.
            remove {
                AddWorkstationTypeCompletedEventHandler handler;
                AddWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.eo;
                    updated = ((AddWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((AddWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eo, updated, handler))) != ((AddWorkstationTypeCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for DeleteWorkstationTypeCompleted in this.ep.
        /// </summary>
        public event DeleteWorkstationTypeCompletedEventHandler DeleteWorkstationTypeCompleted {
            add {
                DeleteWorkstationTypeCompletedEventHandler handler;
                DeleteWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.ep;
                    updated = ((DeleteWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((DeleteWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ep, updated, handler))) != ((DeleteWorkstationTypeCompletedEventHandler)(handler)));
            }
            // Retries until the swap sees the snapshot it was built from.
            remove {
                DeleteWorkstationTypeCompletedEventHandler handler;
                DeleteWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.ep;
                    updated = ((DeleteWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((DeleteWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ep, updated, handler))) != ((DeleteWorkstationTypeCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for UpdateWorkstationTypeCompleted in this.eq.
        /// </summary>
        public event UpdateWorkstationTypeCompletedEventHandler UpdateWorkstationTypeCompleted {
            add {
                UpdateWorkstationTypeCompletedEventHandler handler;
                UpdateWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.eq;
                    updated = ((UpdateWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((UpdateWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eq, updated, handler))) != ((UpdateWorkstationTypeCompletedEventHandler)(handler)));
            }
            // Removes one copy of the handler. Null or unknown handlers change nothing.
            remove {
                UpdateWorkstationTypeCompletedEventHandler handler;
                UpdateWorkstationTypeCompletedEventHandler updated;
                do {
                    handler = this.eq;
                    updated = ((UpdateWorkstationTypeCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((UpdateWorkstationTypeCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eq, updated, handler))) != ((UpdateWorkstationTypeCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetRolesCompleted in this.er, using the same compare-and-swap
        /// pattern.
        /// </summary>
        public event GetRolesCompletedEventHandler GetRolesCompleted {
            add {
                GetRolesCompletedEventHandler handler;
                GetRolesCompletedEventHandler updated;
                do {
                    handler = this.er;
                    updated = ((GetRolesCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetRolesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.er, updated, handler))) != ((GetRolesCompletedEventHandler)(handler)));
            }
            // Removing the only handler leaves this.er null.
            remove {
                GetRolesCompletedEventHandler handler;
                GetRolesCompletedEventHandler updated;
                do {
                    handler = this.er;
                    updated = ((GetRolesCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetRolesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.er, updated, handler))) != ((GetRolesCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for SaveRolesCompleted in this.es.
        /// </summary>
        public event SaveRolesCompletedEventHandler SaveRolesCompleted {
            add {
                SaveRolesCompletedEventHandler handler;
                SaveRolesCompletedEventHandler updated;
                do {
                    handler = this.es;
                    updated = ((SaveRolesCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((SaveRolesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.es, updated, handler))) != ((SaveRolesCompletedEventHandler)(handler)));
            }
            // Same retry loop. A concurrent add is kept.
            remove {
                SaveRolesCompletedEventHandler handler;
                SaveRolesCompletedEventHandler updated;
                do {
                    handler = this.es;
                    updated = ((SaveRolesCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((SaveRolesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.es, updated, handler))) != ((SaveRolesCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for AddRoleCompleted in this.et.
        /// </summary>
        public event AddRoleCompletedEventHandler AddRoleCompleted {
            add {
                AddRoleCompletedEventHandler handler;
                AddRoleCompletedEventHandler updated;
                do {
                    handler = this.et;
                    updated = ((AddRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((AddRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.et, updated, handler))) != ((AddRoleCompletedEventHandler)(handler)));
            }
            // Drops the last occurrence of the handler, if present.
            remove {
                AddRoleCompletedEventHandler handler;
                AddRoleCompletedEventHandler updated;
                do {
                    handler = this.et;
                    updated = ((AddRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((AddRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.et, updated, handler))) != ((AddRoleCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for DeleteRoleCompleted in this.eu.
        /// </summary>
        public event DeleteRoleCompletedEventHandler DeleteRoleCompleted {
            add {
                DeleteRoleCompletedEventHandler handler;
                DeleteRoleCompletedEventHandler updated;
                do {
                    handler = this.eu;
                    updated = ((DeleteRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((DeleteRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eu, updated, handler))) != ((DeleteRoleCompletedEventHandler)(handler)));
            }
            // Same lock-free remove as the other events.
            remove {
                DeleteRoleCompletedEventHandler handler;
                DeleteRoleCompletedEventHandler updated;
                do {
                    handler = this.eu;
                    updated = ((DeleteRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((DeleteRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.eu, updated, handler))) != ((DeleteRoleCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for UpdateRoleCompleted in this.ev.
        /// </summary>
        public event UpdateRoleCompletedEventHandler UpdateRoleCompleted {
            add {
                UpdateRoleCompletedEventHandler handler;
                UpdateRoleCompletedEventHandler updated;
                do {
                    handler = this.ev;
                    updated = ((UpdateRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((UpdateRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ev, updated, handler))) != ((UpdateRoleCompletedEventHandler)(handler)));
            }
            // Unknown handlers leave this.ev as it was.
            remove {
                UpdateRoleCompletedEventHandler handler;
                UpdateRoleCompletedEventHandler updated;
                do {
                    handler = this.ev;
                    updated = ((UpdateRoleCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((UpdateRoleCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ev, updated, handler))) != ((UpdateRoleCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetDBCachesCompleted in this.ew.
        /// </summary>
        public event GetDBCachesCompletedEventHandler GetDBCachesCompleted {
            add {
                GetDBCachesCompletedEventHandler handler;
                GetDBCachesCompletedEventHandler updated;
                do {
                    handler = this.ew;
                    updated = ((GetDBCachesCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetDBCachesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ew, updated, handler))) != ((GetDBCachesCompletedEventHandler)(handler)));
            }
            // Removes one occurrence, retrying on a concurrent change.
            remove {
                GetDBCachesCompletedEventHandler handler;
                GetDBCachesCompletedEventHandler updated;
                do {
                    handler = this.ew;
                    updated = ((GetDBCachesCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetDBCachesCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ew, updated, handler))) != ((GetDBCachesCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for SaveDBCacheCompleted. It uses this.ey, not a field adjacent in
        /// name to this.ew, so keep the add and remove here pointing at the same field.
        /// </summary>
        public event SaveDBCacheCompletedEventHandler SaveDBCacheCompleted {
            add {
                SaveDBCacheCompletedEventHandler handler;
                SaveDBCacheCompletedEventHandler updated;
                do {
                    handler = this.ey;
                    updated = ((SaveDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((SaveDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ey, updated, handler))) != ((SaveDBCacheCompletedEventHandler)(handler)));
            }
            // Must read and swap the same this.ey as add. Otherwise handlers could never be
            // removed.
            remove {
                SaveDBCacheCompletedEventHandler handler;
                SaveDBCacheCompletedEventHandler updated;
                do {
                    handler = this.ey;
                    updated = ((SaveDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((SaveDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ey, updated, handler))) != ((SaveDBCacheCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for DeleteDBCacheCompleted in this.ez.
        /// </summary>
        public event DeleteDBCacheCompletedEventHandler DeleteDBCacheCompleted {
            add {
                DeleteDBCacheCompletedEventHandler handler;
                DeleteDBCacheCompletedEventHandler updated;
                do {
                    handler = this.ez;
                    updated = ((DeleteDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((DeleteDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ez, updated, handler))) != ((DeleteDBCacheCompletedEventHandler)(handler)));
            }
            // The last handler removed leaves null.
            remove {
                DeleteDBCacheCompletedEventHandler handler;
                DeleteDBCacheCompletedEventHandler updated;
                do {
                    handler = this.ez;
                    updated = ((DeleteDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((DeleteDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ez, updated, handler))) != ((DeleteDBCacheCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for RebuildDBCacheCompleted in this.fa.
        /// </summary>
        public event RebuildDBCacheCompletedEventHandler RebuildDBCacheCompleted {
            add {
                RebuildDBCacheCompletedEventHandler handler;
                RebuildDBCacheCompletedEventHandler updated;
                do {
                    handler = this.fa;
                    updated = ((RebuildDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((RebuildDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fa, updated, handler))) != ((RebuildDBCacheCompletedEventHandler)(handler)));
            }
            // Same compare-and-swap retry as add.
            remove {
                RebuildDBCacheCompletedEventHandler handler;
                RebuildDBCacheCompletedEventHandler updated;
                do {
                    handler = this.fa;
                    updated = ((RebuildDBCacheCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((RebuildDBCacheCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fa, updated, handler))) != ((RebuildDBCacheCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for DBCacheLookupCompleted in this.fb.
        /// </summary>
        public event DBCacheLookupCompletedEventHandler DBCacheLookupCompleted {
            add {
                DBCacheLookupCompletedEventHandler handler;
                DBCacheLookupCompletedEventHandler updated;
                do {
                    handler = this.fb;
                    updated = ((DBCacheLookupCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((DBCacheLookupCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fb, updated, handler))) != ((DBCacheLookupCompletedEventHandler)(handler)));
            }
            // Removes one copy per call. A null value changes nothing.
            remove {
                DBCacheLookupCompletedEventHandler handler;
                DBCacheLookupCompletedEventHandler updated;
                do {
                    handler = this.fb;
                    updated = ((DBCacheLookupCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((DBCacheLookupCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fb, updated, handler))) != ((DBCacheLookupCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for AddDBCacheRecordCompleted in this.fc.
        /// </summary>
        public event AddDBCacheRecordCompletedEventHandler AddDBCacheRecordCompleted {
            add {
                AddDBCacheRecordCompletedEventHandler handler;
                AddDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fc;
                    updated = ((AddDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((AddDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fc, updated, handler))) != ((AddDBCacheRecordCompletedEventHandler)(handler)));
            }
            // Same lock-free remove on this.fc.
            remove {
                AddDBCacheRecordCompletedEventHandler handler;
                AddDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fc;
                    updated = ((AddDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((AddDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fc, updated, handler))) != ((AddDBCacheRecordCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for UpdateDBCacheRecordCompleted in this.fd.
        /// </summary>
        public event UpdateDBCacheRecordCompletedEventHandler UpdateDBCacheRecordCompleted {
            add {
                UpdateDBCacheRecordCompletedEventHandler handler;
                UpdateDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fd;
                    updated = ((UpdateDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((UpdateDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fd, updated, handler))) != ((UpdateDBCacheRecordCompletedEventHandler)(handler)));
            }
            // Retries until no other thread has touched this.fd between read and swap.
            remove {
                UpdateDBCacheRecordCompletedEventHandler handler;
                UpdateDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fd;
                    updated = ((UpdateDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((UpdateDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fd, updated, handler))) != ((UpdateDBCacheRecordCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for DeleteDBCacheRecordCompleted in this.fe.
        /// </summary>
        public event DeleteDBCacheRecordCompletedEventHandler DeleteDBCacheRecordCompleted {
            add {
                DeleteDBCacheRecordCompletedEventHandler handler;
                DeleteDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fe;
                    updated = ((DeleteDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((DeleteDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fe, updated, handler))) != ((DeleteDBCacheRecordCompletedEventHandler)(handler)));
            }
            // Drops the last matching entry. An absent one is a no-op.
            remove {
                DeleteDBCacheRecordCompletedEventHandler handler;
                DeleteDBCacheRecordCompletedEventHandler updated;
                do {
                    handler = this.fe;
                    updated = ((DeleteDBCacheRecordCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((DeleteDBCacheRecordCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fe, updated, handler))) != ((DeleteDBCacheRecordCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetVersionCompleted in this.ff.
        /// </summary>
        public event GetVersionCompletedEventHandler GetVersionCompleted {
            add {
                GetVersionCompletedEventHandler handler;
                GetVersionCompletedEventHandler updated;
                do {
                    handler = this.ff;
                    updated = ((GetVersionCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetVersionCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ff, updated, handler))) != ((GetVersionCompletedEventHandler)(handler)));
            }
            // Same remove rules: one occurrence per call, and null once empty.
            remove {
                GetVersionCompletedEventHandler handler;
                GetVersionCompletedEventHandler updated;
                do {
                    handler = this.ff;
                    updated = ((GetVersionCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetVersionCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.ff, updated, handler))) != ((GetVersionCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for GetVersionExWCompleted in this.fg. It is separate from
        /// GetVersionCompleted, so subscribing to one does not deliver the other.
        /// </summary>
        public event GetVersionExWCompletedEventHandler GetVersionExWCompleted {
            add {
                GetVersionExWCompletedEventHandler handler;
                GetVersionExWCompletedEventHandler updated;
                do {
                    handler = this.fg;
                    updated = ((GetVersionExWCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((GetVersionExWCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fg, updated, handler))) != ((GetVersionExWCompletedEventHandler)(handler)));
            }
            // Same lock-free remove on this.fg.
            remove {
                GetVersionExWCompletedEventHandler handler;
                GetVersionExWCompletedEventHandler updated;
                do {
                    handler = this.fg;
                    updated = ((GetVersionExWCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((GetVersionExWCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fg, updated, handler))) != ((GetVersionExWCompletedEventHandler)(handler)));
            }
        }
        /// <summary>
        /// Subscription list for CreateRequestCompleted in this.fh.
        /// </summary>
        public event CreateRequestCompletedEventHandler CreateRequestCompleted {
            add {
                CreateRequestCompletedEventHandler handler;
                CreateRequestCompletedEventHandler updated;
                do {
                    handler = this.fh;
                    updated = ((CreateRequestCompletedEventHandler)((System.Delegate)(System.Delegate.Combine(handler, value))));
                }
                while ((object)((CreateRequestCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fh, updated, handler))) != ((CreateRequestCompletedEventHandler)(handler)));
            }
            // Removes one occurrence, retrying if this.fh changed during the attempt.
            remove {
                CreateRequestCompletedEventHandler handler;
                CreateRequestCompletedEventHandler updated;
                do {
                    handler = this.fh;
                    updated = ((CreateRequestCompletedEventHandler)((System.Delegate)(System.Delegate.Remove(handler, value))));
                }
                while ((object)((CreateRequestCompletedEventHandler)(System.Threading.Interlocked.CompareExchange(ref this.fh, updated, handler))) != ((CreateRequestCompletedEventHandler)(handler)));
            }
        }
    }
}

#pragma warning restore 1591
