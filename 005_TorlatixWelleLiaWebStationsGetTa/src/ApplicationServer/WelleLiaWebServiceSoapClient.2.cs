namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

        /// <summary>
        /// Subscribes and unsubscribes without a lock: each change builds a new delegate list and
        /// publishes it only if no other thread has swapped the field since it was read, so
        /// concurrent calls never lose a handler.
        /// </summary>
        public event System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted {
            add {
                System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted2;
                System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted3;
                // Take one snapshot of the current list; it may be null when nothing is subscribed
                // yet.
                LoadDocumentResultCompleted2 = this.ci;
                // A loop is needed because another thread may add or remove a handler between the
                // read and the swap; each retry rebuilds from the newest list.
                do {
                    // Keep the snapshot the new list is built from; the swap below succeeds only
                    // while the field still holds this exact instance.
                    LoadDocumentResultCompleted3 = LoadDocumentResultCompleted2;
                    // Delegate.Combine returns a new list and leaves the snapshot untouched, so
                    // readers holding the old list keep a consistent set. Combining with null
                    // yields the other operand, so the first subscriber needs no special case and
                    // a null handler changes nothing.
                    System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted4 = ((System.EventHandler<LoadDocumentResultCompletedEventArgs>)(System.Delegate.Combine(LoadDocumentResultCompleted3, value)));
                    // CompareExchange writes the new list only if the field still holds the
                    // snapshot, and always returns what the field held. A different return value
                    // means another thread won, and that value becomes the next snapshot.
                    LoadDocumentResultCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ci, LoadDocumentResultCompleted4, LoadDocumentResultCompleted3);
                }
                    while ((LoadDocumentResultCompleted2 != LoadDocumentResultCompleted3));
            }
            // Mirrors the add accessor with Delegate.Remove, so an unsubscribe racing another
            // subscribe or unsubscribe cannot drop or resurrect a handler.
            remove {
                System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted2;
                System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted3;
                // Snapshot the list; it is null once every handler has been removed.
                LoadDocumentResultCompleted2 = this.ci;
                // Retries until the removal is applied to an unchanged list, exactly as in the add
                // accessor.
                do {
                    LoadDocumentResultCompleted3 = LoadDocumentResultCompleted2;
                    // Delegate.Remove takes out the last matching occurrence only. A handler added
                    // twice needs two removals, a handler not in the list leaves it unchanged, and
                    // removing the last handler yields null.
                    System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted4 = ((System.EventHandler<LoadDocumentResultCompletedEventArgs>)(System.Delegate.Remove(LoadDocumentResultCompleted3, value)));
                    // Publishes the shortened list only if no other thread changed the field since
                    // the snapshot; otherwise the loop repeats with the returned value.
                    LoadDocumentResultCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ci, LoadDocumentResultCompleted4, LoadDocumentResultCompleted3);
                }
                    while ((LoadDocumentResultCompleted2 != LoadDocumentResultCompleted3));
            }
        }

        /// <summary>
        /// Same lock-free subscribe and unsubscribe pattern as LoadDocumentResultCompleted, with
        /// its own backing field so this event's handlers never mix with another's.
        /// </summary>
        public event EventHandler<IsSessionExistsCompletedEventArgs> IsSessionExistsCompleted {
            add {
                System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted2;
                System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted3;
                isSessionExistsCompleted2 = this.cj;
                do {
                    isSessionExistsCompleted3 = isSessionExistsCompleted2;
                    // Combine yields a new list; the snapshot stays valid for any thread currently
                    // raising the event.
                    System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted4 = ((System.EventHandler<IsSessionExistsCompletedEventArgs>)(System.Delegate.Combine(isSessionExistsCompleted3, value)));
                    // The swap succeeds only if the field still holds the snapshot; otherwise the
                    // loop retries from the returned list.
                    isSessionExistsCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cj, isSessionExistsCompleted4, isSessionExistsCompleted3);
                } while ((isSessionExistsCompleted2 != isSessionExistsCompleted3));
            }
            remove {
                System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted2;
                System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted3;
                isSessionExistsCompleted2 = this.cj;
                do {
                    isSessionExistsCompleted3 = isSessionExistsCompleted2;
                    // Removes only the last occurrence of the handler; an absent handler leaves
                    // the list as it was.
                    System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompleted4 = ((System.EventHandler<IsSessionExistsCompletedEventArgs>)(System.Delegate.Remove(isSessionExistsCompleted3, value)));
                    isSessionExistsCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cj, isSessionExistsCompleted4, isSessionExistsCompleted3);
                } while ((isSessionExistsCompleted2 != isSessionExistsCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern; this event has its own backing field, and that field must
        /// not be shared with another event.
        /// </summary>
        public event System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted {
            add {
                System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted2;
                System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted3;
                GetBatchTypeCompleted2 = this.ck;
                do {
                    GetBatchTypeCompleted3 = GetBatchTypeCompleted2;
                    System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted4 = ((System.EventHandler<GetBatchTypeCompletedEventArgs>)(System.Delegate.Combine(GetBatchTypeCompleted3, value)));
                    GetBatchTypeCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ck, GetBatchTypeCompleted4, GetBatchTypeCompleted3);
                }
                    while ((GetBatchTypeCompleted2 != GetBatchTypeCompleted3));
            }
            remove {
                System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted2;
                System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted3;
                GetBatchTypeCompleted2 = this.ck;
                do {
                    GetBatchTypeCompleted3 = GetBatchTypeCompleted2;
                    System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted4 = ((System.EventHandler<GetBatchTypeCompletedEventArgs>)(System.Delegate.Remove(GetBatchTypeCompleted3, value)));
                    GetBatchTypeCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ck, GetBatchTypeCompleted4, GetBatchTypeCompleted3);
                }
                    while ((GetBatchTypeCompleted2 != GetBatchTypeCompleted3));
            }
        }
        
        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted {
            add {
                System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted2;
                System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted3;
                GetBatchesCompleted2 = this.cl;
                do {
                    GetBatchesCompleted3 = GetBatchesCompleted2;
                    System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted4 = ((System.EventHandler<GetBatchesCompletedEventArgs>)(System.Delegate.Combine(GetBatchesCompleted3, value)));
                    GetBatchesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cl, GetBatchesCompleted4, GetBatchesCompleted3);
                }
                    while ((GetBatchesCompleted2 != GetBatchesCompleted3));
            }
            remove {
                System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted2;
                System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted3;
                GetBatchesCompleted2 = this.cl;
                do {
                    GetBatchesCompleted3 = GetBatchesCompleted2;
                    System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted4 = ((System.EventHandler<GetBatchesCompletedEventArgs>)(System.Delegate.Remove(GetBatchesCompleted3, value)));
                    GetBatchesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cl, GetBatchesCompleted4, GetBatchesCompleted3);
                }
                    while ((GetBatchesCompleted2 != GetBatchesCompleted3));
            }
        }
        
        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted {
            add {
                System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted2;
                System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted3;
                GetBatchCompleted2 = this.cm;
                do {
                    GetBatchCompleted3 = GetBatchCompleted2;
                    System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted4 = ((System.EventHandler<GetBatchCompletedEventArgs>)(System.Delegate.Combine(GetBatchCompleted3, value)));
                    GetBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cm, GetBatchCompleted4, GetBatchCompleted3);
                }
                    while ((GetBatchCompleted2 != GetBatchCompleted3));
            }
            remove {
                System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted2;
                System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted3;
                GetBatchCompleted2 = this.cm;
                do {
                    GetBatchCompleted3 = GetBatchCompleted2;
                    System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted4 = ((System.EventHandler<GetBatchCompletedEventArgs>)(System.Delegate.Remove(GetBatchCompleted3, value)));
                    GetBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cm, GetBatchCompleted4, GetBatchCompleted3);
                }
                    while ((GetBatchCompleted2 != GetBatchCompleted3));
            }
        }
        
        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted {
            add {
                System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted2;
                System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted3;
                GetDetailedBatchesCompleted2 = this.cn;
                do {
                    GetDetailedBatchesCompleted3 = GetDetailedBatchesCompleted2;
                    System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted4 = ((System.EventHandler<GetDetailedBatchesCompletedEventArgs>)(System.Delegate.Combine(GetDetailedBatchesCompleted3, value)));
                    GetDetailedBatchesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cn, GetDetailedBatchesCompleted4, GetDetailedBatchesCompleted3);
                }
                    while ((GetDetailedBatchesCompleted2 != GetDetailedBatchesCompleted3));
            }
            remove {
                System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted2;
                System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted3;
                GetDetailedBatchesCompleted2 = this.cn;
                do {
                    GetDetailedBatchesCompleted3 = GetDetailedBatchesCompleted2;
                    System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted4 = ((System.EventHandler<GetDetailedBatchesCompletedEventArgs>)(System.Delegate.Remove(GetDetailedBatchesCompleted3, value)));
                    GetDetailedBatchesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cn, GetDetailedBatchesCompleted4, GetDetailedBatchesCompleted3);
                }
                    while ((GetDetailedBatchesCompleted2 != GetDetailedBatchesCompleted3));
            }
        }
        
        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted {
            add {
                System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted2;
                System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted3;
                GetDetailedBatchCompleted2 = this.co;
                do {
                    GetDetailedBatchCompleted3 = GetDetailedBatchCompleted2;
                    System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted4 = ((System.EventHandler<GetDetailedBatchCompletedEventArgs>)(System.Delegate.Combine(GetDetailedBatchCompleted3, value)));
                    GetDetailedBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.co, GetDetailedBatchCompleted4, GetDetailedBatchCompleted3);
                }
                    while ((GetDetailedBatchCompleted2 != GetDetailedBatchCompleted3));
            }
            remove {
                System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted2;
                System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted3;
                GetDetailedBatchCompleted2 = this.co;
                do {
                    GetDetailedBatchCompleted3 = GetDetailedBatchCompleted2;
                    System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted4 = ((System.EventHandler<GetDetailedBatchCompletedEventArgs>)(System.Delegate.Remove(GetDetailedBatchCompleted3, value)));
                    GetDetailedBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.co, GetDetailedBatchCompleted4, GetDetailedBatchCompleted3);
                }
                    while ((GetDetailedBatchCompleted2 != GetDetailedBatchCompleted3));
            }
        }
        
        /// <summary>
        /// This event uses the plain AsyncCompletedEventArgs, so handlers receive only error and
        /// cancellation state and no result value. It follows the same compare-and-swap pattern.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted3;
                UpdateBatchCompleted2 = this.cp;
                do {
                    UpdateBatchCompleted3 = UpdateBatchCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(UpdateBatchCompleted3, value)));
                    UpdateBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cp, UpdateBatchCompleted4, UpdateBatchCompleted3);
                }
                    while ((UpdateBatchCompleted2 != UpdateBatchCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted3;
                UpdateBatchCompleted2 = this.cp;
                do {
                    UpdateBatchCompleted3 = UpdateBatchCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(UpdateBatchCompleted3, value)));
                    UpdateBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cp, UpdateBatchCompleted4, UpdateBatchCompleted3);
                }
                    while ((UpdateBatchCompleted2 != UpdateBatchCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted {
            add {
                System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted2;
                System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted3;
                OpenBatchCompleted2 = this.cq;
                do {
                    OpenBatchCompleted3 = OpenBatchCompleted2;
                    System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted4 = ((System.EventHandler<OpenBatchCompletedEventArgs>)(System.Delegate.Combine(OpenBatchCompleted3, value)));
                    OpenBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cq, OpenBatchCompleted4, OpenBatchCompleted3);
                }
                    while ((OpenBatchCompleted2 != OpenBatchCompleted3));
            }
            remove {
                System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted2;
                System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted3;
                OpenBatchCompleted2 = this.cq;
                do {
                    OpenBatchCompleted3 = OpenBatchCompleted2;
                    System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted4 = ((System.EventHandler<OpenBatchCompletedEventArgs>)(System.Delegate.Remove(OpenBatchCompleted3, value)));
                    OpenBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cq, OpenBatchCompleted4, OpenBatchCompleted3);
                }
                    while ((OpenBatchCompleted2 != OpenBatchCompleted3));
            }
        }
        
        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted3;
                CloseBatchCompleted2 = this.cr;
                do {
                    CloseBatchCompleted3 = CloseBatchCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(CloseBatchCompleted3, value)));
                    CloseBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cr, CloseBatchCompleted4, CloseBatchCompleted3);
                }
                    while ((CloseBatchCompleted2 != CloseBatchCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted3;
                CloseBatchCompleted2 = this.cr;
                do {
                    CloseBatchCompleted3 = CloseBatchCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(CloseBatchCompleted3, value)));
                    CloseBatchCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cr, CloseBatchCompleted4, CloseBatchCompleted3);
                }
                    while ((CloseBatchCompleted2 != CloseBatchCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted {
            add {
                System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted2;
                System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted3;
                GetDocumentCompleted2 = this.cs;
                do {
                    GetDocumentCompleted3 = GetDocumentCompleted2;
                    System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted4 = ((System.EventHandler<GetDocumentCompletedEventArgs>)(System.Delegate.Combine(GetDocumentCompleted3, value)));
                    GetDocumentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cs, GetDocumentCompleted4, GetDocumentCompleted3);
                }
                    while ((GetDocumentCompleted2 != GetDocumentCompleted3));
            }
            remove {
                System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted2;
                System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted3;
                GetDocumentCompleted2 = this.cs;
                do {
                    GetDocumentCompleted3 = GetDocumentCompleted2;
                    System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted4 = ((System.EventHandler<GetDocumentCompletedEventArgs>)(System.Delegate.Remove(GetDocumentCompleted3, value)));
                    GetDocumentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cs, GetDocumentCompleted4, GetDocumentCompleted3);
                }
                    while ((GetDocumentCompleted2 != GetDocumentCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<DeletePageCompletedEventArgs> DeletePageCompleted {
            add {
                System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted2;
                System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted3;
                deletePageCompleted2 = this.ct;
                do {
                    deletePageCompleted3 = deletePageCompleted2;
                    System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted4 = ((System.EventHandler<DeletePageCompletedEventArgs>)(System.Delegate.Combine(deletePageCompleted3, value)));
                    deletePageCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ct, deletePageCompleted4, deletePageCompleted3);
                } while ((deletePageCompleted2 != deletePageCompleted3));
            }
            remove {
                System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted2;
                System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted3;
                deletePageCompleted2 = this.ct;
                do {
                    deletePageCompleted3 = deletePageCompleted2;
                    System.EventHandler<DeletePageCompletedEventArgs> deletePageCompleted4 = ((System.EventHandler<DeletePageCompletedEventArgs>)(System.Delegate.Remove(deletePageCompleted3, value)));
                    deletePageCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.ct, deletePageCompleted4, deletePageCompleted3);
                } while ((deletePageCompleted2 != deletePageCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<DeleteDocumentCompletedEventArgs> DeleteDocumentCompleted {
            add {
                System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted2;
                System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted3;
                deleteDocumentCompleted2 = this.cu;
                do {
                    deleteDocumentCompleted3 = deleteDocumentCompleted2;
                    System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted4 = ((System.EventHandler<DeleteDocumentCompletedEventArgs>)(System.Delegate.Combine(deleteDocumentCompleted3, value)));
                    deleteDocumentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cu, deleteDocumentCompleted4, deleteDocumentCompleted3);
                } while ((deleteDocumentCompleted2 != deleteDocumentCompleted3));
            }
            remove {
                System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted2;
                System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted3;
                deleteDocumentCompleted2 = this.cu;
                do {
                    deleteDocumentCompleted3 = deleteDocumentCompleted2;
                    System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompleted4 = ((System.EventHandler<DeleteDocumentCompletedEventArgs>)(System.Delegate.Remove(deleteDocumentCompleted3, value)));
                    deleteDocumentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cu, deleteDocumentCompleted4, deleteDocumentCompleted3);
                } while ((deleteDocumentCompleted2 != deleteDocumentCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<AddNewDocumentExCompletedEventArgs> AddNewDocumentExCompleted {
            add {
                System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted2;
                System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted3;
                addNewDocumentExCompleted2 = this.cv;
                do {
                    addNewDocumentExCompleted3 = addNewDocumentExCompleted2;
                    System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted4 = ((System.EventHandler<AddNewDocumentExCompletedEventArgs>)(System.Delegate.Combine(addNewDocumentExCompleted3, value)));
                    addNewDocumentExCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cv, addNewDocumentExCompleted4, addNewDocumentExCompleted3);
                } while ((addNewDocumentExCompleted2 != addNewDocumentExCompleted3));
            }
            remove {
                System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted2;
                System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted3;
                addNewDocumentExCompleted2 = this.cv;
                do {
                    addNewDocumentExCompleted3 = addNewDocumentExCompleted2;
                    System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompleted4 = ((System.EventHandler<AddNewDocumentExCompletedEventArgs>)(System.Delegate.Remove(addNewDocumentExCompleted3, value)));
                    addNewDocumentExCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cv, addNewDocumentExCompleted4, addNewDocumentExCompleted3);
                } while ((addNewDocumentExCompleted2 != addNewDocumentExCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<AddNewPageExCompletedEventArgs> AddNewPageExCompleted {
            add {
                System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted2;
                System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted3;
                addNewPageExCompleted2 = this.cw;
                do {
                    addNewPageExCompleted3 = addNewPageExCompleted2;
                    System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted4 = ((System.EventHandler<AddNewPageExCompletedEventArgs>)(System.Delegate.Combine(addNewPageExCompleted3, value)));
                    addNewPageExCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cw, addNewPageExCompleted4, addNewPageExCompleted3);
                } while ((addNewPageExCompleted2 != addNewPageExCompleted3));
            }
            remove {
                System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted2;
                System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted3;
                addNewPageExCompleted2 = this.cw;
                do {
                    addNewPageExCompleted3 = addNewPageExCompleted2;
                    System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompleted4 = ((System.EventHandler<AddNewPageExCompletedEventArgs>)(System.Delegate.Remove(addNewPageExCompleted3, value)));
                    addNewPageExCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cw, addNewPageExCompleted4, addNewPageExCompleted3);
                } while ((addNewPageExCompleted2 != addNewPageExCompleted3));
            }
        }
        
        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted3;
                ReplacePageImageCompleted2 = this.cx;
                do {
                    ReplacePageImageCompleted3 = ReplacePageImageCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(ReplacePageImageCompleted3, value)));
                    ReplacePageImageCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cx, ReplacePageImageCompleted4, ReplacePageImageCompleted3);
                }
                    while ((ReplacePageImageCompleted2 != ReplacePageImageCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted3;
                ReplacePageImageCompleted2 = this.cx;
                do {
                    ReplacePageImageCompleted3 = ReplacePageImageCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(ReplacePageImageCompleted3, value)));
                    ReplacePageImageCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cx, ReplacePageImageCompleted4, ReplacePageImageCompleted3);
                }
                    while ((ReplacePageImageCompleted2 != ReplacePageImageCompleted3));
            }
        }
        
        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted3;
                SetDocumentPropertiesCompleted2 = this.cy;
                do {
                    SetDocumentPropertiesCompleted3 = SetDocumentPropertiesCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(SetDocumentPropertiesCompleted3, value)));
                    SetDocumentPropertiesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cy, SetDocumentPropertiesCompleted4, SetDocumentPropertiesCompleted3);
                }
                    while ((SetDocumentPropertiesCompleted2 != SetDocumentPropertiesCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted3;
                SetDocumentPropertiesCompleted2 = this.cy;
                do {
                    SetDocumentPropertiesCompleted3 = SetDocumentPropertiesCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(SetDocumentPropertiesCompleted3, value)));
                    SetDocumentPropertiesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cy, SetDocumentPropertiesCompleted4, SetDocumentPropertiesCompleted3);
                }
                    while ((SetDocumentPropertiesCompleted2 != SetDocumentPropertiesCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<LoadCustomFileCompletedEventArgs> LoadCustomFileCompleted {
            add {
                System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted2;
                System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted3;
                loadCustomFileCompleted2 = this.cz;
                do {
                    loadCustomFileCompleted3 = loadCustomFileCompleted2;
                    System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted4 = ((System.EventHandler<LoadCustomFileCompletedEventArgs>)(System.Delegate.Combine(loadCustomFileCompleted3, value)));
                    loadCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cz, loadCustomFileCompleted4, loadCustomFileCompleted3);
                } while ((loadCustomFileCompleted2 != loadCustomFileCompleted3));
            }
            remove {
                System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted2;
                System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted3;
                loadCustomFileCompleted2 = this.cz;
                do {
                    loadCustomFileCompleted3 = loadCustomFileCompleted2;
                    System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompleted4 = ((System.EventHandler<LoadCustomFileCompletedEventArgs>)(System.Delegate.Remove(loadCustomFileCompleted3, value)));
                    loadCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.cz, loadCustomFileCompleted4, loadCustomFileCompleted3);
                } while ((loadCustomFileCompleted2 != loadCustomFileCompleted3));
            }
        }

        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveCustomFileCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted3;
                saveCustomFileCompleted2 = this.da;
                do {
                    saveCustomFileCompleted3 = saveCustomFileCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(saveCustomFileCompleted3, value)));
                    saveCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.da, saveCustomFileCompleted4, saveCustomFileCompleted3);
                } while ((saveCustomFileCompleted2 != saveCustomFileCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted3;
                saveCustomFileCompleted2 = this.da;
                do {
                    saveCustomFileCompleted3 = saveCustomFileCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(saveCustomFileCompleted3, value)));
                    saveCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.da, saveCustomFileCompleted4, saveCustomFileCompleted3);
                } while ((saveCustomFileCompleted2 != saveCustomFileCompleted3));
            }
        }

        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RemoveCustomFileCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted3;
                removeCustomFileCompleted2 = this.db;
                do {
                    removeCustomFileCompleted3 = removeCustomFileCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(removeCustomFileCompleted3, value)));
                    removeCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.db, removeCustomFileCompleted4, removeCustomFileCompleted3);
                } while ((removeCustomFileCompleted2 != removeCustomFileCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted3;
                removeCustomFileCompleted2 = this.db;
                do {
                    removeCustomFileCompleted3 = removeCustomFileCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(removeCustomFileCompleted3, value)));
                    removeCustomFileCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.db, removeCustomFileCompleted4, removeCustomFileCompleted3);
                } while ((removeCustomFileCompleted2 != removeCustomFileCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted {
            add {
                System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted2;
                System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted3;
                GetCustomFileNamesCompleted2 = this.dc;
                do {
                    GetCustomFileNamesCompleted3 = GetCustomFileNamesCompleted2;
                    System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted4 = ((System.EventHandler<GetCustomFileNamesCompletedEventArgs>)(System.Delegate.Combine(GetCustomFileNamesCompleted3, value)));
                    GetCustomFileNamesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.dc, GetCustomFileNamesCompleted4, GetCustomFileNamesCompleted3);
                } while ((GetCustomFileNamesCompleted2 != GetCustomFileNamesCompleted3));
            }
            remove {
                System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted2;
                System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted3;
                GetCustomFileNamesCompleted2 = this.dc;
                do {
                    GetCustomFileNamesCompleted3 = GetCustomFileNamesCompleted2;
                    System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted4 = ((System.EventHandler<GetCustomFileNamesCompletedEventArgs>)(System.Delegate.Remove(GetCustomFileNamesCompleted3, value)));
                    GetCustomFileNamesCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.dc, GetCustomFileNamesCompleted4, GetCustomFileNamesCompleted3);
                } while ((GetCustomFileNamesCompleted2 != GetCustomFileNamesCompleted3));
            }
        }

        /// <summary>
        /// Same compare-and-swap pattern as the events above, over this event's own backing field.
        /// </summary>
        public event EventHandler<LoadAttachmentCompletedEventArgs> LoadAttachmentCompleted {
            add {
                System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted2;
                System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted3;
                loadAttachmentCompleted2 = this.dd;
                do {
                    loadAttachmentCompleted3 = loadAttachmentCompleted2;
                    System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted4 = ((System.EventHandler<LoadAttachmentCompletedEventArgs>)(System.Delegate.Combine(loadAttachmentCompleted3, value)));
                    loadAttachmentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.dd, loadAttachmentCompleted4, loadAttachmentCompleted3);
                } while ((loadAttachmentCompleted2 != loadAttachmentCompleted3));
            }
            remove {
                System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted2;
                System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted3;
                loadAttachmentCompleted2 = this.dd;
                do {
                    loadAttachmentCompleted3 = loadAttachmentCompleted2;
                    System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompleted4 = ((System.EventHandler<LoadAttachmentCompletedEventArgs>)(System.Delegate.Remove(loadAttachmentCompleted3, value)));
                    loadAttachmentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.dd, loadAttachmentCompleted4, loadAttachmentCompleted3);
                } while ((loadAttachmentCompleted2 != loadAttachmentCompleted3));
            }
        }
        
        /// <summary>
        /// Carries the plain AsyncCompletedEventArgs with no result value; uses the same
        /// compare-and-swap pattern.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted {
            add {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted3;
                SaveAttachmentCompleted2 = this.de;
                do {
                    SaveAttachmentCompleted3 = SaveAttachmentCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Combine(SaveAttachmentCompleted3, value)));
                    SaveAttachmentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.de, SaveAttachmentCompleted4, SaveAttachmentCompleted3);
                }
                    while ((SaveAttachmentCompleted2 != SaveAttachmentCompleted3));
            }
            remove {
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted2;
                System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted3;
                SaveAttachmentCompleted2 = this.de;
                do {
                    SaveAttachmentCompleted3 = SaveAttachmentCompleted2;
                    System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted4 = ((System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>)(System.Delegate.Remove(SaveAttachmentCompleted3, value)));
                    SaveAttachmentCompleted2 = System.Threading.Interlocked.CompareExchange(ref this.de, SaveAttachmentCompleted4, SaveAttachmentCompleted3);
                }
                    while ((SaveAttachmentCompleted2 != SaveAttachmentCompleted3));
            }
        }
    }
}
