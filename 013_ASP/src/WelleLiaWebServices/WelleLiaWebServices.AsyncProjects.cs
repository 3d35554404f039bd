/*
 * Client-side SOAP proxy methods for the project operations of the urn:WelleLiaWebServices
 * service. Each method sends its arguments to the remote method of the same name, and the
 * value-returning ones cast the first element of the reply array to the declared type. Most
 * operations come in three calling styles: blocking Invoke, Begin/End pairs built on IAsyncResult,
 * and an event-based XAsync form whose result arrives through a Completed event. The event-based
 * form caches one SendOrPostCallback per operation in a field shared by every call on this
 * instance, and that callback turns the base class's InvokeCompletedEventArgs into a typed event
 * argument.
 */
using System;
using System.Collections.Generic;
using System.Web.Services.Protocols;
using System.ComponentModel;
using System.Web.Services;
using System.Xml.Serialization;

namespace WelleLiaWebServices
{
    public partial class WelleLiaWebServices : SoapHttpClientProtocol {

        public event DeleteRequestCompletedEventHandler DeleteRequestCompleted;
        
        public event GetRequestStatusCompletedEventHandler GetRequestStatusCompleted;
        
        public event SetRequestStatusCompletedEventHandler SetRequestStatusCompleted;
        
        public event GetRequestsCompletedEventHandler GetRequestsCompleted;
        
        public event GetRequestInfoCompletedEventHandler GetRequestInfoCompleted;
        
        public event StartCleanupJobCompletedEventHandler StartCleanupJobCompleted;
        
        
        
        
        
        
        
        
        
        /// <summary>
        /// Document/literal wrapped binding: the request element is named GetProjects in the
        /// urn:WelleLiaWebServices namespace, with userId and roleType as child elements, and the
        /// SOAPAction is #GetProjects. The return attributes read the reply from an element named
        /// projects that may be nil, whose items may not be nil.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetProjects", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable=false)]
        [return: XmlArrayAttribute("projects", IsNullable=true)]
        public ProjectInfo[] GetProjects(int userId, int roleType) {
            // Invoke blocks until the reply arrives and throws on transport errors or SOAP faults;
            // the argument array must follow the order of this method's parameters, because the
            // base class pairs them up by position.
            object[] results = this.Invoke("GetProjects", new object[] {
                        userId,
                        roleType});
            // results holds the return value first; a nil projects element makes this cast yield
            // null rather than an empty array, so callers must check before iterating.
            return ((ProjectInfo[])(results[0]));
        }
        
