using System;
using System.Collections.Generic;
using System.Web.Services;
using System.Xml.Serialization;
using WelleLiaWebServices;

namespace WelleLiaWebServices {
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// This event keeps its subscribers in dg and updates that field without a lock. The add
        /// and remove accessors retry a compare-and-swap until no other thread has changed the list
        /// in between.
        /// </summary>
        public event GetUsersCompletedEventHandler GetUsersCompleted {
            add {
                // The field is read once before the loop. After that, each retry takes its
                // snapshot from the value returned by the failed exchange, so the field is not
                // read again directly.
                GetUsersCompletedEventHandler getUsersCompletedEventHandler = this.dg;
                GetUsersCompletedEventHandler currentGetUsersCompletedEventHandler;
                // The local variable holds the list this pass works from. The check at the bottom
                // of the loop compares references, not contents, so a list with equal contents but
                // a different instance still forces a retry.
                do {
                    currentGetUsersCompletedEventHandler = getUsersCompletedEventHandler;
                    // Combine never changes the existing list. It builds a new invocation list, so
                    // a thread raising the event with the old list is unaffected. If the field is
                    // null, the result is just value. If value is null, the result is the current
                    // list unchanged. Adding the same handler twice puts it in the list twice, and
                    // it will be called twice.
                    GetUsersCompletedEventHandler newGetUsersCompletedEventHandler = (GetUsersCompletedEventHandler)System.Delegate.Combine(currentGetUsersCompletedEventHandler, value);
                    // The exchange stores the new list only if the field still holds the list this
                    // pass started from, and it always returns what the field held at that moment.
                    // If another thread subscribed or unsubscribed in between, that returned value
                    // differs from the snapshot and the loop runs again with it. No update is
                    // lost, and no lock is taken.
                    getUsersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dg, newGetUsersCompletedEventHandler, currentGetUsersCompletedEventHandler);
                } while ((getUsersCompletedEventHandler != currentGetUsersCompletedEventHandler));
            }
            remove {
                // The remove accessor has the same structure as add and uses the same field. Both
                // must keep updating dg through CompareExchange. A plain assignment in either one
                // could overwrite a change made concurrently through the other.
                GetUsersCompletedEventHandler getUsersCompletedEventHandler = this.dg;
                GetUsersCompletedEventHandler currentGetUsersCompletedEventHandler;
                do {
                    currentGetUsersCompletedEventHandler = getUsersCompletedEventHandler;
                    // Remove takes out only the last occurrence of value. For example, with the
                    // list A, B, A, removing A leaves A, B. If value is not in the list, the same
                    // list comes back and the exchange writes back an identical reference. When
                    // the last handler is removed, the result is null, so anything raising the
                    // event must check for null.
                    GetUsersCompletedEventHandler newGetUsersCompletedEventHandler = (GetUsersCompletedEventHandler)System.Delegate.Remove(currentGetUsersCompletedEventHandler, value);
                    // The loop ends only when the exchange saw the snapshot this pass computed
                    // from. Under contention, a removal can take several passes, but each pass
                    // starts from the latest list.
                    getUsersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dg, newGetUsersCompletedEventHandler, currentGetUsersCompletedEventHandler);
                } while ((getUsersCompletedEventHandler != currentGetUsersCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free add and remove pattern, using dh.
        /// </summary>
        public event GetUsersExCompletedEventHandler GetUsersExCompleted {
            add {
                // This is the same retry pattern as GetUsersCompleted, but it works on dh. Each
                // event keeps its own field, so subscribers to one completion event are never
                // called for another.
                GetUsersExCompletedEventHandler getUsersExCompletedEventHandler = this.dh;
                GetUsersExCompletedEventHandler currentGetUsersExCompletedEventHandler;
                do {
                    currentGetUsersExCompletedEventHandler = getUsersExCompletedEventHandler;
                    // Adding value to a null list gives value itself, so the first subscriber
                    // needs no special case.
                    GetUsersExCompletedEventHandler newGetUsersExCompletedEventHandler = (GetUsersExCompletedEventHandler)System.Delegate.Combine(currentGetUsersExCompletedEventHandler, value);
                    // The exchange retries if another thread changed dh after the snapshot was
                    // taken.
                    getUsersExCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dh, newGetUsersExCompletedEventHandler, currentGetUsersExCompletedEventHandler);
                } while ((getUsersExCompletedEventHandler != currentGetUsersExCompletedEventHandler));
            }
            remove {
                GetUsersExCompletedEventHandler getUsersExCompletedEventHandler = this.dh;
                GetUsersExCompletedEventHandler currentGetUsersExCompletedEventHandler;
                do {
                    currentGetUsersExCompletedEventHandler = getUsersExCompletedEventHandler;
                    // Remove drops the last matching entry only. A handler added twice needs two
                    // removals before it stops being called.
                    GetUsersExCompletedEventHandler newGetUsersExCompletedEventHandler = (GetUsersExCompletedEventHandler)System.Delegate.Remove(currentGetUsersExCompletedEventHandler, value);
                    // The field becomes null when its last handler is removed.
                    getUsersExCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dh, newGetUsersExCompletedEventHandler, currentGetUsersExCompletedEventHandler);
                } while ((getUsersExCompletedEventHandler != currentGetUsersExCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using di.
        /// </summary>
        public event GetUserInfoCompletedEventHandler GetUserInfoCompleted {
            add {
                // The read of di is only a starting guess. Correctness comes from the exchange
                // further down, not from this read.
                GetUserInfoCompletedEventHandler getUserInfoCompletedEventHandler = this.di;
                GetUserInfoCompletedEventHandler currentGetUserInfoCompletedEventHandler;
                do {
                    currentGetUserInfoCompletedEventHandler = getUserInfoCompletedEventHandler;
                    // A new list is built each pass, so readers holding the old list never see a
                    // half-updated one.
                    GetUserInfoCompletedEventHandler newGetUserInfoCompletedEventHandler = (GetUserInfoCompletedEventHandler)System.Delegate.Combine(currentGetUserInfoCompletedEventHandler, value);
                    // The loop repeats until di still matches the snapshot at the moment of the
                    // swap.
                    getUserInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.di, newGetUserInfoCompletedEventHandler, currentGetUserInfoCompletedEventHandler);
                } while ((getUserInfoCompletedEventHandler != currentGetUserInfoCompletedEventHandler));
            }
            remove {
                GetUserInfoCompletedEventHandler getUserInfoCompletedEventHandler = this.di;
                GetUserInfoCompletedEventHandler currentGetUserInfoCompletedEventHandler;
                do {
                    currentGetUserInfoCompletedEventHandler = getUserInfoCompletedEventHandler;
                    // Removing a handler that was never added returns the same list, and the loop
                    // ends after one pass.
                    GetUserInfoCompletedEventHandler newGetUserInfoCompletedEventHandler = (GetUserInfoCompletedEventHandler)System.Delegate.Remove(currentGetUserInfoCompletedEventHandler, value);
                    getUserInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.di, newGetUserInfoCompletedEventHandler, currentGetUserInfoCompletedEventHandler);
                } while ((getUserInfoCompletedEventHandler != currentGetUserInfoCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dj.
        /// </summary>
        public event GetCurrentUserRolesCompletedEventHandler GetCurrentUserRolesCompleted {
            add {
                // dj belongs to GetCurrentUserRolesCompleted alone. Using the same field for
                // another event would merge the two subscriber lists.
                GetCurrentUserRolesCompletedEventHandler getCurrentUserRolesCompletedEventHandler = this.dj;
                GetCurrentUserRolesCompletedEventHandler currentGetCurrentUserRolesCompletedEventHandler;
                do {
                    currentGetCurrentUserRolesCompletedEventHandler = getCurrentUserRolesCompletedEventHandler;
                    // Combine's result is cast back to the event's handler type. Combine returns a
                    // plain Delegate, and both operands have this type.
                    GetCurrentUserRolesCompletedEventHandler newGetCurrentUserRolesCompletedEventHandler = (GetCurrentUserRolesCompletedEventHandler)System.Delegate.Combine(currentGetCurrentUserRolesCompletedEventHandler, value);
                    // Another thread may have changed dj since the snapshot. In that case the
                    // returned value becomes the next snapshot.
                    getCurrentUserRolesCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dj, newGetCurrentUserRolesCompletedEventHandler, currentGetCurrentUserRolesCompletedEventHandler);
                } while ((getCurrentUserRolesCompletedEventHandler != currentGetCurrentUserRolesCompletedEventHandler));
            }
            remove {
                GetCurrentUserRolesCompletedEventHandler getCurrentUserRolesCompletedEventHandler = this.dj;
                GetCurrentUserRolesCompletedEventHandler currentGetCurrentUserRolesCompletedEventHandler;
                do {
                    currentGetCurrentUserRolesCompletedEventHandler = getCurrentUserRolesCompletedEventHandler;
                    // Unsubscribing a handler that is not present changes nothing.
                    GetCurrentUserRolesCompletedEventHandler newGetCurrentUserRolesCompletedEventHandler = (GetCurrentUserRolesCompletedEventHandler)System.Delegate.Remove(currentGetCurrentUserRolesCompletedEventHandler, value);
                    getCurrentUserRolesCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dj, newGetCurrentUserRolesCompletedEventHandler, currentGetCurrentUserRolesCompletedEventHandler);
                } while ((getCurrentUserRolesCompletedEventHandler != currentGetCurrentUserRolesCompletedEventHandler));
            }
        }

        /// <summary>
        /// This event follows the same lock-free pattern, using dk.
        /// </summary>
        public event WriteToLogCompletedEventHandler WriteToLogCompleted {
            add {
                // WriteToLogCompleted uses dk with the same compare-and-swap loop as the other
                // events.
                WriteToLogCompletedEventHandler writeToLogCompletedEventHandler = this.dk;
                WriteToLogCompletedEventHandler currentWriteToLogCompletedEventHandler;
                do {
                    currentWriteToLogCompletedEventHandler = writeToLogCompletedEventHandler;
                    // Duplicate subscriptions are kept, so a handler attached twice runs twice
                    // when the log call completes.
                    WriteToLogCompletedEventHandler newWriteToLogCompletedEventHandler = (WriteToLogCompletedEventHandler)System.Delegate.Combine(currentWriteToLogCompletedEventHandler, value);
                    // The swap succeeds only if dk is unchanged since the snapshot. Otherwise the
                    // loop rebuilds the list from the newer one.
                    writeToLogCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dk, newWriteToLogCompletedEventHandler, currentWriteToLogCompletedEventHandler);
                } while ((writeToLogCompletedEventHandler != currentWriteToLogCompletedEventHandler));
            }
            remove {
                WriteToLogCompletedEventHandler writeToLogCompletedEventHandler = this.dk;
                WriteToLogCompletedEventHandler currentWriteToLogCompletedEventHandler;
                do {
                    currentWriteToLogCompletedEventHandler = writeToLogCompletedEventHandler;
                    // Only the last occurrence of value is removed from dk's list.
                    WriteToLogCompletedEventHandler newWriteToLogCompletedEventHandler = (WriteToLogCompletedEventHandler)System.Delegate.Remove(currentWriteToLogCompletedEventHandler, value);
                    writeToLogCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dk, newWriteToLogCompletedEventHandler, currentWriteToLogCompletedEventHandler);
                } while ((writeToLogCompletedEventHandler != currentWriteToLogCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dl.
        /// </summary>
        public event RegisterProcessingNodeCompletedEventHandler RegisterProcessingNodeCompleted {
            add {
                // dl holds the subscribers for RegisterProcessingNodeCompleted.
                RegisterProcessingNodeCompletedEventHandler registerProcessingNodeCompletedEventHandler = this.dl;
                RegisterProcessingNodeCompletedEventHandler currentRegisterProcessingNodeCompletedEventHandler;
                do {
                    currentRegisterProcessingNodeCompletedEventHandler = registerProcessingNodeCompletedEventHandler;
                    // Each attempt builds a fresh list from the snapshot, never from a later read
                    // of dl.
                    RegisterProcessingNodeCompletedEventHandler newRegisterProcessingNodeCompletedEventHandler = (RegisterProcessingNodeCompletedEventHandler)System.Delegate.Combine(currentRegisterProcessingNodeCompletedEventHandler, value);
                    // A failed swap leaves dl as another thread set it, and the loop tries again
                    // with that list.
                    registerProcessingNodeCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dl, newRegisterProcessingNodeCompletedEventHandler, currentRegisterProcessingNodeCompletedEventHandler);
                } while ((registerProcessingNodeCompletedEventHandler != currentRegisterProcessingNodeCompletedEventHandler));
            }
            remove {
                RegisterProcessingNodeCompletedEventHandler registerProcessingNodeCompletedEventHandler = this.dl;
                RegisterProcessingNodeCompletedEventHandler currentRegisterProcessingNodeCompletedEventHandler;
                do {
                    currentRegisterProcessingNodeCompletedEventHandler = registerProcessingNodeCompletedEventHandler;
                    // If the list becomes empty, dl is set to null.
                    RegisterProcessingNodeCompletedEventHandler newRegisterProcessingNodeCompletedEventHandler = (RegisterProcessingNodeCompletedEventHandler)System.Delegate.Remove(currentRegisterProcessingNodeCompletedEventHandler, value);
                    registerProcessingNodeCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dl, newRegisterProcessingNodeCompletedEventHandler, currentRegisterProcessingNodeCompletedEventHandler);
                } while ((registerProcessingNodeCompletedEventHandler != currentRegisterProcessingNodeCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dm.
        /// </summary>
        public event UnregisterProcessingNodeCompletedEventHandler UnregisterProcessingNodeCompleted {
            add {
                // dm is separate from dl, so register and unregister completions notify different
                // subscribers.
                UnregisterProcessingNodeCompletedEventHandler unregisterProcessingNodeCompletedEventHandler = this.dm;
                UnregisterProcessingNodeCompletedEventHandler currentUnregisterProcessingNodeCompletedEventHandler;
                do {
                    currentUnregisterProcessingNodeCompletedEventHandler = unregisterProcessingNodeCompletedEventHandler;
                    // A null value leaves the list as it was, and the swap then writes back the
                    // same reference.
                    UnregisterProcessingNodeCompletedEventHandler newUnregisterProcessingNodeCompletedEventHandler = (UnregisterProcessingNodeCompletedEventHandler)System.Delegate.Combine(currentUnregisterProcessingNodeCompletedEventHandler, value);
                    // The loop retries whenever dm changed between the read and the swap.
                    unregisterProcessingNodeCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dm, newUnregisterProcessingNodeCompletedEventHandler, currentUnregisterProcessingNodeCompletedEventHandler);
                } while ((unregisterProcessingNodeCompletedEventHandler != currentUnregisterProcessingNodeCompletedEventHandler));
            }
            remove {
                UnregisterProcessingNodeCompletedEventHandler unregisterProcessingNodeCompletedEventHandler = this.dm;
                UnregisterProcessingNodeCompletedEventHandler currentUnregisterProcessingNodeCompletedEventHandler;
                do {
                    currentUnregisterProcessingNodeCompletedEventHandler = unregisterProcessingNodeCompletedEventHandler;
                    // Removal follows the same last-occurrence rule as the other events.
                    UnregisterProcessingNodeCompletedEventHandler newUnregisterProcessingNodeCompletedEventHandler = (UnregisterProcessingNodeCompletedEventHandler)System.Delegate.Remove(currentUnregisterProcessingNodeCompletedEventHandler, value);
                    unregisterProcessingNodeCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dm, newUnregisterProcessingNodeCompletedEventHandler, currentUnregisterProcessingNodeCompletedEventHandler);
                } while ((unregisterProcessingNodeCompletedEventHandler != currentUnregisterProcessingNodeCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dn.
        /// </summary>
        public event GetDatabaseConnectionStringCompletedEventHandler GetDatabaseConnectionStringCompleted {
            add {
                // dn holds GetDatabaseConnectionStringCompleted subscribers and is updated only
                // through this loop.
                GetDatabaseConnectionStringCompletedEventHandler getDatabaseConnectionStringCompletedEventHandler = this.dn;
                GetDatabaseConnectionStringCompletedEventHandler currentGetDatabaseConnectionStringCompletedEventHandler;
                do {
                    currentGetDatabaseConnectionStringCompletedEventHandler = getDatabaseConnectionStringCompletedEventHandler;
                    // The existing list stays untouched, so a thread raising the event with it at
                    // this moment still sees a complete list.
                    GetDatabaseConnectionStringCompletedEventHandler newGetDatabaseConnectionStringCompletedEventHandler = (GetDatabaseConnectionStringCompletedEventHandler)System.Delegate.Combine(currentGetDatabaseConnectionStringCompletedEventHandler, value);
                    // The swap compares references, so any concurrent change to dn forces another
                    // pass.
                    getDatabaseConnectionStringCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dn, newGetDatabaseConnectionStringCompletedEventHandler, currentGetDatabaseConnectionStringCompletedEventHandler);
                } while ((getDatabaseConnectionStringCompletedEventHandler != currentGetDatabaseConnectionStringCompletedEventHandler));
            }
            remove {
                GetDatabaseConnectionStringCompletedEventHandler getDatabaseConnectionStringCompletedEventHandler = this.dn;
                GetDatabaseConnectionStringCompletedEventHandler currentGetDatabaseConnectionStringCompletedEventHandler;
                do {
                    currentGetDatabaseConnectionStringCompletedEventHandler = getDatabaseConnectionStringCompletedEventHandler;
                    // When the last subscriber is removed, dn becomes null.
                    GetDatabaseConnectionStringCompletedEventHandler newGetDatabaseConnectionStringCompletedEventHandler = (GetDatabaseConnectionStringCompletedEventHandler)System.Delegate.Remove(currentGetDatabaseConnectionStringCompletedEventHandler, value);
                    getDatabaseConnectionStringCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dn, newGetDatabaseConnectionStringCompletedEventHandler, currentGetDatabaseConnectionStringCompletedEventHandler);
                } while ((getDatabaseConnectionStringCompletedEventHandler != currentGetDatabaseConnectionStringCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dp.
        /// </summary>
        public event SetDatabaseConnectionStringCompletedEventHandler SetDatabaseConnectionStringCompleted {
            add {
                // dp holds SetDatabaseConnectionStringCompleted subscribers, not those of the Get
                // variant in dn.
                SetDatabaseConnectionStringCompletedEventHandler setDatabaseConnectionStringCompletedEventHandler = this.dp;
                SetDatabaseConnectionStringCompletedEventHandler currentSetDatabaseConnectionStringCompletedEventHandler;
                do {
                    currentSetDatabaseConnectionStringCompletedEventHandler = setDatabaseConnectionStringCompletedEventHandler;
                    // Adding the same handler twice means two calls per completion.
                    SetDatabaseConnectionStringCompletedEventHandler newSetDatabaseConnectionStringCompletedEventHandler = (SetDatabaseConnectionStringCompletedEventHandler)System.Delegate.Combine(currentSetDatabaseConnectionStringCompletedEventHandler, value);
                    // This pass commits only if dp is unchanged since the snapshot.
                    setDatabaseConnectionStringCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dp, newSetDatabaseConnectionStringCompletedEventHandler, currentSetDatabaseConnectionStringCompletedEventHandler);
                } while ((setDatabaseConnectionStringCompletedEventHandler != currentSetDatabaseConnectionStringCompletedEventHandler));
            }
            remove {
                SetDatabaseConnectionStringCompletedEventHandler setDatabaseConnectionStringCompletedEventHandler = this.dp;
                SetDatabaseConnectionStringCompletedEventHandler currentSetDatabaseConnectionStringCompletedEventHandler;
                do {
                    currentSetDatabaseConnectionStringCompletedEventHandler = setDatabaseConnectionStringCompletedEventHandler;
                    // A handler that is absent from the list leaves dp as it was.
                    SetDatabaseConnectionStringCompletedEventHandler newSetDatabaseConnectionStringCompletedEventHandler = (SetDatabaseConnectionStringCompletedEventHandler)System.Delegate.Remove(currentSetDatabaseConnectionStringCompletedEventHandler, value);
                    setDatabaseConnectionStringCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dp, newSetDatabaseConnectionStringCompletedEventHandler, currentSetDatabaseConnectionStringCompletedEventHandler);
                } while ((setDatabaseConnectionStringCompletedEventHandler != currentSetDatabaseConnectionStringCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dq.
        /// </summary>
        public event ConfigureDatabaseCompletedEventHandler ConfigureDatabaseCompleted {
            add {
                // dq holds the subscribers for ConfigureDatabaseCompleted.
                ConfigureDatabaseCompletedEventHandler configureDatabaseCompletedEventHandler = this.dq;
                ConfigureDatabaseCompletedEventHandler currentConfigureDatabaseCompletedEventHandler;
                do {
                    currentConfigureDatabaseCompletedEventHandler = configureDatabaseCompletedEventHandler;
                    // A new list is built from the snapshot on every retry.
                    ConfigureDatabaseCompletedEventHandler newConfigureDatabaseCompletedEventHandler = (ConfigureDatabaseCompletedEventHandler)System.Delegate.Combine(currentConfigureDatabaseCompletedEventHandler, value);
                    // A failed swap returns the newer dq, and that becomes the next snapshot.
                    configureDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dq, newConfigureDatabaseCompletedEventHandler, currentConfigureDatabaseCompletedEventHandler);
                } while ((configureDatabaseCompletedEventHandler != currentConfigureDatabaseCompletedEventHandler));
            }
            remove {
                ConfigureDatabaseCompletedEventHandler configureDatabaseCompletedEventHandler = this.dq;
                ConfigureDatabaseCompletedEventHandler currentConfigureDatabaseCompletedEventHandler;
                do {
                    currentConfigureDatabaseCompletedEventHandler = configureDatabaseCompletedEventHandler;
                    // Removal affects only the last matching entry.
                    ConfigureDatabaseCompletedEventHandler newConfigureDatabaseCompletedEventHandler = (ConfigureDatabaseCompletedEventHandler)System.Delegate.Remove(currentConfigureDatabaseCompletedEventHandler, value);
                    configureDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dq, newConfigureDatabaseCompletedEventHandler, currentConfigureDatabaseCompletedEventHandler);
                } while ((configureDatabaseCompletedEventHandler != currentConfigureDatabaseCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dr.
        /// </summary>
        public event ConfigureOracleDatabaseCompletedEventHandler ConfigureOracleDatabaseCompleted {
            add {
                // dr is used for ConfigureOracleDatabaseCompleted and is kept apart from dq.
                ConfigureOracleDatabaseCompletedEventHandler configureOracleDatabaseCompletedEventHandler = this.dr;
                ConfigureOracleDatabaseCompletedEventHandler currentConfigureOracleDatabaseCompletedEventHandler;
                do {
                    currentConfigureOracleDatabaseCompletedEventHandler = configureOracleDatabaseCompletedEventHandler;
                    // The first subscriber to a null field becomes the whole list.
                    ConfigureOracleDatabaseCompletedEventHandler newConfigureOracleDatabaseCompletedEventHandler = (ConfigureOracleDatabaseCompletedEventHandler)System.Delegate.Combine(currentConfigureOracleDatabaseCompletedEventHandler, value);
                    // The loop repeats until no other thread has changed dr in between.
                    configureOracleDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dr, newConfigureOracleDatabaseCompletedEventHandler, currentConfigureOracleDatabaseCompletedEventHandler);
                } while ((configureOracleDatabaseCompletedEventHandler != currentConfigureOracleDatabaseCompletedEventHandler));
            }
            remove {
                ConfigureOracleDatabaseCompletedEventHandler configureOracleDatabaseCompletedEventHandler = this.dr;
                ConfigureOracleDatabaseCompletedEventHandler currentConfigureOracleDatabaseCompletedEventHandler;
                do {
                    currentConfigureOracleDatabaseCompletedEventHandler = configureOracleDatabaseCompletedEventHandler;
                    // Removing the only handler leaves dr null.
                    ConfigureOracleDatabaseCompletedEventHandler newConfigureOracleDatabaseCompletedEventHandler = (ConfigureOracleDatabaseCompletedEventHandler)System.Delegate.Remove(currentConfigureOracleDatabaseCompletedEventHandler, value);
                    configureOracleDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dr, newConfigureOracleDatabaseCompletedEventHandler, currentConfigureOracleDatabaseCompletedEventHandler);
                } while ((configureOracleDatabaseCompletedEventHandler != currentConfigureOracleDatabaseCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ds.
        /// </summary>
        public event CheckServerConnectionCompletedEventHandler CheckServerConnectionCompleted {
            add {
                // ds holds CheckServerConnectionCompleted subscribers.
                CheckServerConnectionCompletedEventHandler checkServerConnectionCompletedEventHandler = this.ds;
                CheckServerConnectionCompletedEventHandler currentCheckServerConnectionCompletedEventHandler;
                do {
                    currentCheckServerConnectionCompletedEventHandler = checkServerConnectionCompletedEventHandler;
                    // Combine leaves the old list unchanged for anyone currently invoking it.
                    CheckServerConnectionCompletedEventHandler newCheckServerConnectionCompletedEventHandler = (CheckServerConnectionCompletedEventHandler)System.Delegate.Combine(currentCheckServerConnectionCompletedEventHandler, value);
                    // The exchange fails and the loop retries if ds moved on since the snapshot.
                    checkServerConnectionCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ds, newCheckServerConnectionCompletedEventHandler, currentCheckServerConnectionCompletedEventHandler);
                } while ((checkServerConnectionCompletedEventHandler != currentCheckServerConnectionCompletedEventHandler));
            }
            remove {
                CheckServerConnectionCompletedEventHandler checkServerConnectionCompletedEventHandler = this.ds;
                CheckServerConnectionCompletedEventHandler currentCheckServerConnectionCompletedEventHandler;
                do {
                    currentCheckServerConnectionCompletedEventHandler = checkServerConnectionCompletedEventHandler;
                    // A missing handler is a no-op here.
                    CheckServerConnectionCompletedEventHandler newCheckServerConnectionCompletedEventHandler = (CheckServerConnectionCompletedEventHandler)System.Delegate.Remove(currentCheckServerConnectionCompletedEventHandler, value);
                    checkServerConnectionCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ds, newCheckServerConnectionCompletedEventHandler, currentCheckServerConnectionCompletedEventHandler);
                } while ((checkServerConnectionCompletedEventHandler != currentCheckServerConnectionCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using du.
        /// </summary>
        public event CheckOracleServerConnectionCompletedEventHandler CheckOracleServerConnectionCompleted {
            add {
                // du is used for CheckOracleServerConnectionCompleted and is separate from ds.
                CheckOracleServerConnectionCompletedEventHandler checkOracleServerConnectionCompletedEventHandler = this.du;
                CheckOracleServerConnectionCompletedEventHandler currentCheckOracleServerConnectionCompletedEventHandler;
                do {
                    currentCheckOracleServerConnectionCompletedEventHandler = checkOracleServerConnectionCompletedEventHandler;
                    // Duplicates are kept, in the order they were added.
                    CheckOracleServerConnectionCompletedEventHandler newCheckOracleServerConnectionCompletedEventHandler = (CheckOracleServerConnectionCompletedEventHandler)System.Delegate.Combine(currentCheckOracleServerConnectionCompletedEventHandler, value);
                    // The swap commits only against an unchanged du.
                    checkOracleServerConnectionCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.du, newCheckOracleServerConnectionCompletedEventHandler, currentCheckOracleServerConnectionCompletedEventHandler);
                } while ((checkOracleServerConnectionCompletedEventHandler != currentCheckOracleServerConnectionCompletedEventHandler));
            }
            remove {
                CheckOracleServerConnectionCompletedEventHandler checkOracleServerConnectionCompletedEventHandler = this.du;
                CheckOracleServerConnectionCompletedEventHandler currentCheckOracleServerConnectionCompletedEventHandler;
                do {
                    currentCheckOracleServerConnectionCompletedEventHandler = checkOracleServerConnectionCompletedEventHandler;
                    // Only the last matching entry is dropped.
                    CheckOracleServerConnectionCompletedEventHandler newCheckOracleServerConnectionCompletedEventHandler = (CheckOracleServerConnectionCompletedEventHandler)System.Delegate.Remove(currentCheckOracleServerConnectionCompletedEventHandler, value);
                    checkOracleServerConnectionCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.du, newCheckOracleServerConnectionCompletedEventHandler, currentCheckOracleServerConnectionCompletedEventHandler);
                } while ((checkOracleServerConnectionCompletedEventHandler != currentCheckOracleServerConnectionCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dv.
        /// </summary>
        public event UpgradeDatabaseCompletedEventHandler UpgradeDatabaseCompleted {
            add {
                // dv holds UpgradeDatabaseCompleted subscribers.
                UpgradeDatabaseCompletedEventHandler upgradeDatabaseCompletedEventHandler = this.dv;
                UpgradeDatabaseCompletedEventHandler currentUpgradeDatabaseCompletedEventHandler;
                do {
                    currentUpgradeDatabaseCompletedEventHandler = upgradeDatabaseCompletedEventHandler;
                    // A fresh list is built on each pass.
                    UpgradeDatabaseCompletedEventHandler newUpgradeDatabaseCompletedEventHandler = (UpgradeDatabaseCompletedEventHandler)System.Delegate.Combine(currentUpgradeDatabaseCompletedEventHandler, value);
                    // Retries continue until dv still equals the snapshot at the swap.
                    upgradeDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dv, newUpgradeDatabaseCompletedEventHandler, currentUpgradeDatabaseCompletedEventHandler);
                } while ((upgradeDatabaseCompletedEventHandler != currentUpgradeDatabaseCompletedEventHandler));
            }
            remove {
                UpgradeDatabaseCompletedEventHandler upgradeDatabaseCompletedEventHandler = this.dv;
                UpgradeDatabaseCompletedEventHandler currentUpgradeDatabaseCompletedEventHandler;
                do {
                    currentUpgradeDatabaseCompletedEventHandler = upgradeDatabaseCompletedEventHandler;
                    // dv is null once its last handler is removed.
                    UpgradeDatabaseCompletedEventHandler newUpgradeDatabaseCompletedEventHandler = (UpgradeDatabaseCompletedEventHandler)System.Delegate.Remove(currentUpgradeDatabaseCompletedEventHandler, value);
                    upgradeDatabaseCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dv, newUpgradeDatabaseCompletedEventHandler, currentUpgradeDatabaseCompletedEventHandler);
                } while ((upgradeDatabaseCompletedEventHandler != currentUpgradeDatabaseCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dw.
        /// </summary>
        public event GetFileStoragePathCompletedEventHandler GetFileStoragePathCompleted {
            add {
                // dw holds GetFileStoragePathCompleted subscribers.
                GetFileStoragePathCompletedEventHandler getFileStoragePathCompletedEventHandler = this.dw;
                GetFileStoragePathCompletedEventHandler currentGetFileStoragePathCompletedEventHandler;
                do {
                    currentGetFileStoragePathCompletedEventHandler = getFileStoragePathCompletedEventHandler;
                    // A null value leaves the list unchanged.
                    GetFileStoragePathCompletedEventHandler newGetFileStoragePathCompletedEventHandler = (GetFileStoragePathCompletedEventHandler)System.Delegate.Combine(currentGetFileStoragePathCompletedEventHandler, value);
                    // A concurrent change to dw makes the loop run again from the returned list.
                    getFileStoragePathCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dw, newGetFileStoragePathCompletedEventHandler, currentGetFileStoragePathCompletedEventHandler);
                } while ((getFileStoragePathCompletedEventHandler != currentGetFileStoragePathCompletedEventHandler));
            }
            remove {
                GetFileStoragePathCompletedEventHandler getFileStoragePathCompletedEventHandler = this.dw;
                GetFileStoragePathCompletedEventHandler currentGetFileStoragePathCompletedEventHandler;
                do {
                    currentGetFileStoragePathCompletedEventHandler = getFileStoragePathCompletedEventHandler;
                    // Removal follows the last-occurrence rule.
                    GetFileStoragePathCompletedEventHandler newGetFileStoragePathCompletedEventHandler = (GetFileStoragePathCompletedEventHandler)System.Delegate.Remove(currentGetFileStoragePathCompletedEventHandler, value);
                    getFileStoragePathCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dw, newGetFileStoragePathCompletedEventHandler, currentGetFileStoragePathCompletedEventHandler);
                } while ((getFileStoragePathCompletedEventHandler != currentGetFileStoragePathCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dx.
        /// </summary>
        public event SetFileStoragePathCompletedEventHandler SetFileStoragePathCompleted {
            add {
                // dx is used for SetFileStoragePathCompleted and is separate from dw.
                SetFileStoragePathCompletedEventHandler setFileStoragePathCompletedEventHandler = this.dx;
                SetFileStoragePathCompletedEventHandler currentSetFileStoragePathCompletedEventHandler;
                do {
                    currentSetFileStoragePathCompletedEventHandler = setFileStoragePathCompletedEventHandler;
                    // A handler added twice is called twice.
                    SetFileStoragePathCompletedEventHandler newSetFileStoragePathCompletedEventHandler = (SetFileStoragePathCompletedEventHandler)System.Delegate.Combine(currentSetFileStoragePathCompletedEventHandler, value);
                    // The swap succeeds only if dx has not changed since the snapshot.
                    setFileStoragePathCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dx, newSetFileStoragePathCompletedEventHandler, currentSetFileStoragePathCompletedEventHandler);
                } while ((setFileStoragePathCompletedEventHandler != currentSetFileStoragePathCompletedEventHandler));
            }
            remove {
                SetFileStoragePathCompletedEventHandler setFileStoragePathCompletedEventHandler = this.dx;
                SetFileStoragePathCompletedEventHandler currentSetFileStoragePathCompletedEventHandler;
                do {
                    currentSetFileStoragePathCompletedEventHandler = setFileStoragePathCompletedEventHandler;
                    // An absent handler leaves dx as it was.
                    SetFileStoragePathCompletedEventHandler newSetFileStoragePathCompletedEventHandler = (SetFileStoragePathCompletedEventHandler)System.Delegate.Remove(currentSetFileStoragePathCompletedEventHandler, value);
                    setFileStoragePathCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dx, newSetFileStoragePathCompletedEventHandler, currentSetFileStoragePathCompletedEventHandler);
                } while ((setFileStoragePathCompletedEventHandler != currentSetFileStoragePathCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dy.
        /// </summary>
        public event GetServerDrivesInfoCompletedEventHandler GetServerDrivesInfoCompleted {
            add {
                // dy holds GetServerDrivesInfoCompleted subscribers.
                GetServerDrivesInfoCompletedEventHandler getServerDrivesInfoCompletedEventHandler = this.dy;
                GetServerDrivesInfoCompletedEventHandler currentGetServerDrivesInfoCompletedEventHandler;
                do {
                    currentGetServerDrivesInfoCompletedEventHandler = getServerDrivesInfoCompletedEventHandler;
                    // The old list is never modified in place.
                    GetServerDrivesInfoCompletedEventHandler newGetServerDrivesInfoCompletedEventHandler = (GetServerDrivesInfoCompletedEventHandler)System.Delegate.Combine(currentGetServerDrivesInfoCompletedEventHandler, value);
                    // The loop retries if dy changed concurrently.
                    getServerDrivesInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dy, newGetServerDrivesInfoCompletedEventHandler, currentGetServerDrivesInfoCompletedEventHandler);
                } while ((getServerDrivesInfoCompletedEventHandler != currentGetServerDrivesInfoCompletedEventHandler));
            }
            remove {
                GetServerDrivesInfoCompletedEventHandler getServerDrivesInfoCompletedEventHandler = this.dy;
                GetServerDrivesInfoCompletedEventHandler currentGetServerDrivesInfoCompletedEventHandler;
                do {
                    currentGetServerDrivesInfoCompletedEventHandler = getServerDrivesInfoCompletedEventHandler;
                    // dy becomes null when it empties.
                    GetServerDrivesInfoCompletedEventHandler newGetServerDrivesInfoCompletedEventHandler = (GetServerDrivesInfoCompletedEventHandler)System.Delegate.Remove(currentGetServerDrivesInfoCompletedEventHandler, value);
                    getServerDrivesInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dy, newGetServerDrivesInfoCompletedEventHandler, currentGetServerDrivesInfoCompletedEventHandler);
                } while ((getServerDrivesInfoCompletedEventHandler != currentGetServerDrivesInfoCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using dz.
        /// </summary>
        public event GetFileStorageInfoCompletedEventHandler GetFileStorageInfoCompleted {
            add {
                // dz holds GetFileStorageInfoCompleted subscribers.
                GetFileStorageInfoCompletedEventHandler getFileStorageInfoCompletedEventHandler = this.dz;
                GetFileStorageInfoCompletedEventHandler currentGetFileStorageInfoCompletedEventHandler;
                do {
                    currentGetFileStorageInfoCompletedEventHandler = getFileStorageInfoCompletedEventHandler;
                    // The first handler added to a null dz becomes the list.
                    GetFileStorageInfoCompletedEventHandler newGetFileStorageInfoCompletedEventHandler = (GetFileStorageInfoCompletedEventHandler)System.Delegate.Combine(currentGetFileStorageInfoCompletedEventHandler, value);
                    // Each retry starts from the value the failed exchange returned.
                    getFileStorageInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dz, newGetFileStorageInfoCompletedEventHandler, currentGetFileStorageInfoCompletedEventHandler);
                } while ((getFileStorageInfoCompletedEventHandler != currentGetFileStorageInfoCompletedEventHandler));
            }
            remove {
                GetFileStorageInfoCompletedEventHandler getFileStorageInfoCompletedEventHandler = this.dz;
                GetFileStorageInfoCompletedEventHandler currentGetFileStorageInfoCompletedEventHandler;
                do {
                    currentGetFileStorageInfoCompletedEventHandler = getFileStorageInfoCompletedEventHandler;
                    // Only the last occurrence of value is removed.
                    GetFileStorageInfoCompletedEventHandler newGetFileStorageInfoCompletedEventHandler = (GetFileStorageInfoCompletedEventHandler)System.Delegate.Remove(currentGetFileStorageInfoCompletedEventHandler, value);
                    getFileStorageInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.dz, newGetFileStorageInfoCompletedEventHandler, currentGetFileStorageInfoCompletedEventHandler);
                } while ((getFileStorageInfoCompletedEventHandler != currentGetFileStorageInfoCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ea.
        /// </summary>
        public event DeleteProjectCompletedEventHandler DeleteProjectCompleted {
            add {
                // ea holds DeleteProjectCompleted subscribers.
                DeleteProjectCompletedEventHandler deleteProjectCompletedEventHandler = this.ea;
                DeleteProjectCompletedEventHandler currentDeleteProjectCompletedEventHandler;
                do {
                    currentDeleteProjectCompletedEventHandler = deleteProjectCompletedEventHandler;
                    // Duplicate handlers stay in the list.
                    DeleteProjectCompletedEventHandler newDeleteProjectCompletedEventHandler = (DeleteProjectCompletedEventHandler)System.Delegate.Combine(currentDeleteProjectCompletedEventHandler, value);
                    // The swap commits only if ea is unchanged.
                    deleteProjectCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ea, newDeleteProjectCompletedEventHandler, currentDeleteProjectCompletedEventHandler);
                } while ((deleteProjectCompletedEventHandler != currentDeleteProjectCompletedEventHandler));
            }
            remove {
                DeleteProjectCompletedEventHandler deleteProjectCompletedEventHandler = this.ea;
                DeleteProjectCompletedEventHandler currentDeleteProjectCompletedEventHandler;
                do {
                    currentDeleteProjectCompletedEventHandler = deleteProjectCompletedEventHandler;
                    // Removing a missing handler changes nothing.
                    DeleteProjectCompletedEventHandler newDeleteProjectCompletedEventHandler = (DeleteProjectCompletedEventHandler)System.Delegate.Remove(currentDeleteProjectCompletedEventHandler, value);
                    deleteProjectCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ea, newDeleteProjectCompletedEventHandler, currentDeleteProjectCompletedEventHandler);
                } while ((deleteProjectCompletedEventHandler != currentDeleteProjectCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using eb.
        /// </summary>
        public event GetLicenseParametersCompletedEventHandler GetLicenseParametersCompleted {
            add {
                // eb holds GetLicenseParametersCompleted subscribers.
                GetLicenseParametersCompletedEventHandler getLicenseParametersCompletedEventHandler = this.eb;
                GetLicenseParametersCompletedEventHandler currentGetLicenseParametersCompletedEventHandler;
                do {
                    currentGetLicenseParametersCompletedEventHandler = getLicenseParametersCompletedEventHandler;
                    // A new list is built from the snapshot each time.
                    GetLicenseParametersCompletedEventHandler newGetLicenseParametersCompletedEventHandler = (GetLicenseParametersCompletedEventHandler)System.Delegate.Combine(currentGetLicenseParametersCompletedEventHandler, value);
                    // A concurrent change to eb forces another pass.
                    getLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.eb, newGetLicenseParametersCompletedEventHandler, currentGetLicenseParametersCompletedEventHandler);
                } while ((getLicenseParametersCompletedEventHandler != currentGetLicenseParametersCompletedEventHandler));
            }
            remove {
                GetLicenseParametersCompletedEventHandler getLicenseParametersCompletedEventHandler = this.eb;
                GetLicenseParametersCompletedEventHandler currentGetLicenseParametersCompletedEventHandler;
                do {
                    currentGetLicenseParametersCompletedEventHandler = getLicenseParametersCompletedEventHandler;
                    // eb becomes null after the last removal.
                    GetLicenseParametersCompletedEventHandler newGetLicenseParametersCompletedEventHandler = (GetLicenseParametersCompletedEventHandler)System.Delegate.Remove(currentGetLicenseParametersCompletedEventHandler, value);
                    getLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.eb, newGetLicenseParametersCompletedEventHandler, currentGetLicenseParametersCompletedEventHandler);
                } while ((getLicenseParametersCompletedEventHandler != currentGetLicenseParametersCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ec.
        /// </summary>
        public event UpdateLicenseParametersCompletedEventHandler UpdateLicenseParametersCompleted {
            add {
                // ec is used for UpdateLicenseParametersCompleted and is separate from eb and ed.
                UpdateLicenseParametersCompletedEventHandler updateLicenseParametersCompletedEventHandler = this.ec;
                UpdateLicenseParametersCompletedEventHandler currentUpdateLicenseParametersCompletedEventHandler;
                do {
                    currentUpdateLicenseParametersCompletedEventHandler = updateLicenseParametersCompletedEventHandler;
                    // A null value leaves the list unchanged.
                    UpdateLicenseParametersCompletedEventHandler newUpdateLicenseParametersCompletedEventHandler = (UpdateLicenseParametersCompletedEventHandler)System.Delegate.Combine(currentUpdateLicenseParametersCompletedEventHandler, value);
                    // The loop ends once ec still matched the snapshot at the swap.
                    updateLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ec, newUpdateLicenseParametersCompletedEventHandler, currentUpdateLicenseParametersCompletedEventHandler);
                } while ((updateLicenseParametersCompletedEventHandler != currentUpdateLicenseParametersCompletedEventHandler));
            }
            remove {
                UpdateLicenseParametersCompletedEventHandler updateLicenseParametersCompletedEventHandler = this.ec;
                UpdateLicenseParametersCompletedEventHandler currentUpdateLicenseParametersCompletedEventHandler;
                do {
                    currentUpdateLicenseParametersCompletedEventHandler = updateLicenseParametersCompletedEventHandler;
                    // Removal follows the last-occurrence rule.
                    UpdateLicenseParametersCompletedEventHandler newUpdateLicenseParametersCompletedEventHandler = (UpdateLicenseParametersCompletedEventHandler)System.Delegate.Remove(currentUpdateLicenseParametersCompletedEventHandler, value);
                    updateLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ec, newUpdateLicenseParametersCompletedEventHandler, currentUpdateLicenseParametersCompletedEventHandler);
                } while ((updateLicenseParametersCompletedEventHandler != currentUpdateLicenseParametersCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ed.
        /// </summary>
        public event ResetLicenseParametersCompletedEventHandler ResetLicenseParametersCompleted {
            add {
                // ed holds ResetLicenseParametersCompleted subscribers.
                ResetLicenseParametersCompletedEventHandler resetLicenseParametersCompletedEventHandler = this.ed;
                ResetLicenseParametersCompletedEventHandler currentResetLicenseParametersCompletedEventHandler;
                do {
                    currentResetLicenseParametersCompletedEventHandler = resetLicenseParametersCompletedEventHandler;
                    // The old list stays valid for concurrent invokers.
                    ResetLicenseParametersCompletedEventHandler newResetLicenseParametersCompletedEventHandler = (ResetLicenseParametersCompletedEventHandler)System.Delegate.Combine(currentResetLicenseParametersCompletedEventHandler, value);
                    // The loop retries whenever ed moved on since the snapshot.
                    resetLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ed, newResetLicenseParametersCompletedEventHandler, currentResetLicenseParametersCompletedEventHandler);
                } while ((resetLicenseParametersCompletedEventHandler != currentResetLicenseParametersCompletedEventHandler));
            }
            remove {
                ResetLicenseParametersCompletedEventHandler resetLicenseParametersCompletedEventHandler = this.ed;
                ResetLicenseParametersCompletedEventHandler currentResetLicenseParametersCompletedEventHandler;
                do {
                    currentResetLicenseParametersCompletedEventHandler = resetLicenseParametersCompletedEventHandler;
                    // An absent handler leaves ed as it was.
                    ResetLicenseParametersCompletedEventHandler newResetLicenseParametersCompletedEventHandler = (ResetLicenseParametersCompletedEventHandler)System.Delegate.Remove(currentResetLicenseParametersCompletedEventHandler, value);
                    resetLicenseParametersCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ed, newResetLicenseParametersCompletedEventHandler, currentResetLicenseParametersCompletedEventHandler);
                } while ((resetLicenseParametersCompletedEventHandler != currentResetLicenseParametersCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ee.
        /// </summary>
        public event GetNewTicketCompletedEventHandler GetNewTicketCompleted {
            add {
                // ee holds GetNewTicketCompleted subscribers.
                GetNewTicketCompletedEventHandler getNewTicketCompletedEventHandler = this.ee;
                GetNewTicketCompletedEventHandler currentGetNewTicketCompletedEventHandler;
                do {
                    currentGetNewTicketCompletedEventHandler = getNewTicketCompletedEventHandler;
                    // A handler added twice runs twice.
                    GetNewTicketCompletedEventHandler newGetNewTicketCompletedEventHandler = (GetNewTicketCompletedEventHandler)System.Delegate.Combine(currentGetNewTicketCompletedEventHandler, value);
                    // The swap succeeds only against an unchanged ee.
                    getNewTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ee, newGetNewTicketCompletedEventHandler, currentGetNewTicketCompletedEventHandler);
                } while ((getNewTicketCompletedEventHandler != currentGetNewTicketCompletedEventHandler));
            }
            remove {
                GetNewTicketCompletedEventHandler getNewTicketCompletedEventHandler = this.ee;
                GetNewTicketCompletedEventHandler currentGetNewTicketCompletedEventHandler;
                do {
                    currentGetNewTicketCompletedEventHandler = getNewTicketCompletedEventHandler;
                    // ee is null once emptied.
                    GetNewTicketCompletedEventHandler newGetNewTicketCompletedEventHandler = (GetNewTicketCompletedEventHandler)System.Delegate.Remove(currentGetNewTicketCompletedEventHandler, value);
                    getNewTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ee, newGetNewTicketCompletedEventHandler, currentGetNewTicketCompletedEventHandler);
                } while ((getNewTicketCompletedEventHandler != currentGetNewTicketCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using ef.
        /// </summary>
        public event UpdateTicketCompletedEventHandler UpdateTicketCompleted {
            add {
                // ef is used for UpdateTicketCompleted.
                UpdateTicketCompletedEventHandler updateTicketCompletedEventHandler = this.ef;
                UpdateTicketCompletedEventHandler currentUpdateTicketCompletedEventHandler;
                do {
                    currentUpdateTicketCompletedEventHandler = updateTicketCompletedEventHandler;
                    // A fresh list is built on every pass.
                    UpdateTicketCompletedEventHandler newUpdateTicketCompletedEventHandler = (UpdateTicketCompletedEventHandler)System.Delegate.Combine(currentUpdateTicketCompletedEventHandler, value);
                    // A concurrent change to ef makes the loop retry from the returned value.
                    updateTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ef, newUpdateTicketCompletedEventHandler, currentUpdateTicketCompletedEventHandler);
                } while ((updateTicketCompletedEventHandler != currentUpdateTicketCompletedEventHandler));
            }
            remove {
                UpdateTicketCompletedEventHandler updateTicketCompletedEventHandler = this.ef;
                UpdateTicketCompletedEventHandler currentUpdateTicketCompletedEventHandler;
                do {
                    currentUpdateTicketCompletedEventHandler = updateTicketCompletedEventHandler;
                    // Only the last matching entry is removed.
                    UpdateTicketCompletedEventHandler newUpdateTicketCompletedEventHandler = (UpdateTicketCompletedEventHandler)System.Delegate.Remove(currentUpdateTicketCompletedEventHandler, value);
                    updateTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.ef, newUpdateTicketCompletedEventHandler, currentUpdateTicketCompletedEventHandler);
                } while ((updateTicketCompletedEventHandler != currentUpdateTicketCompletedEventHandler));
            }
        }
        
        /// <summary>
        /// This event follows the same lock-free pattern, using eg.
        /// </summary>
        public event ReleaseTicketCompletedEventHandler ReleaseTicketCompleted {
            add {
                // eg holds ReleaseTicketCompleted subscribers.
                ReleaseTicketCompletedEventHandler releaseTicketCompletedEventHandler = this.eg;
                ReleaseTicketCompletedEventHandler currentReleaseTicketCompletedEventHandler;
                do {
                    currentReleaseTicketCompletedEventHandler = releaseTicketCompletedEventHandler;
                    // The first subscriber to a null eg becomes the whole list.
                    ReleaseTicketCompletedEventHandler newReleaseTicketCompletedEventHandler = (ReleaseTicketCompletedEventHandler)System.Delegate.Combine(currentReleaseTicketCompletedEventHandler, value);
                    // The loop commits only when eg still equals the snapshot.
                    releaseTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.eg, newReleaseTicketCompletedEventHandler, currentReleaseTicketCompletedEventHandler);
                } while ((releaseTicketCompletedEventHandler != currentReleaseTicketCompletedEventHandler));
            }
            remove {
                ReleaseTicketCompletedEventHandler releaseTicketCompletedEventHandler = this.eg;
                ReleaseTicketCompletedEventHandler currentReleaseTicketCompletedEventHandler;
                do {
                    currentReleaseTicketCompletedEventHandler = releaseTicketCompletedEventHandler;
                    // Removing a handler that was never added leaves eg unchanged.
                    ReleaseTicketCompletedEventHandler newReleaseTicketCompletedEventHandler = (ReleaseTicketCompletedEventHandler)System.Delegate.Remove(currentReleaseTicketCompletedEventHandler, value);
                    releaseTicketCompletedEventHandler = System.Threading.Interlocked.CompareExchange(ref this.eg, newReleaseTicketCompletedEventHandler, currentReleaseTicketCompletedEventHandler);
                } while ((releaseTicketCompletedEventHandler != currentReleaseTicketCompletedEventHandler));
            }
        }
    }
}
