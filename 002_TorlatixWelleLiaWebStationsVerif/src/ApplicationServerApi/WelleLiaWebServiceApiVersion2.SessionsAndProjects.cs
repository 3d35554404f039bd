/*
 * Wraps remote SOAP operations for sessions, projects, processing stages and templates in three
 * forms: blocking methods, async starters that return at once, and completion events. Each
 * blocking method boxes its arguments into an object array in parameter order and hands it to the
 * base class Invoke, then casts the first element of the returned array to its result type. Each
 * async pair forwards to an overload that creates a SendOrPostCallback on first use, stores it in
 * a per-operation field and passes it to InvokeAsync. When the call finishes, that callback
 * repackages the base InvokeCompletedEventArgs into the operation's own args and raises the
 * matching event. The event accessors at the top keep their backing delegate fields consistent
 * under concurrent subscription with compare-and-swap loops instead of locks.
 */
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    /// <remarks/>
    public partial class WelleLiaWebServiceApiVersion2 : System.Web.Services.Protocols.SoapHttpClientProtocol {

        /// <remarks/>
        public event GetBatchesExtCompletedEventHandler GetBatchesExtCompleted {
            // Adds the handler without a lock: build a new combined delegate from a snapshot of
            // the backing field getBatchesExtCompleted, then publish it only if getBatchesExtCompleted still holds that snapshot. If
            // another thread changed getBatchesExtCompleted in between, the loop retries with the value it found, so
            // no concurrent subscription is lost.
            add {
                // The field is read once before the loop; every later pass gets its fresh value
                // from the CompareExchange return, so the loop never rereads the field directly.
                GetBatchesExtCompletedEventHandler Handler = this.getBatchesExtCompleted;
                GetBatchesExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetBatchesExtCompletedEventHandler Temp = null;
                    // Delegate.Combine returns value itself when Snapshot is null (the first
                    // subscriber) and returns Snapshot when value is null, so subscribing null
                    // leaves the list unchanged. Otherwise it builds a new delegate; Snapshot is
                    // never altered, which is why throwing Temp away and retrying is harmless.
                    Temp = ((GetBatchesExtCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    // CompareExchange writes Temp only if getBatchesExtCompleted still equals Snapshot by reference,
                    // and it always returns the value getBatchesExtCompleted held before the call. That return value
                    // drives the loop test below.
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getBatchesExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Uses the same retry loop as add, with Combine swapped for Remove. Example: two
            // threads remove h1 and h2 from [h1, h2, h3] at once, and both snapshot [h1, h2, h3].
            // The first publishes [h2, h3]. The second's CompareExchange returns [h2, h3] instead
            // of its snapshot, so it loops, removes h2 from [h2, h3] and publishes [h3].
            remove {
                GetBatchesExtCompletedEventHandler Handler = this.getBatchesExtCompleted;
                GetBatchesExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetBatchesExtCompletedEventHandler Temp = null;
                    // Delegate.Remove drops the last occurrence of value, so removing h1 from [h1,
                    // h2, h1] leaves [h1, h2]. Removing the only handler yields null. Removing a
                    // handler that was never added returns Snapshot itself, so the CompareExchange
                    // writes the same reference back and the loop ends on its first pass.
                    Temp = ((GetBatchesExtCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getBatchesExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetTaskExtCompletedEventHandler GetTaskExtCompleted {
            // Same lock-free compare-and-swap loop as GetBatchesExtCompleted, using the backing
            // field getTaskExtCompleted.
            add {
                // Subscribing the same handler twice puts it in the list twice; it then runs twice
                // per completion, and one removal drops only one copy.
                GetTaskExtCompletedEventHandler Handler = this.getTaskExtCompleted;
                GetTaskExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetTaskExtCompletedEventHandler Temp = null;
                    Temp = ((GetTaskExtCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    // A pass fails only when another thread wrote the field after the snapshot was
                    // taken. The retry combines value into the newer list that was returned, so
                    // the handler lands in the published list once per successful add.
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getTaskExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getTaskExtCompleted. The casts to object in the loop test force a reference
            // comparison, because the delegate == operator compares invocation lists and could end
            // the loop wrongly.
            remove {
                GetTaskExtCompletedEventHandler Handler = this.getTaskExtCompleted;
                GetTaskExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetTaskExtCompletedEventHandler Temp = null;
                    // Delegate lists are immutable, so a raise that already read the field before
                    // this removal still calls the removed handler once.
                    Temp = ((GetTaskExtCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getTaskExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetTaskByStageIdExtCompletedEventHandler GetTaskByStageIdExtCompleted {
            // Same compare-and-swap subscription loop, on the backing field getTaskByStageIdExtCompleted.
            add {
                // Handlers in the combined list run in the order they were subscribed, because
                // Combine appends value after the existing invocation list.
                GetTaskByStageIdExtCompletedEventHandler Handler = this.getTaskByStageIdExtCompleted;
                GetTaskByStageIdExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetTaskByStageIdExtCompletedEventHandler Temp = null;
                    // The cast back to the event's own delegate type is needed because Combine
                    // returns a plain Delegate. Snapshot and value share this type, so the cast
                    // cannot fail here.
                    Temp = ((GetTaskByStageIdExtCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getTaskByStageIdExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getTaskByStageIdExtCompleted.
            remove {
                // After the loop ends, Handler equals Snapshot, which means this thread's
                // CompareExchange is the one that stored Temp.
                GetTaskByStageIdExtCompletedEventHandler Handler = this.getTaskByStageIdExtCompleted;
                GetTaskByStageIdExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetTaskByStageIdExtCompletedEventHandler Temp = null;
                    Temp = ((GetTaskByStageIdExtCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getTaskByStageIdExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetAvailableTasksExtCompletedEventHandler GetAvailableTasksExtCompleted {
            // Same compare-and-swap subscription loop, on the backing field getAvailableTasksExtCompleted.
            add {
                // No lock is taken, so a subscriber never blocks another. Under contention a
                // thread only repeats the Combine and CompareExchange until no other write lands
                // between them.
                GetAvailableTasksExtCompletedEventHandler Handler = this.getAvailableTasksExtCompleted;
                GetAvailableTasksExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksExtCompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksExtCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getAvailableTasksExtCompleted.
            remove {
                // Unsubscribing when the field is already null is allowed: Remove returns null,
                // and CompareExchange stores null over null.
                GetAvailableTasksExtCompletedEventHandler Handler = this.getAvailableTasksExtCompleted;
                GetAvailableTasksExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksExtCompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksExtCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetAvailableTasksByStageIdExtCompletedEventHandler GetAvailableTasksByStageIdExtCompleted {
            // Same compare-and-swap subscription loop, on the backing field getAvailableTasksByStageIdExtCompleted.
            add {
                // The delegate held in the backing field is never modified in place; every
                // subscription publishes a whole new list.
                GetAvailableTasksByStageIdExtCompletedEventHandler Handler = this.getAvailableTasksByStageIdExtCompleted;
                GetAvailableTasksByStageIdExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksByStageIdExtCompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksByStageIdExtCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksByStageIdExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getAvailableTasksByStageIdExtCompleted.
            remove {
                // Removal compares handlers by target and method, so a handler built from the same
                // instance method on the same object matches even if it is a different delegate
                // instance.
                GetAvailableTasksByStageIdExtCompletedEventHandler Handler = this.getAvailableTasksByStageIdExtCompleted;
                GetAvailableTasksByStageIdExtCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksByStageIdExtCompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksByStageIdExtCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksByStageIdExtCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetAvailableTasksExt2CompletedEventHandler GetAvailableTasksExt2Completed {
            // Same compare-and-swap subscription loop, on the backing field getAvailableTasksExt2Completed.
            add {
                // The loop condition compares object references. When another thread publishes an
                // equal but distinct list, that still counts as a change and forces one more pass.
                GetAvailableTasksExt2CompletedEventHandler Handler = this.getAvailableTasksExt2Completed;
                GetAvailableTasksExt2CompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksExt2CompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksExt2CompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksExt2Completed, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getAvailableTasksExt2Completed.
            remove {
                // When the last handler is removed, the field returns to null, which is the state
                // the completion callbacks check before raising.
                GetAvailableTasksExt2CompletedEventHandler Handler = this.getAvailableTasksExt2Completed;
                GetAvailableTasksExt2CompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksExt2CompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksExt2CompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksExt2Completed, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetAvailableTasksByStageIdExt2CompletedEventHandler GetAvailableTasksByStageIdExt2Completed {
            // Same compare-and-swap subscription loop, on the backing field getAvailableTasksByStageIdExt2Completed.
            add {
                // Same pattern. The backing field starts as null, so the first add takes the path
                // where Combine returns value unchanged.
                GetAvailableTasksByStageIdExt2CompletedEventHandler Handler = this.getAvailableTasksByStageIdExt2Completed;
                GetAvailableTasksByStageIdExt2CompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksByStageIdExt2CompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksByStageIdExt2CompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksByStageIdExt2Completed, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getAvailableTasksByStageIdExt2Completed.
            remove {
                // A failed pass costs only one Remove call on the local snapshot. Nothing is
                // written until the CompareExchange succeeds.
                GetAvailableTasksByStageIdExt2CompletedEventHandler Handler = this.getAvailableTasksByStageIdExt2Completed;
                GetAvailableTasksByStageIdExt2CompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetAvailableTasksByStageIdExt2CompletedEventHandler Temp = null;
                    Temp = ((GetAvailableTasksByStageIdExt2CompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getAvailableTasksByStageIdExt2Completed, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetUserStatisticsCompletedEventHandler GetUserStatisticsCompleted {
            // Same compare-and-swap subscription loop, on the backing field getUserStatisticsCompleted.
            add {
                // Subscription order is kept under contention as well: a retried add appends to
                // whatever list won the race.
                GetUserStatisticsCompletedEventHandler Handler = this.getUserStatisticsCompleted;
                GetUserStatisticsCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetUserStatisticsCompletedEventHandler Temp = null;
                    Temp = ((GetUserStatisticsCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getUserStatisticsCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getUserStatisticsCompleted.
            remove {
                // Removing one copy of a handler that was added twice leaves the other copy
                // subscribed.
                GetUserStatisticsCompletedEventHandler Handler = this.getUserStatisticsCompleted;
                GetUserStatisticsCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetUserStatisticsCompletedEventHandler Temp = null;
                    Temp = ((GetUserStatisticsCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getUserStatisticsCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetRolesCompletedEventHandler GetRolesCompleted {
            // Same compare-and-swap subscription loop, on the backing field getRolesCompleted.
            add {
                // Same lock-free add. Concurrent adds from several threads all end up in the list,
                // each in the order its CompareExchange succeeded.
                GetRolesCompletedEventHandler Handler = this.getRolesCompleted;
                GetRolesCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetRolesCompletedEventHandler Temp = null;
                    Temp = ((GetRolesCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getRolesCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getRolesCompleted.
            remove {
                // A removal racing with an add retries against the list that includes the new
                // handler, so the add survives.
                GetRolesCompletedEventHandler Handler = this.getRolesCompleted;
                GetRolesCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetRolesCompletedEventHandler Temp = null;
                    Temp = ((GetRolesCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getRolesCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event GetUserRolesCompletedEventHandler GetUserRolesCompleted {
            // Same compare-and-swap subscription loop, on the backing field getUserRolesCompleted.
            add {
                // Temp is built from the local snapshot only. The shared field is touched only by
                // the read above and by the CompareExchange.
                GetUserRolesCompletedEventHandler Handler = this.getUserRolesCompleted;
                GetUserRolesCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetUserRolesCompletedEventHandler Temp = null;
                    Temp = ((GetUserRolesCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getUserRolesCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on getUserRolesCompleted.
            remove {
                // If value is null, Remove returns Snapshot unchanged and the field keeps its
                // list.
                GetUserRolesCompletedEventHandler Handler = this.getUserRolesCompleted;
                GetUserRolesCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    GetUserRolesCompletedEventHandler Temp = null;
                    Temp = ((GetUserRolesCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.getUserRolesCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event SetTaskPriorityCompletedEventHandler SetTaskPriorityCompleted {
            // Same compare-and-swap subscription loop, on the backing field setTaskPriorityCompleted.
            add {
                // Same add loop for the priority-setting event. The loop logic does not depend on
                // the delegate type, only on reference identity of the stored list.
                SetTaskPriorityCompletedEventHandler Handler = this.setTaskPriorityCompleted;
                SetTaskPriorityCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    SetTaskPriorityCompletedEventHandler Temp = null;
                    Temp = ((SetTaskPriorityCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.setTaskPriorityCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on setTaskPriorityCompleted.
            remove {
                // Only the reference-identity test on the loop condition decides success; the list
                // contents are never compared.
                SetTaskPriorityCompletedEventHandler Handler = this.setTaskPriorityCompleted;
                SetTaskPriorityCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    SetTaskPriorityCompletedEventHandler Temp = null;
                    Temp = ((SetTaskPriorityCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.setTaskPriorityCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        public event SetDocumentPriorityCompletedEventHandler SetDocumentPriorityCompleted {
            // Same compare-and-swap subscription loop, on the backing field setDocumentPriorityCompleted.
            add {
                // Same add loop. It ends on its first pass whenever no other thread writes the
                // field in between.
                SetDocumentPriorityCompletedEventHandler Handler = this.setDocumentPriorityCompleted;
                SetDocumentPriorityCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    SetDocumentPriorityCompletedEventHandler Temp = null;
                    Temp = ((SetDocumentPriorityCompletedEventHandler)(System.Delegate.Combine(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.setDocumentPriorityCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
            // Same removal loop, on setDocumentPriorityCompleted.
            remove {
                // Same removal loop. Repeated unsubscribes of an absent handler are cheap no-ops
                // that exit after one pass.
                SetDocumentPriorityCompletedEventHandler Handler = this.setDocumentPriorityCompleted;
                SetDocumentPriorityCompletedEventHandler Snapshot;
                do {
                    Snapshot = Handler;
                    SetDocumentPriorityCompletedEventHandler Temp = null;
                    Temp = ((SetDocumentPriorityCompletedEventHandler)(System.Delegate.Remove(Snapshot, value)));
                    Handler = System.Threading.Interlocked.CompareExchange(ref this.setDocumentPriorityCompleted, Temp, Snapshot);
                }
                while ((object)Handler != (object)Snapshot);
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenSession", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int OpenSession() {
            // Invoke looks up the web method on this class by this name string, so the string must
            // match the C# method name. The empty array sends a request with no parameters. The
            // call blocks until the response is read, and a SOAP fault or transport error surfaces
            // as an exception here.
            object[] results = this.Invoke("OpenSession", new object[0]);
            // results[0] holds the element mapped by the return attribute; the cast unboxes it to
            // int.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void OpenSessionAsync() {
            // Forwards a null userState, so the completion args carry null as UserState.
            this.OpenSessionAsync(null);
        }
        
        /// <remarks/>
        public void OpenSessionAsync(object userState) {
            // The callback is created on first use and kept in this field, so later async calls
            // reuse it instead of allocating a new delegate each time.
            if ((this.OpenSessionOperationCompleted == null)) {
                this.OpenSessionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpenSessionOperationCompleted);
            }
            // Returns at once. InvokeAsync captures the current synchronization context when the
            // call starts and posts the stored callback through it, so handlers subscribed from a
            // UI thread run back on that thread.
            this.InvokeAsync("OpenSession", new object[0], this.OpenSessionOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through the field openSessionCompleted. If nobody is subscribed, the result and
        /// any error are dropped without notice.
        /// </summary>
        private void OnOpenSessionOperationCompleted(object arg) {
            if ((this.openSessionCompleted != null)) {
                // The base class hands this callback an InvokeCompletedEventArgs, so the cast
                // holds.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results, Error, Cancelled and UserState pass through unchanged. A failed call
                // reaches the caller only as Error in these args, because nothing is thrown to the
                // code that called OpenSessionExAsync's sibling OpenSessionAsync.
                this.openSessionCompleted(this, new OpenSessionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenSessionEx", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int OpenSessionEx(int roleType, int stationType) {
            // The two ints go in the same order as the method's parameters, because Invoke pairs
            // array slots with parameters by position. Swapping them would send roleType as
            // stationType with no error.
            object[] results = this.Invoke("OpenSessionEx", new object[] {
                        roleType,
                        stationType});
            // Same unboxing of the single return element as in OpenSession.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void OpenSessionExAsync(int roleType, int stationType) {
            this.OpenSessionExAsync(roleType, stationType, null);
        }
        
        /// <remarks/>
        public void OpenSessionExAsync(int roleType, int stationType, object userState) {
            // Same lazy, reused callback pattern, with its own field, so completions of this
            // operation never reach the OpenSession handler.
            if ((this.OpenSessionExOperationCompleted == null)) {
                this.OpenSessionExOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpenSessionExOperationCompleted);
            }
            // The argument array is rebuilt here rather than shared with OpenSessionEx, and it
            // must list the values in the same order.
            this.InvokeAsync("OpenSessionEx", new object[] {
                        roleType,
                        stationType}, this.OpenSessionExOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through openSessionExCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnOpenSessionExOperationCompleted(object arg) {
            if ((this.openSessionExCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Subscribers get the InvokeCompletedEventArgs fields wrapped in the
                // operation-specific args type.
                this.openSessionExCompleted(this, new OpenSessionExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProjects", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("projects", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Project[] GetProjects() {
            // Takes no arguments, so an empty array is sent.
            object[] results = this.Invoke("GetProjects", new object[0]);
            // Because the return array is marked nullable, a nil or missing projects element
            // becomes null rather than an empty array, so callers must check for null before
            // iterating. The item attribute declares that individual Project entries are not
            // written as nil.
            return ((Project[])(results[0]));
        }
        
        /// <remarks/>
        public void GetProjectsAsync() {
            this.GetProjectsAsync(null);
        }
        
        /// <remarks/>
        public void GetProjectsAsync(object userState) {
            // The field is checked and set without a lock. Two threads starting their first call
            // at once may each build a callback, and either one works.
            if ((this.GetProjectsOperationCompleted == null)) {
                this.GetProjectsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectsOperationCompleted);
            }
            // The userState given here comes back unchanged as UserState in the completion args,
            // which lets one handler tell concurrent GetProjects calls apart.
            this.InvokeAsync("GetProjects", new object[0], this.GetProjectsOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getProjectsCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetProjectsOperationCompleted(object arg) {
            if ((this.getProjectsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getProjectsCompleted(this, new GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProjectsForUser", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("projects", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Project[] GetProjectsForUser(int userId, int roleType) {
            // userId and roleType are sent as two ints in this order.
            object[] results = this.Invoke("GetProjectsForUser", new object[] {
                        userId,
                        roleType});
            // Same nullable-array rule as GetProjects: a nil projects element yields null.
            return ((Project[])(results[0]));
        }
        
        /// <remarks/>
        public void GetProjectsForUserAsync(int userId, int roleType) {
            this.GetProjectsForUserAsync(userId, roleType, null);
        }
        
        /// <remarks/>
        public void GetProjectsForUserAsync(int userId, int roleType, object userState) {
            if ((this.GetProjectsForUserOperationCompleted == null)) {
                this.GetProjectsForUserOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectsForUserOperationCompleted);
            }
            // Argument order matches the blocking method and the declared parameters.
            this.InvokeAsync("GetProjectsForUser", new object[] {
                        userId,
                        roleType}, this.GetProjectsForUserOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getProjectsForUserCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetProjectsForUserOperationCompleted(object arg) {
            if ((this.getProjectsForUserCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The typed args get the raw Results array; the conversion to Project[] happens
                // outside this method.
                this.getProjectsForUserCompleted(this, new GetProjectsForUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProcessingStages", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("stages", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public ProcessingStage[] GetProcessingStages(int projectId, int batchTypeId, int stageType, string stageName) {
            // Sends three ints and the string stageName, in declaration order; stageName is the
            // only reference-typed argument.
            object[] results = this.Invoke("GetProcessingStages", new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName});
            // The stages element is nullable, so an empty reply may be null rather than a
            // zero-length array.
            return ((ProcessingStage[])(results[0]));
        }
        
        /// <remarks/>
        public void GetProcessingStagesAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesAsync(projectId, batchTypeId, stageType, stageName, null);
        }
        
        /// <remarks/>
        public void GetProcessingStagesAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            // Each operation keeps its own callback field, so stage queries and project queries
            // complete through separate handlers even when they run at the same time.
            if ((this.GetProcessingStagesOperationCompleted == null)) {
                this.GetProcessingStagesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesOperationCompleted);
            }
            // The four values must stay in the same order as in the blocking method.
            this.InvokeAsync("GetProcessingStages", new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.GetProcessingStagesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getProcessingStagesCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetProcessingStagesOperationCompleted(object arg) {
            if ((this.getProcessingStagesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A cancelled call still raises the event, with Cancelled set; subscribers must
                // check Error and Cancelled before using any result.
                this.getProcessingStagesCompleted(this, new GetProcessingStagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetProcessingStagesExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("stagesExt", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public ProcessingStageExt[] GetProcessingStagesExt(int projectId, int batchTypeId, int stageType, string stageName) {
            // Takes the same four arguments as GetProcessingStages, but the response element is
            // stagesExt and deserializes into ProcessingStageExt items.
            object[] results = this.Invoke("GetProcessingStagesExt", new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName});
            // A nil stagesExt element yields null here as well.
            return ((ProcessingStageExt[])(results[0]));
        }
        
        /// <remarks/>
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesExtAsync(projectId, batchTypeId, stageType, stageName, null);
        }
        
        /// <remarks/>
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            if ((this.GetProcessingStagesExtOperationCompleted == null)) {
                this.GetProcessingStagesExtOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesExtOperationCompleted);
            }
            // The operation name string selects GetProcessingStagesExt's metadata, so it must name
            // this method and not the plain stages query.
            this.InvokeAsync("GetProcessingStagesExt", new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.GetProcessingStagesExtOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getProcessingStagesExtCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetProcessingStagesExtOperationCompleted(object arg) {
            if ((this.getProcessingStagesExtCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getProcessingStagesExtCompleted(this, new GetProcessingStagesExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTemplates", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("templates", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Template[] GetTemplates(int projectId) {
            // A single-element array carrying projectId.
            object[] results = this.Invoke("GetTemplates", new object[] {
                        projectId});
            // The templates element is nullable, so no templates may come back as null.
            return ((Template[])(results[0]));
        }
        
        /// <remarks/>
        public void GetTemplatesAsync(int projectId) {
            this.GetTemplatesAsync(projectId, null);
        }
        
        /// <remarks/>
        public void GetTemplatesAsync(int projectId, object userState) {
            if ((this.GetTemplatesOperationCompleted == null)) {
                this.GetTemplatesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTemplatesOperationCompleted);
            }
            this.InvokeAsync("GetTemplates", new object[] {
                        projectId}, this.GetTemplatesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getTemplatesCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetTemplatesOperationCompleted(object arg) {
            if ((this.getTemplatesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getTemplatesCompleted(this, new GetTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypeTemplates", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("templateIds", IsNullable=true)]
        public int[] GetBatchTypeTemplates(int projectId, int batchTypeId) {
            // The two ints are sent in declaration order.
            object[] results = this.Invoke("GetBatchTypeTemplates", new object[] {
                        projectId,
                        batchTypeId});
            // templateIds carries plain ints, so no item attribute is declared. A nil element
            // still gives null, while an empty element gives a zero-length array.
            return ((int[])(results[0]));
        }
        
        /// <remarks/>
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId) {
            this.GetBatchTypeTemplatesAsync(projectId, batchTypeId, null);
        }
        
        /// <remarks/>
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId, object userState) {
            if ((this.GetBatchTypeTemplatesOperationCompleted == null)) {
                this.GetBatchTypeTemplatesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBatchTypeTemplatesOperationCompleted);
            }
            this.InvokeAsync("GetBatchTypeTemplates", new object[] {
                        projectId,
                        batchTypeId}, this.GetBatchTypeTemplatesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises the completion event through getBatchTypeTemplatesCompleted. A completion with no subscriber is dropped.
        /// </summary>
        private void OnGetBatchTypeTemplatesOperationCompleted(object arg) {
            if ((this.getBatchTypeTemplatesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Same pass-through of the base completion fields into the operation-specific args
                // type.
                this.getBatchTypeTemplatesCompleted(this, new GetBatchTypeTemplatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseSession", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CloseSession(int sessionId) {
            // CloseSession returns nothing, so the results array is discarded. A failure still
            // surfaces as an exception from Invoke.
            this.Invoke("CloseSession", new object[] {
                        sessionId});
        }
        
        /// <remarks/>
        public void CloseSessionAsync(int sessionId) {
            this.CloseSessionAsync(sessionId, null);
        }
        
        /// <remarks/>
        public void CloseSessionAsync(int sessionId, object userState) {
            if ((this.CloseSessionOperationCompleted == null)) {
                this.CloseSessionOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCloseSessionOperationCompleted);
            }
            // The completion for this void operation goes through the same InvokeAsync path as the
            // ones that return values.
            this.InvokeAsync("CloseSession", new object[] {
                        sessionId}, this.CloseSessionOperationCompleted, userState);
        }
        
        /// <summary>
        /// Builds a plain AsyncCompletedEventArgs with no Results, because the operation returns
        /// nothing. Subscribers see only Error, Cancelled and UserState.
        /// </summary>
        private void OnCloseSessionOperationCompleted(object arg) {
            if ((this.closeSessionCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Raises the completion event through closeSessionCompleted. A completion with no subscriber is
                // dropped.
                this.closeSessionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenProject", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int OpenProject(int sessionId, string projectNameOrGuid) {
            // projectNameOrGuid travels as a single string; this method does not check which of
            // the two forms it holds.
            object[] results = this.Invoke("OpenProject", new object[] {
                        sessionId,
                        projectNameOrGuid});
            // The int return element is unboxed from results[0], as in the session methods.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void OpenProjectAsync(int sessionId, string projectNameOrGuid) {
            // Forwards a null userState to the overload that takes one.
            this.OpenProjectAsync(sessionId, projectNameOrGuid, null);
        }
    }
}