        /// <summary>
        /// Starts the same call without blocking; callback runs when the reply arrives, and
        /// asyncState comes back on the returned IAsyncResult, which must later be passed to
        /// EndGetProjects.
        /// </summary>
        public System.IAsyncResult BeginGetProjects(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetProjects", new object[] {
                        userId,
                        roleType}, callback, asyncState);
        }
        
        public ProjectInfo[] EndGetProjects(System.IAsyncResult asyncResult) {
            // EndInvoke waits if the call is still running and rethrows any failure it met, so
            // errors surface here rather than in BeginGetProjects.
            object[] results = this.EndInvoke(asyncResult);
            return ((ProjectInfo[])(results[0]));
        }
        
        /// <summary>
        /// Passes a null userState, and userState is the only thing that ties a completion to its
        /// request, so handlers cannot tell overlapping calls made through this overload apart.
        /// </summary>
        public void GetProjectsAsync(int userId, int roleType) {
            this.GetProjectsAsync(userId, roleType, null);
        }
        
        public void GetProjectsAsync(int userId, int roleType, object userState) {
            // The completion callback is created on first use and reused by every later
            // GetProjectsAsync call on this proxy.
            if ((this.GetProjectsOperationCompleted == null)) {
                this.GetProjectsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectsOperationCompleted);
            }
            // Returns at once; when the reply arrives, the cached callback is posted through the
            // synchronization context captured when this call was made, so handlers run in that
            // context.
            this.InvokeAsync("GetProjects", new object[] {
                        userId,
                        roleType}, this.GetProjectsOperationCompleted, userState);
        }
        
        /// <summary>
        /// Re-raises the base class's completion as the typed GetProjectsCompleted event; with no
        /// subscriber, the reply, including any error, is dropped.
        /// </summary>
        private void OnGetProjectsOperationCompleted(object arg) {
            if ((this.GetProjectsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results, Error, Cancelled and UserState are passed through unchanged, so a
                // failed call reaches handlers through Error rather than as a thrown exception.
                this.GetProjectsCompleted(this, new GetProjectsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Unlike GetProjects, the reply value is read from a single element named return rather
        /// than from a wrapped array.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetProjectInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public ProjectInfo GetProjectInfo(int projectId) {
            object[] results = this.Invoke("GetProjectInfo", new object[] {
                        projectId});
            // A nil return element gives null here, so a project the service does not return must
            // be checked for by the caller.
            return ((ProjectInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginGetProjectInfo(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetProjectInfo", new object[] {
                        projectId}, callback, asyncState);
        }
        
        /// <summary>
        /// Must be given the IAsyncResult that BeginGetProjectInfo returned on this same proxy.
        /// </summary>
        public ProjectInfo EndGetProjectInfo(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((ProjectInfo)(results[0]));
        }
        
        public void GetProjectInfoAsync(int projectId) {
            this.GetProjectInfoAsync(projectId, null);
        }
        
        /// <summary>
        /// Shares GetProjectInfoOperationCompleted with every other GetProjectInfoAsync call on
        /// this instance; only userState distinguishes their completions.
        /// </summary>
        public void GetProjectInfoAsync(int projectId, object userState) {
            if ((this.GetProjectInfoOperationCompleted == null)) {
                this.GetProjectInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetProjectInfoOperationCompleted);
            }
            this.InvokeAsync("GetProjectInfo", new object[] {
                        projectId}, this.GetProjectInfoOperationCompleted, userState);
        }
        
        private void OnGetProjectInfoOperationCompleted(object arg) {
            if ((this.GetProjectInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetProjectInfoCompleted(this, new GetProjectInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// The guid is sent as the string given, with no format check on this side; the int answer
        /// is read from the return element.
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
            // Any fault from the remote FindProject is rethrown here, not when BeginFindProject
            // was called.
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
            if ((this.FindProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.FindProjectCompleted(this, new FindProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Sends sessionId together with a whole ProjectInfo, whose public read/write properties
        /// are serialized as child elements; the int reply is read from the return element.
        /// </summary>
        [SoapDocumentMethodAttribute("#AddNewProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElement("return")]
        public int AddNewProject(int sessionId, ProjectInfo projectInfo) {
            // The ProjectInfo is serialized while this blocking call runs, so edits to the object
            // after it returns are not sent.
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
            if ((this.AddNewProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The typed AddNewProjectCompletedEventArgs receives the raw Results array, and
                // the int reply is its first element.
                this.AddNewProjectCompleted(this, new AddNewProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Same signature and reply shape as GetProjectInfo, but a distinct remote operation with
        /// SOAPAction #LoadProject and its own completion event and cached callback.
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
            // Null when the reply's return element is nil.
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
            if ((this.LoadProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LoadProjectCompleted(this, new LoadProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// No return attributes because the operation is void; the reply carries no value.
        /// </summary>
        [SoapDocumentMethodAttribute("#SaveProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SaveProject(int sessionId, ProjectInfo projectInfo) {
            // The array returned by Invoke is ignored; success is shown only by returning without
            // an exception.
            this.Invoke("SaveProject", new object[] {
                        sessionId,
                        projectInfo});
        }
        
        public System.IAsyncResult BeginSaveProject(int sessionId, ProjectInfo projectInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveProject", new object[] {
                        sessionId,
                        projectInfo}, callback, asyncState);
        }
        
        public void EndSaveProject(System.IAsyncResult asyncResult) {
            // Called only to wait for the call and rethrow any failure, since there is no value to
            // return.
            this.EndInvoke(asyncResult);
        }
        
        public void SaveProjectAsync(int sessionId, ProjectInfo projectInfo) {
            this.SaveProjectAsync(sessionId, projectInfo, null);
        }
        
        /// <summary>
        /// The completion raises SaveProjectCompleted, whose arguments hold only Error, Cancelled
        /// and UserState.
        /// </summary>
        public void SaveProjectAsync(int sessionId, ProjectInfo projectInfo, object userState) {
            if ((this.SaveProjectOperationCompleted == null)) {
                this.SaveProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveProjectOperationCompleted);
            }
            this.InvokeAsync("SaveProject", new object[] {
                        sessionId,
                        projectInfo}, this.SaveProjectOperationCompleted, userState);
        }
        
        private void OnSaveProjectOperationCompleted(object arg) {
            if ((this.SaveProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Void operations have no Results, so the plain AsyncCompletedEventArgs is raised
                // instead of a typed subclass.
                this.SaveProjectCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [SoapDocumentMethodAttribute("#OpenProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void OpenProject(int sessionId, int projectId) {
            // sessionId comes before projectId, matching this method's parameter order as the
            // positional argument array requires.
            this.Invoke("OpenProject", new object[] {
                        sessionId,
                        projectId});
        }
    }
}
