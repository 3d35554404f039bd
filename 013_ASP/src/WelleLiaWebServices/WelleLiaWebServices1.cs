using System;
using System.Collections.Generic;
using System.Web.Services.Protocols;
using System.ComponentModel;
using System.Web.Services;
using System.Xml.Serialization;

namespace WelleLiaWebServices
{
    public partial class WelleLiaWebServices : SoapHttpClientProtocol {

        /// <summary>
        /// Handlers are stored in the field fi; add and remove swap the delegate with a
        /// compare-and-exchange loop, so concurrent subscribers never lose each other's handler
        /// without taking a lock.
        /// </summary>
        public event DeleteRequestCompletedEventHandler DeleteRequestCompleted {
            add {
                DeleteRequestCompletedEventHandler deleteRequestCompletedEventHandler = this.fi;
                DeleteRequestCompletedEventHandler deleteRequestCompletedEventHandler2;
                // Retries while another thread replaced the field between the read and the
                // exchange; the loop ends only when the exchange saw the same delegate it combined
                // from.
                do
                {
                    deleteRequestCompletedEventHandler2 = deleteRequestCompletedEventHandler;
                    // Delegate.Combine returns a new delegate, so the stored list is never mutated
                    // in place and readers keep a consistent snapshot.
                    DeleteRequestCompletedEventHandler value2 = (DeleteRequestCompletedEventHandler)Delegate.Combine(deleteRequestCompletedEventHandler2, value);
                    deleteRequestCompletedEventHandler = System.Threading.Interlocked.CompareExchange<DeleteRequestCompletedEventHandler>(ref this.fi, value2, deleteRequestCompletedEventHandler2);
                }
                while (deleteRequestCompletedEventHandler != deleteRequestCompletedEventHandler2);
            }
            // Removal follows the same retry rule as add; removing a handler that was never added
            // leaves the list unchanged and the loop ends after one pass.
            remove {
                DeleteRequestCompletedEventHandler deleteRequestCompletedEventHandler = this.fi;
                DeleteRequestCompletedEventHandler deleteRequestCompletedEventHandler2;
                do
                {
                    deleteRequestCompletedEventHandler2 = deleteRequestCompletedEventHandler;
                    // Delegate.Remove drops the last matching occurrence, so a handler added twice
                    // must be removed twice, and removing the only handler leaves null.
                    DeleteRequestCompletedEventHandler value2 = (DeleteRequestCompletedEventHandler)Delegate.Remove(deleteRequestCompletedEventHandler2, value);
                    deleteRequestCompletedEventHandler = System.Threading.Interlocked.CompareExchange<DeleteRequestCompletedEventHandler>(ref this.fi, value2, deleteRequestCompletedEventHandler2);
                }
                while (deleteRequestCompletedEventHandler != deleteRequestCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern as above, storing handlers in the field fj.
        /// </summary>
        public event GetRequestStatusCompletedEventHandler GetRequestStatusCompleted {
            add {
                GetRequestStatusCompletedEventHandler getRequestStatusCompletedEventHandler = this.fj;
                GetRequestStatusCompletedEventHandler getRequestStatusCompletedEventHandler2;
                do
                {
                    getRequestStatusCompletedEventHandler2 = getRequestStatusCompletedEventHandler;
                    GetRequestStatusCompletedEventHandler value2 = (GetRequestStatusCompletedEventHandler)Delegate.Combine(getRequestStatusCompletedEventHandler2, value);
                    getRequestStatusCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestStatusCompletedEventHandler>(ref this.fj, value2, getRequestStatusCompletedEventHandler2);
                }
                while (getRequestStatusCompletedEventHandler != getRequestStatusCompletedEventHandler2);
            }
            remove {
                GetRequestStatusCompletedEventHandler getRequestStatusCompletedEventHandler = this.fj;
                GetRequestStatusCompletedEventHandler getRequestStatusCompletedEventHandler2;
                do
                {
                    getRequestStatusCompletedEventHandler2 = getRequestStatusCompletedEventHandler;
                    GetRequestStatusCompletedEventHandler value2 = (GetRequestStatusCompletedEventHandler)Delegate.Remove(getRequestStatusCompletedEventHandler2, value);
                    getRequestStatusCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestStatusCompletedEventHandler>(ref this.fj, value2, getRequestStatusCompletedEventHandler2);
                }
                while (getRequestStatusCompletedEventHandler != getRequestStatusCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fk.
        /// </summary>
        public event SetRequestStatusCompletedEventHandler SetRequestStatusCompleted {
            add {
                SetRequestStatusCompletedEventHandler setRequestStatusCompletedEventHandler = this.fk;
                SetRequestStatusCompletedEventHandler setRequestStatusCompletedEventHandler2;
                do
                {
                    setRequestStatusCompletedEventHandler2 = setRequestStatusCompletedEventHandler;
                    SetRequestStatusCompletedEventHandler value2 = (SetRequestStatusCompletedEventHandler)Delegate.Combine(setRequestStatusCompletedEventHandler2, value);
                    setRequestStatusCompletedEventHandler = System.Threading.Interlocked.CompareExchange<SetRequestStatusCompletedEventHandler>(ref this.fk, value2, setRequestStatusCompletedEventHandler2);
                }
                while (setRequestStatusCompletedEventHandler != setRequestStatusCompletedEventHandler2);
            }
            remove {
                SetRequestStatusCompletedEventHandler setRequestStatusCompletedEventHandler = this.fk;
                SetRequestStatusCompletedEventHandler setRequestStatusCompletedEventHandler2;
                do
                {
                    setRequestStatusCompletedEventHandler2 = setRequestStatusCompletedEventHandler;
                    SetRequestStatusCompletedEventHandler value2 = (SetRequestStatusCompletedEventHandler)Delegate.Remove(setRequestStatusCompletedEventHandler2, value);
                    setRequestStatusCompletedEventHandler = System.Threading.Interlocked.CompareExchange<SetRequestStatusCompletedEventHandler>(ref this.fk, value2, setRequestStatusCompletedEventHandler2);
                }
                while (setRequestStatusCompletedEventHandler != setRequestStatusCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fl.
        /// </summary>
        public event GetRequestsCompletedEventHandler GetRequestsCompleted {
            add {
                GetRequestsCompletedEventHandler getRequestsCompletedEventHandler = this.fl;
                GetRequestsCompletedEventHandler getRequestsCompletedEventHandler2;
                do
                {
                    getRequestsCompletedEventHandler2 = getRequestsCompletedEventHandler;
                    GetRequestsCompletedEventHandler value2 = (GetRequestsCompletedEventHandler)Delegate.Combine(getRequestsCompletedEventHandler2, value);
                    getRequestsCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestsCompletedEventHandler>(ref this.fl, value2, getRequestsCompletedEventHandler2);
                }
                while (getRequestsCompletedEventHandler != getRequestsCompletedEventHandler2);
            }
            remove {
                GetRequestsCompletedEventHandler getRequestsCompletedEventHandler = this.fl;
                GetRequestsCompletedEventHandler getRequestsCompletedEventHandler2;
                do
                {
                    getRequestsCompletedEventHandler2 = getRequestsCompletedEventHandler;
                    GetRequestsCompletedEventHandler value2 = (GetRequestsCompletedEventHandler)Delegate.Remove(getRequestsCompletedEventHandler2, value);
                    getRequestsCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestsCompletedEventHandler>(ref this.fl, value2, getRequestsCompletedEventHandler2);
                }
                while (getRequestsCompletedEventHandler != getRequestsCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fm.
        /// </summary>
        public event GetRequestInfoCompletedEventHandler GetRequestInfoCompleted {
            add {
                GetRequestInfoCompletedEventHandler getRequestInfoCompletedEventHandler = this.fm;
                GetRequestInfoCompletedEventHandler getRequestInfoCompletedEventHandler2;
                do
                {
                    getRequestInfoCompletedEventHandler2 = getRequestInfoCompletedEventHandler;
                    GetRequestInfoCompletedEventHandler value2 = (GetRequestInfoCompletedEventHandler)Delegate.Combine(getRequestInfoCompletedEventHandler2, value);
                    getRequestInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestInfoCompletedEventHandler>(ref this.fm, value2, getRequestInfoCompletedEventHandler2);
                }
                while (getRequestInfoCompletedEventHandler != getRequestInfoCompletedEventHandler2);
            }
            remove {
                GetRequestInfoCompletedEventHandler getRequestInfoCompletedEventHandler = this.fm;
                GetRequestInfoCompletedEventHandler getRequestInfoCompletedEventHandler2;
                do
                {
                    getRequestInfoCompletedEventHandler2 = getRequestInfoCompletedEventHandler;
                    GetRequestInfoCompletedEventHandler value2 = (GetRequestInfoCompletedEventHandler)Delegate.Remove(getRequestInfoCompletedEventHandler2, value);
                    getRequestInfoCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetRequestInfoCompletedEventHandler>(ref this.fm, value2, getRequestInfoCompletedEventHandler2);
                }
                while (getRequestInfoCompletedEventHandler != getRequestInfoCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fn.
        /// </summary>
        public event StartCleanupJobCompletedEventHandler StartCleanupJobCompleted {
            add {
                StartCleanupJobCompletedEventHandler startCleanupJobCompletedEventHandler = this.fn;
                StartCleanupJobCompletedEventHandler startCleanupJobCompletedEventHandler2;
                do
                {
                    startCleanupJobCompletedEventHandler2 = startCleanupJobCompletedEventHandler;
                    StartCleanupJobCompletedEventHandler value2 = (StartCleanupJobCompletedEventHandler)Delegate.Combine(startCleanupJobCompletedEventHandler2, value);
                    startCleanupJobCompletedEventHandler = System.Threading.Interlocked.CompareExchange<StartCleanupJobCompletedEventHandler>(ref this.fn, value2, startCleanupJobCompletedEventHandler2);
                }
                while (startCleanupJobCompletedEventHandler != startCleanupJobCompletedEventHandler2);
            }
            remove {
                StartCleanupJobCompletedEventHandler startCleanupJobCompletedEventHandler = this.fn;
                StartCleanupJobCompletedEventHandler startCleanupJobCompletedEventHandler2;
                do
                {
                    startCleanupJobCompletedEventHandler2 = startCleanupJobCompletedEventHandler;
                    StartCleanupJobCompletedEventHandler value2 = (StartCleanupJobCompletedEventHandler)Delegate.Remove(startCleanupJobCompletedEventHandler2, value);
                    startCleanupJobCompletedEventHandler = System.Threading.Interlocked.CompareExchange<StartCleanupJobCompletedEventHandler>(ref this.fn, value2, startCleanupJobCompletedEventHandler2);
                }
                while (startCleanupJobCompletedEventHandler != startCleanupJobCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fo.
        /// </summary>
        public event GetMessagesToSendCompletedEventHandler GetMessagesToSendCompleted {
            add {
                GetMessagesToSendCompletedEventHandler getMessagesToSendCompletedEventHandler = this.fo;
                GetMessagesToSendCompletedEventHandler getMessagesToSendCompletedEventHandler2;
                do
                {
                    getMessagesToSendCompletedEventHandler2 = getMessagesToSendCompletedEventHandler;
                    GetMessagesToSendCompletedEventHandler value2 = (GetMessagesToSendCompletedEventHandler)Delegate.Combine(getMessagesToSendCompletedEventHandler2, value);
                    getMessagesToSendCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMessagesToSendCompletedEventHandler>(ref this.fo, value2, getMessagesToSendCompletedEventHandler2);
                }
                while (getMessagesToSendCompletedEventHandler != getMessagesToSendCompletedEventHandler2);
            }
            remove {
                GetMessagesToSendCompletedEventHandler getMessagesToSendCompletedEventHandler = this.fo;
                GetMessagesToSendCompletedEventHandler getMessagesToSendCompletedEventHandler2;
                do
                {
                    getMessagesToSendCompletedEventHandler2 = getMessagesToSendCompletedEventHandler;
                    GetMessagesToSendCompletedEventHandler value2 = (GetMessagesToSendCompletedEventHandler)Delegate.Remove(getMessagesToSendCompletedEventHandler2, value);
                    getMessagesToSendCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMessagesToSendCompletedEventHandler>(ref this.fo, value2, getMessagesToSendCompletedEventHandler2);
                }
                while (getMessagesToSendCompletedEventHandler != getMessagesToSendCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fp.
        /// </summary>
        public event AddMessageToQueueCompletedEventHandler AddMessageToQueueCompleted {
            add {
                AddMessageToQueueCompletedEventHandler addMessageToQueueCompletedEventHandler = this.fp;
                AddMessageToQueueCompletedEventHandler addMessageToQueueCompletedEventHandler2;
                do
                {
                    addMessageToQueueCompletedEventHandler2 = addMessageToQueueCompletedEventHandler;
                    AddMessageToQueueCompletedEventHandler value2 = (AddMessageToQueueCompletedEventHandler)Delegate.Combine(addMessageToQueueCompletedEventHandler2, value);
                    addMessageToQueueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<AddMessageToQueueCompletedEventHandler>(ref this.fp, value2, addMessageToQueueCompletedEventHandler2);
                }
                while (addMessageToQueueCompletedEventHandler != addMessageToQueueCompletedEventHandler2);
            }
            remove {
                AddMessageToQueueCompletedEventHandler addMessageToQueueCompletedEventHandler = this.fp;
                AddMessageToQueueCompletedEventHandler addMessageToQueueCompletedEventHandler2;
                do
                {
                    addMessageToQueueCompletedEventHandler2 = addMessageToQueueCompletedEventHandler;
                    AddMessageToQueueCompletedEventHandler value2 = (AddMessageToQueueCompletedEventHandler)Delegate.Remove(addMessageToQueueCompletedEventHandler2, value);
                    addMessageToQueueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<AddMessageToQueueCompletedEventHandler>(ref this.fp, value2, addMessageToQueueCompletedEventHandler2);
                }
                while (addMessageToQueueCompletedEventHandler != addMessageToQueueCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fq.
        /// </summary>
        public event AddPredefinedMessageToQueueCompletedEventHandler AddPredefinedMessageToQueueCompleted {
            add {
                AddPredefinedMessageToQueueCompletedEventHandler addPredefinedMessageToQueueCompletedEventHandler = this.fq;
                AddPredefinedMessageToQueueCompletedEventHandler addPredefinedMessageToQueueCompletedEventHandler2;
                do
                {
                    addPredefinedMessageToQueueCompletedEventHandler2 = addPredefinedMessageToQueueCompletedEventHandler;
                    AddPredefinedMessageToQueueCompletedEventHandler value2 = (AddPredefinedMessageToQueueCompletedEventHandler)Delegate.Combine(addPredefinedMessageToQueueCompletedEventHandler2, value);
                    addPredefinedMessageToQueueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<AddPredefinedMessageToQueueCompletedEventHandler>(ref this.fq, value2, addPredefinedMessageToQueueCompletedEventHandler2);
                }
                while (addPredefinedMessageToQueueCompletedEventHandler != addPredefinedMessageToQueueCompletedEventHandler2);
            }
            remove {
                AddPredefinedMessageToQueueCompletedEventHandler addPredefinedMessageToQueueCompletedEventHandler = this.fq;
                AddPredefinedMessageToQueueCompletedEventHandler addPredefinedMessageToQueueCompletedEventHandler2;
                do
                {
                    addPredefinedMessageToQueueCompletedEventHandler2 = addPredefinedMessageToQueueCompletedEventHandler;
                    AddPredefinedMessageToQueueCompletedEventHandler value2 = (AddPredefinedMessageToQueueCompletedEventHandler)Delegate.Remove(addPredefinedMessageToQueueCompletedEventHandler2, value);
                    addPredefinedMessageToQueueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<AddPredefinedMessageToQueueCompletedEventHandler>(ref this.fq, value2, addPredefinedMessageToQueueCompletedEventHandler2);
                }
                while (addPredefinedMessageToQueueCompletedEventHandler != addPredefinedMessageToQueueCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fr.
        /// </summary>
        public event DeleteMessageCompletedEventHandler DeleteMessageCompleted {
            add {
                DeleteMessageCompletedEventHandler deleteMessageCompletedEventHandler = this.fr;
                DeleteMessageCompletedEventHandler deleteMessageCompletedEventHandler2;
                do
                {
                    deleteMessageCompletedEventHandler2 = deleteMessageCompletedEventHandler;
                    DeleteMessageCompletedEventHandler value2 = (DeleteMessageCompletedEventHandler)Delegate.Combine(deleteMessageCompletedEventHandler2, value);
                    deleteMessageCompletedEventHandler = System.Threading.Interlocked.CompareExchange<DeleteMessageCompletedEventHandler>(ref this.fr, value2, deleteMessageCompletedEventHandler2);
                }
                while (deleteMessageCompletedEventHandler != deleteMessageCompletedEventHandler2);
            }
            remove {
                DeleteMessageCompletedEventHandler deleteMessageCompletedEventHandler = this.fr;
                DeleteMessageCompletedEventHandler deleteMessageCompletedEventHandler2;
                do
                {
                    deleteMessageCompletedEventHandler2 = deleteMessageCompletedEventHandler;
                    DeleteMessageCompletedEventHandler value2 = (DeleteMessageCompletedEventHandler)Delegate.Remove(deleteMessageCompletedEventHandler2, value);
                    deleteMessageCompletedEventHandler = System.Threading.Interlocked.CompareExchange<DeleteMessageCompletedEventHandler>(ref this.fr, value2, deleteMessageCompletedEventHandler2);
                }
                while (deleteMessageCompletedEventHandler != deleteMessageCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fs.
        /// </summary>
        public event GetMailingListCompletedEventHandler GetMailingListCompleted {
            add {
                GetMailingListCompletedEventHandler getMailingListCompletedEventHandler = this.fs;
                GetMailingListCompletedEventHandler getMailingListCompletedEventHandler2;
                do
                {
                    getMailingListCompletedEventHandler2 = getMailingListCompletedEventHandler;
                    GetMailingListCompletedEventHandler value2 = (GetMailingListCompletedEventHandler)Delegate.Combine(getMailingListCompletedEventHandler2, value);
                    getMailingListCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMailingListCompletedEventHandler>(ref this.fs, value2, getMailingListCompletedEventHandler2);
                }
                while (getMailingListCompletedEventHandler != getMailingListCompletedEventHandler2);
            }
            remove {
                GetMailingListCompletedEventHandler getMailingListCompletedEventHandler = this.fs;
                GetMailingListCompletedEventHandler getMailingListCompletedEventHandler2;
                do
                {
                    getMailingListCompletedEventHandler2 = getMailingListCompletedEventHandler;
                    GetMailingListCompletedEventHandler value2 = (GetMailingListCompletedEventHandler)Delegate.Remove(getMailingListCompletedEventHandler2, value);
                    getMailingListCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMailingListCompletedEventHandler>(ref this.fs, value2, getMailingListCompletedEventHandler2);
                }
                while (getMailingListCompletedEventHandler != getMailingListCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field ft.
        /// </summary>
        public event GetMessageTypesCompletedEventHandler GetMessageTypesCompleted {
            add {
                GetMessageTypesCompletedEventHandler getMessageTypesCompletedEventHandler = this.ft;
                GetMessageTypesCompletedEventHandler getMessageTypesCompletedEventHandler2;
                do
                {
                    getMessageTypesCompletedEventHandler2 = getMessageTypesCompletedEventHandler;
                    GetMessageTypesCompletedEventHandler value2 = (GetMessageTypesCompletedEventHandler)Delegate.Combine(getMessageTypesCompletedEventHandler2, value);
                    getMessageTypesCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMessageTypesCompletedEventHandler>(ref this.ft, value2, getMessageTypesCompletedEventHandler2);
                }
                while (getMessageTypesCompletedEventHandler != getMessageTypesCompletedEventHandler2);
            }
            remove {
                GetMessageTypesCompletedEventHandler getMessageTypesCompletedEventHandler = this.ft;
                GetMessageTypesCompletedEventHandler getMessageTypesCompletedEventHandler2;
                do
                {
                    getMessageTypesCompletedEventHandler2 = getMessageTypesCompletedEventHandler;
                    GetMessageTypesCompletedEventHandler value2 = (GetMessageTypesCompletedEventHandler)Delegate.Remove(getMessageTypesCompletedEventHandler2, value);
                    getMessageTypesCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetMessageTypesCompletedEventHandler>(ref this.ft, value2, getMessageTypesCompletedEventHandler2);
                }
                while (getMessageTypesCompletedEventHandler != getMessageTypesCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fu.
        /// </summary>
        public event GetSettingValueCompletedEventHandler GetSettingValueCompleted {
            add {
                GetSettingValueCompletedEventHandler getSettingValueCompletedEventHandler = this.fu;
                GetSettingValueCompletedEventHandler getSettingValueCompletedEventHandler2;
                do
                {
                    getSettingValueCompletedEventHandler2 = getSettingValueCompletedEventHandler;
                    GetSettingValueCompletedEventHandler value2 = (GetSettingValueCompletedEventHandler)Delegate.Combine(getSettingValueCompletedEventHandler2, value);
                    getSettingValueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetSettingValueCompletedEventHandler>(ref this.fu, value2, getSettingValueCompletedEventHandler2);
                }
                while (getSettingValueCompletedEventHandler != getSettingValueCompletedEventHandler2);
            }
            remove {
                GetSettingValueCompletedEventHandler getSettingValueCompletedEventHandler = this.fu;
                GetSettingValueCompletedEventHandler getSettingValueCompletedEventHandler2;
                do
                {
                    getSettingValueCompletedEventHandler2 = getSettingValueCompletedEventHandler;
                    GetSettingValueCompletedEventHandler value2 = (GetSettingValueCompletedEventHandler)Delegate.Remove(getSettingValueCompletedEventHandler2, value);
                    getSettingValueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<GetSettingValueCompletedEventHandler>(ref this.fu, value2, getSettingValueCompletedEventHandler2);
                }
                while (getSettingValueCompletedEventHandler != getSettingValueCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Same lock-free add and remove pattern, storing handlers in the field fv.
        /// </summary>
        public event SetSettingValueCompletedEventHandler SetSettingValueCompleted {
            add {
                SetSettingValueCompletedEventHandler setSettingValueCompletedEventHandler = this.fv;
                SetSettingValueCompletedEventHandler setSettingValueCompletedEventHandler2;
                do
                {
                    setSettingValueCompletedEventHandler2 = setSettingValueCompletedEventHandler;
                    SetSettingValueCompletedEventHandler value2 = (SetSettingValueCompletedEventHandler)Delegate.Combine(setSettingValueCompletedEventHandler2, value);
                    setSettingValueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<SetSettingValueCompletedEventHandler>(ref this.fv, value2, setSettingValueCompletedEventHandler2);
                }
                while (setSettingValueCompletedEventHandler != setSettingValueCompletedEventHandler2);
            }
            remove {
                SetSettingValueCompletedEventHandler setSettingValueCompletedEventHandler = this.fv;
                SetSettingValueCompletedEventHandler setSettingValueCompletedEventHandler2;
                do
                {
                    setSettingValueCompletedEventHandler2 = setSettingValueCompletedEventHandler;
                    SetSettingValueCompletedEventHandler value2 = (SetSettingValueCompletedEventHandler)Delegate.Remove(setSettingValueCompletedEventHandler2, value);
                    setSettingValueCompletedEventHandler = System.Threading.Interlocked.CompareExchange<SetSettingValueCompletedEventHandler>(ref this.fv, value2, setSettingValueCompletedEventHandler2);
                }
                while (setSettingValueCompletedEventHandler != setSettingValueCompletedEventHandler2);
            }
        }
        
        /// <summary>
        /// Document/literal wrapped call; the action, namespace and element names must match the
        /// service contract exactly or the server rejects or misreads the request.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetProjects", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable=false)]
        [return: XmlArrayAttribute("projects", IsNullable=true)]
        public ProjectInfo[] GetProjects(int userId, int roleType) {
            // Arguments are positional and must stay in the order of the method's parameters,
            // because the serializer maps them by position.
            object[] results = this.Invoke("GetProjects", new object[] {
                        userId,
                        roleType});
            // The single return value sits at index zero of the results array.
            return ((ProjectInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetProjects(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetProjects", new object[] {
                        userId,
                        roleType}, callback, asyncState);
        }
        
        public ProjectInfo[] EndGetProjects(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((ProjectInfo[])(results[0]));
        }
        
        /// <summary>
        /// Passes a null user state, so this overload cannot be told apart from another concurrent
        /// call that also uses null.
        /// </summary>
        public void GetProjectsAsync(int userId, int roleType) {
            this.GetProjectsAsync(userId, roleType, null);
        }
        
        public void GetProjectsAsync(int userId, int roleType, object userState) {
            // The completion callback is created once and reused for every later async call on
            // this instance.
            if ((this.GetProjectsOperationCompleted == null)) {
                this.GetProjectsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectsOperationCompleted);
            }
            this.InvokeAsync("GetProjects", new object[] {
                        userId,
                        roleType}, this.GetProjectsOperationCompleted, userState);
        }
        
        /// <summary>
        /// Runs on the context captured by InvokeAsync; when nobody subscribed through the field y,
        /// the result and any error are dropped.
        /// </summary>
        private void OnGetProjectsOperationCompleted(object arg) {
            if ((this.y != null)) {
                // Error and Cancelled travel in the event arguments instead of being thrown, so
                // handlers must check Error before reading the result.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.y(this, new GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Returns a single ProjectInfo under the element name "return"; an absent element
        /// deserializes as null.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetProjectInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public ProjectInfo GetProjectInfo(int projectId) {
            object[] results = this.Invoke("GetProjectInfo", new object[] {
                        projectId});
            return ((ProjectInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginGetProjectInfo(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetProjectInfo", new object[] {
                        projectId}, callback, asyncState);
        }
        
        public ProjectInfo EndGetProjectInfo(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((ProjectInfo)(results[0]));
        }
        
        public void GetProjectInfoAsync(int projectId) {
            this.GetProjectInfoAsync(projectId, null);
        }
        
        public void GetProjectInfoAsync(int projectId, object userState) {
            if ((this.GetProjectInfoOperationCompleted == null)) {
                this.GetProjectInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectInfoOperationCompleted);
            }
            this.InvokeAsync("GetProjectInfo", new object[] {
                        projectId}, this.GetProjectInfoOperationCompleted, userState);
        }
        
        private void OnGetProjectInfoOperationCompleted(object arg) {
            // Raises the handlers held in z only when at least one is attached.
            if ((this.z != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.z(this, new GetProjectInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Looks up a project by its guid string and returns the integer id the service assigns.
        /// </summary>
        [SoapDocumentMethodAttribute("#FindProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public int FindProject(string guid) {
            object[] results = this.Invoke("FindProject", new object[] {
                        guid});
            return ((int)(results[0]));
        }
        
        public System.IAsyncResult BeginFindProject(string guid, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("FindProject", new object[] {
                        guid}, callback, asyncState);
        }
        
        public int EndFindProject(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        public void FindProjectAsync(string guid) {
            this.FindProjectAsync(guid, null);
        }
        
        public void FindProjectAsync(string guid, object userState) {
            if ((this.FindProjectOperationCompleted == null)) {
                this.FindProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnFindProjectOperationCompleted);
            }
            this.InvokeAsync("FindProject", new object[] {
                        guid}, this.FindProjectOperationCompleted, userState);
        }
        
        private void OnFindProjectOperationCompleted(object arg) {
            // Raises the handlers held in aa only when at least one is attached.
            if ((this.aa != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.aa(this, new FindProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Sends a whole ProjectInfo with a session id; the returned integer comes straight from
        /// the service.
        /// </summary>
        [SoapDocumentMethodAttribute("#AddNewProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public int AddNewProject(int sessionId, ProjectInfo projectInfo) {
            object[] results = this.Invoke("AddNewProject", new object[] {
                        sessionId,
                        projectInfo});
            return ((int)(results[0]));
        }
        
        public System.IAsyncResult BeginAddNewProject(int sessionId, ProjectInfo projectInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddNewProject", new object[] {
                        sessionId,
                        projectInfo}, callback, asyncState);
        }
        
        public int EndAddNewProject(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        public void AddNewProjectAsync(int sessionId, ProjectInfo projectInfo) {
            this.AddNewProjectAsync(sessionId, projectInfo, null);
        }
        
        public void AddNewProjectAsync(int sessionId, ProjectInfo projectInfo, object userState) {
            if ((this.AddNewProjectOperationCompleted == null)) {
                this.AddNewProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewProjectOperationCompleted);
            }
            this.InvokeAsync("AddNewProject", new object[] {
                        sessionId,
                        projectInfo}, this.AddNewProjectOperationCompleted, userState);
        }
        
        private void OnAddNewProjectOperationCompleted(object arg) {
            // Raises the handlers held in ab only when at least one is attached.
            if ((this.ab != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ab(this, new AddNewProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Same request shape as GetProjectInfo but bound to a separate service action.
        /// </summary>
        [SoapDocumentMethodAttribute("#LoadProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public ProjectInfo LoadProject(int projectId) {
            object[] results = this.Invoke("LoadProject", new object[] {
                        projectId});
            return ((ProjectInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginLoadProject(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("LoadProject", new object[] {
                        projectId}, callback, asyncState);
        }
        
        public ProjectInfo EndLoadProject(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((ProjectInfo)(results[0]));
        }
        
        public void LoadProjectAsync(int projectId) {
            this.LoadProjectAsync(projectId, null);
        }
        
        public void LoadProjectAsync(int projectId, object userState) {
            if ((this.LoadProjectOperationCompleted == null)) {
                this.LoadProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadProjectOperationCompleted);
            }
            this.InvokeAsync("LoadProject", new object[] {
                        projectId}, this.LoadProjectOperationCompleted, userState);
        }
        
        private void OnLoadProjectOperationCompleted(object arg) {
            // Raises the handlers held in ac only when at least one is attached.
            if ((this.ac != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ac(this, new LoadProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// No return value, so a failure surfaces only as a SOAP exception from Invoke.
        /// </summary>
        [SoapDocumentMethodAttribute("#SaveProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SaveProject(int sessionId, ProjectInfo projectInfo) {
            this.Invoke("SaveProject", new object[] {
                        sessionId,
                        projectInfo});
        }
        
        public System.IAsyncResult BeginSaveProject(int sessionId, ProjectInfo projectInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveProject", new object[] {
                        sessionId,
                        projectInfo}, callback, asyncState);
        }
        
        /// <summary>
        /// EndInvoke is still required to rethrow any server fault and complete the call.
        /// </summary>
        public void EndSaveProject(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveProjectAsync(int sessionId, ProjectInfo projectInfo) {
            this.SaveProjectAsync(sessionId, projectInfo, null);
        }
        
        public void SaveProjectAsync(int sessionId, ProjectInfo projectInfo, object userState) {
            if ((this.SaveProjectOperationCompleted == null)) {
                this.SaveProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveProjectOperationCompleted);
            }
            this.InvokeAsync("SaveProject", new object[] {
                        sessionId,
                        projectInfo}, this.SaveProjectOperationCompleted, userState);
        }
        
        /// <summary>
        /// With no result to carry, the plain AsyncCompletedEventArgs is used; handlers still must
        /// check Error.
        /// </summary>
        private void OnSaveProjectOperationCompleted(object arg) {
            if ((this.ad != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ad(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// One-way style call with no result and no async variants in this class; any failure is
        /// thrown synchronously.
        /// </summary>
        [SoapDocumentMethodAttribute("#OpenProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void OpenProject(int sessionId, int projectId) {
            this.Invoke("OpenProject", new object[] {
                        sessionId,
                        projectId});
        }
    }
}
