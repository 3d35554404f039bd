/*
 * Exposes remote SOAP operations on workstation types, roles and per-template database caches as
 * ordinary methods of an HTTP client proxy, with missing-XML-comment warning 1591 turned off until
 * it is restored at the end. Each operation packs its arguments into an object array in parameter
 * order and passes it, with the operation name, to the base class, which sends a document/literal
 * wrapped request and returns the response parts as an object array whose first item is cast back
 * to the return type. Most operations come in three shapes: a blocking call, a Begin/End pair
 * sharing one IAsyncResult, and an event-based Async overload. The event-based path keeps one
 * lazily created callback per operation, which raises that operation's Completed event.
 */
#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System;
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {

        /// <summary>
        /// Event-based add: returns at once, and the outcome arrives later through
        /// AddWorkstationTypeCompleted. userState is handed back in the completion arguments and is
        /// also the key the base class's CancelAsync uses to find this pending call.
        /// </summary>
        public void AddWorkstationTypeAsync(WorkstationTypeInfo type, object userState) {
            // The delegate is built on first use and then kept in the field, so every later async
            // add on this proxy instance reuses the same callback instead of allocating a new one.
            if ((this.AddWorkstationTypeOperationCompleted == null)) {
                this.AddWorkstationTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddWorkstationTypeOperationCompleted);
            }
            // InvokeAsync captures the caller's synchronization context, so the completion method
            // below runs on that context (a UI thread, for example) rather than on a network
            // thread.
            this.InvokeAsync("AddWorkstationType", new object[] {
                        type}, this.AddWorkstationTypeOperationCompleted, userState);
        }
        
        /// <summary>
        /// Bridges the base class's completion callback to the public event; arg is the
        /// InvokeCompletedEventArgs that InvokeAsync builds for this call.
        /// </summary>
        private void OnAddWorkstationTypeOperationCompleted(object arg) {
            // With no subscriber the outcome, including any Error, is dropped without notice,
            // although the remote call has still run on the server.
            if ((this.AddWorkstationTypeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Unlike the void operations further down, this one passes invokeArgs.Results
                // along, so the typed args can expose what the server returned.
                this.AddWorkstationTypeCompleted(this, new AddWorkstationTypeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Document/literal wrapped style: the request body is one element named after the
        /// operation in the urn namespace, with typeId as its child element, and the SOAP action is
        /// the #DeleteWorkstationType fragment.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteWorkstationType", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteWorkstationType(int typeId) {
            // Blocks until the response arrives; a SOAP fault from the server surfaces as a
            // SoapException thrown from this call. The string must equal this method's name,
            // because the base class finds the attribute above by that name.
            this.Invoke("DeleteWorkstationType", new object[] {
                        typeId});
        }
        
        /// <summary>
        /// Starts the same request without blocking; callback fires when it ends, and asyncState
        /// comes back on the returned IAsyncResult.
        /// </summary>
        public System.IAsyncResult BeginDeleteWorkstationType(int typeId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("DeleteWorkstationType", new object[] {
                        typeId}, callback, asyncState);
        }
        
        /// <summary>
        /// Must be given the IAsyncResult returned by BeginDeleteWorkstationType; it waits if the
        /// call is still running and rethrows any failure it met.
        /// </summary>
        public void EndDeleteWorkstationType(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <summary>
        /// Shorthand with no userState, so the completion args report a null UserState.
        /// </summary>
        public void DeleteWorkstationTypeAsync(int typeId) {
            this.DeleteWorkstationTypeAsync(typeId, null);
        }
        
        public void DeleteWorkstationTypeAsync(int typeId, object userState) {
            // Same lazy, once-per-instance creation of the completion callback as for the add
            // operation.
            if ((this.DeleteWorkstationTypeOperationCompleted == null)) {
                this.DeleteWorkstationTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteWorkstationTypeOperationCompleted);
            }
            this.InvokeAsync("DeleteWorkstationType", new object[] {
                        typeId}, this.DeleteWorkstationTypeOperationCompleted, userState);
        }
        
        private void OnDeleteWorkstationTypeOperationCompleted(object arg) {
            if ((this.DeleteWorkstationTypeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A void operation has no Results to hand on, so plain AsyncCompletedEventArgs is
                // enough; handlers should check Error before treating the delete as done.
                this.DeleteWorkstationTypeCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The whole WorkstationTypeInfo object is sent as the single wrapped parameter, serialized
        /// by XmlSerializer from its public fields and properties.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateWorkstationType", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateWorkstationType(WorkstationTypeInfo type) {
            // Nothing is returned, so success is signalled only by this call returning without an
            // exception.
            this.Invoke("UpdateWorkstationType", new object[] {
                        type});
        }
        
        /// <summary>
        /// Begin form of the update; the request goes out now and EndUpdateWorkstationType collects
        /// the outcome.
        /// </summary>
        public System.IAsyncResult BeginUpdateWorkstationType(WorkstationTypeInfo type, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UpdateWorkstationType", new object[] {
                        type}, callback, asyncState);
        }
        
        /// <summary>
        /// Throws here, not at Begin, if the server answered with a fault or the transport failed.
        /// </summary>
        public void EndUpdateWorkstationType(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void UpdateWorkstationTypeAsync(WorkstationTypeInfo type) {
            this.UpdateWorkstationTypeAsync(type, null);
        }
        
        public void UpdateWorkstationTypeAsync(WorkstationTypeInfo type, object userState) {
            // The callback field is created only when it is still null, then reused by every
            // update on this proxy.
            if ((this.UpdateWorkstationTypeOperationCompleted == null)) {
                this.UpdateWorkstationTypeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateWorkstationTypeOperationCompleted);
            }
            this.InvokeAsync("UpdateWorkstationType", new object[] {
                        type}, this.UpdateWorkstationTypeOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises UpdateWorkstationTypeCompleted on the captured context; skipped entirely when no
        /// handler is attached.
        /// </summary>
        private void OnUpdateWorkstationTypeOperationCompleted(object arg) {
            if ((this.UpdateWorkstationTypeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UpdateWorkstationTypeCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The reply array is wrapped in a roles element with role items; IsNullable on the wrapper
        /// lets the server send a nil roles element, which arrives here as a null array rather than
        /// an empty one, so callers should test for both.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRoles", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute("role", IsNullable=false)]
        public RoleInfo[] GetRoles(int projectId) {
            // projectId is the only request child, so the array has exactly one entry.
            object[] results = this.Invoke("GetRoles", new object[] {
                        projectId});
            // results holds the return value first, followed by any out values; with none here,
            // index 0 is the only entry. Example: a reply holding two role elements yields a
            // RoleInfo array of length 2.
            return ((RoleInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetRoles(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetRoles", new object[] {
                        projectId}, callback, asyncState);
        }
        
        /// <summary>
        /// Same cast as the blocking call, applied only after EndInvoke has rethrown any failure.
        /// </summary>
        public RoleInfo[] EndGetRoles(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((RoleInfo[])(results[0]));
        }
        
        public void GetRolesAsync(int projectId) {
            // Forwards with a null userState to the full overload below.
            this.GetRolesAsync(projectId, null);
        }
        
        public void GetRolesAsync(int projectId, object userState) {
            // Lazily builds the GetRoles completion callback once per proxy instance.
            if ((this.GetRolesOperationCompleted == null)) {
                this.GetRolesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetRolesOperationCompleted);
            }
            this.InvokeAsync("GetRoles", new object[] {
                        projectId}, this.GetRolesOperationCompleted, userState);
        }
        
        private void OnGetRolesOperationCompleted(object arg) {
            if ((this.GetRolesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results is forwarded so the typed args can expose the RoleInfo array to the
                // handler.
                this.GetRolesCompleted(this, new GetRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Both inputs become child elements in the order given; roles is sent inside a wrapper
        /// named from the parameter with role items, a null array is written as nil, and because
        /// items are not nullable a null entry inside the array is omitted.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveRoles", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveRoles(int projectId, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute("role", IsNullable=false)] RoleInfo[] roles) {
            // Index 0 is projectId and index 1 is roles; the order must follow the method's
            // parameters, since the base class matches values to parameters by position.
            this.Invoke("SaveRoles", new object[] {
                        projectId,
                        roles});
        }
        
        /// <summary>
        /// Begin form of the save; the same two values in the same order.
        /// </summary>
        public System.IAsyncResult BeginSaveRoles(int projectId, RoleInfo[] roles, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveRoles", new object[] {
                        projectId,
                        roles}, callback, asyncState);
        }
        
        /// <summary>
        /// Collects the outcome of BeginSaveRoles and rethrows any failure; there is no value to
        /// return.
        /// </summary>
        public void EndSaveRoles(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveRolesAsync(int projectId, RoleInfo[] roles) {
            this.SaveRolesAsync(projectId, roles, null);
        }
        
        public void SaveRolesAsync(int projectId, RoleInfo[] roles, object userState) {
            // Lazily builds the SaveRoles completion callback once per proxy instance.
            if ((this.SaveRolesOperationCompleted == null)) {
                this.SaveRolesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveRolesOperationCompleted);
            }
            this.InvokeAsync("SaveRoles", new object[] {
                        projectId,
                        roles}, this.SaveRolesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises SaveRolesCompleted with Error, Cancelled and UserState only, as the operation
        /// returns nothing.
        /// </summary>
        private void OnSaveRolesOperationCompleted(object arg) {
            if ((this.SaveRolesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SaveRolesCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The returned int travels as an element named return.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddRole", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddRole(RoleInfo role) {
            // A single RoleInfo is serialized as the one wrapped parameter.
            object[] results = this.Invoke("AddRole", new object[] {
                        role});
            // Unboxes the returned integer; for example a reply whose return element holds 42
            // gives 42 here.
            return ((int)(results[0]));
        }
        
        public System.IAsyncResult BeginAddRole(RoleInfo role, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddRole", new object[] {
                        role}, callback, asyncState);
        }
        
        /// <summary>
        /// EndInvoke rethrows any failure before the unboxing, so a failed call never yields a
        /// number.
        /// </summary>
        public int EndAddRole(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        public void AddRoleAsync(RoleInfo role) {
            this.AddRoleAsync(role, null);
        }
        
        public void AddRoleAsync(RoleInfo role, object userState) {
            // Lazily builds the AddRole completion callback once per proxy instance.
            if ((this.AddRoleOperationCompleted == null)) {
                this.AddRoleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddRoleOperationCompleted);
            }
            this.InvokeAsync("AddRole", new object[] {
                        role}, this.AddRoleOperationCompleted, userState);
        }
        
        private void OnAddRoleOperationCompleted(object arg) {
            if ((this.AddRoleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Passes Results so the handler can read the integer the server returned.
                this.AddRoleCompleted(this, new AddRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteRole", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteRole(int roleId) {
            // roleId is the only request child; success is signalled by returning without an
            // exception.
            this.Invoke("DeleteRole", new object[] {
                        roleId});
        }
        
        public System.IAsyncResult BeginDeleteRole(int roleId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("DeleteRole", new object[] {
                        roleId}, callback, asyncState);
        }
        
        /// <summary>
        /// Must receive the IAsyncResult from BeginDeleteRole.
        /// </summary>
        public void EndDeleteRole(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void DeleteRoleAsync(int roleId) {
            this.DeleteRoleAsync(roleId, null);
        }
        
        public void DeleteRoleAsync(int roleId, object userState) {
            // Lazily builds the DeleteRole completion callback once per proxy instance.
            if ((this.DeleteRoleOperationCompleted == null)) {
                this.DeleteRoleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteRoleOperationCompleted);
            }
            this.InvokeAsync("DeleteRole", new object[] {
                        roleId}, this.DeleteRoleOperationCompleted, userState);
        }
        
        private void OnDeleteRoleOperationCompleted(object arg) {
            if ((this.DeleteRoleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // No Results for a void operation, so plain AsyncCompletedEventArgs is raised.
                this.DeleteRoleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateRole", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateRole(RoleInfo role) {
            // Sends the whole RoleInfo object; nothing comes back.
            this.Invoke("UpdateRole", new object[] {
                        role});
        }
        
        public System.IAsyncResult BeginUpdateRole(RoleInfo role, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UpdateRole", new object[] {
                        role}, callback, asyncState);
        }
        
        /// <summary>
        /// Collects the outcome of BeginUpdateRole and rethrows any failure.
        /// </summary>
        public void EndUpdateRole(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void UpdateRoleAsync(RoleInfo role) {
            this.UpdateRoleAsync(role, null);
        }
        
        public void UpdateRoleAsync(RoleInfo role, object userState) {
            // Lazily builds the UpdateRole completion callback once per proxy instance.
            if ((this.UpdateRoleOperationCompleted == null)) {
                this.UpdateRoleOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateRoleOperationCompleted);
            }
            this.InvokeAsync("UpdateRole", new object[] {
                        role}, this.UpdateRoleOperationCompleted, userState);
        }
        
        private void OnUpdateRoleOperationCompleted(object arg) {
            if ((this.UpdateRoleCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Raises UpdateRoleCompleted only when a handler is attached; the Error is lost
                // otherwise.
                this.UpdateRoleCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }

        /// <summary>
        /// Caches are addressed by three integers (project, template, template version); the reply
        /// is a nillable dbCaches array whose items use the item type's default element name and
        /// are never nil.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDBCaches", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("dbCaches", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public DBCacheInfo[] GetDBCaches(int projectId, int templateId, int templateVersion) {
            // Index order 0 projectId, 1 templateId, 2 templateVersion; two adjacent ints swapped
            // would still serialize and would silently address a different template.
            object[] results = this.Invoke("GetDBCaches", new object[] {
                        projectId,
                        templateId,
                        templateVersion});
            // A nil dbCaches element comes back as a null array, not an empty one.
            return ((DBCacheInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetDBCaches(int projectId, int templateId, int templateVersion, System.AsyncCallback callback, object asyncState) {
            // Same three values, same order, for the Begin form.
            return this.BeginInvoke("GetDBCaches", new object[] {
                        projectId,
                        templateId,
                        templateVersion}, callback, asyncState);
        }
        
        public DBCacheInfo[] EndGetDBCaches(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // EndInvoke rethrows any failure before the cast.
            return ((DBCacheInfo[])(results[0]));
        }
        
        public void GetDBCachesAsync(int projectId, int templateId, int templateVersion) {
            this.GetDBCachesAsync(projectId, templateId, templateVersion, null);
        }
        
        public void GetDBCachesAsync(int projectId, int templateId, int templateVersion, object userState) {
            // Lazily builds the GetDBCaches completion callback once per proxy instance.
            if ((this.GetDBCachesOperationCompleted == null)) {
                this.GetDBCachesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDBCachesOperationCompleted);
            }
            this.InvokeAsync("GetDBCaches", new object[] {
                        projectId,
                        templateId,
                        templateVersion}, this.GetDBCachesOperationCompleted, userState);
        }
        
        private void OnGetDBCachesOperationCompleted(object arg) {
            if ((this.GetDBCachesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Forwards Results so the handler can read the DBCacheInfo array.
                this.GetDBCachesCompleted(this, new GetDBCachesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Saving takes the same three-integer address plus the DBCacheInfo object to store under
        /// it.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveDBCache", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveDBCache(int projectId, int templateId, int templateVersion, DBCacheInfo dbCache) {
            // Four entries, in the method's parameter order, with dbCache last.
            this.Invoke("SaveDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        dbCache});
        }
        
        public System.IAsyncResult BeginSaveDBCache(int projectId, int templateId, int templateVersion, DBCacheInfo dbCache, System.AsyncCallback callback, object asyncState) {
            // Begin form; callback and asyncState follow the four request values.
            return this.BeginInvoke("SaveDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        dbCache}, callback, asyncState);
        }
        
        public void EndSaveDBCache(System.IAsyncResult asyncResult) {
            // Collects the outcome of BeginSaveDBCache and rethrows any failure.
            this.EndInvoke(asyncResult);
        }
        
        public void SaveDBCacheAsync(int projectId, int templateId, int templateVersion, DBCacheInfo dbCache) {
            this.SaveDBCacheAsync(projectId, templateId, templateVersion, dbCache, null);
        }
        
        public void SaveDBCacheAsync(int projectId, int templateId, int templateVersion, DBCacheInfo dbCache, object userState) {
            // Lazily builds the SaveDBCache completion callback once per proxy instance.
            if ((this.SaveDBCacheOperationCompleted == null)) {
                this.SaveDBCacheOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveDBCacheOperationCompleted);
            }
            this.InvokeAsync("SaveDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        dbCache}, this.SaveDBCacheOperationCompleted, userState);
        }
        
        private void OnSaveDBCacheOperationCompleted(object arg) {
            if ((this.SaveDBCacheCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Void operation, so only Error, Cancelled and UserState reach the handler.
                this.SaveDBCacheCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Deleting names the cache by a string within the three-integer address instead of sending
        /// a DBCacheInfo object.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteDBCache", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteDBCache(int projectId, int templateId, int templateVersion, string cacheName) {
            // cacheName is the fourth entry; a null string is passed through to the serializer as
            // given.
            this.Invoke("DeleteDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName});
        }
        
        public System.IAsyncResult BeginDeleteDBCache(int projectId, int templateId, int templateVersion, string cacheName, System.AsyncCallback callback, object asyncState) {
            // Begin form with the same four values in the same order.
            return this.BeginInvoke("DeleteDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName}, callback, asyncState);
        }
        
        public void EndDeleteDBCache(System.IAsyncResult asyncResult) {
            // Collects the outcome of BeginDeleteDBCache and rethrows any failure.
            this.EndInvoke(asyncResult);
        }
        
        public void DeleteDBCacheAsync(int projectId, int templateId, int templateVersion, string cacheName) {
            this.DeleteDBCacheAsync(projectId, templateId, templateVersion, cacheName, null);
        }
        
        public void DeleteDBCacheAsync(int projectId, int templateId, int templateVersion, string cacheName, object userState) {
            // Lazily builds the DeleteDBCache completion callback once per proxy instance.
            if ((this.DeleteDBCacheOperationCompleted == null)) {
                this.DeleteDBCacheOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteDBCacheOperationCompleted);
            }
            this.InvokeAsync("DeleteDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName}, this.DeleteDBCacheOperationCompleted, userState);
        }
        
        private void OnDeleteDBCacheOperationCompleted(object arg) {
            if ((this.DeleteDBCacheCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Raises DeleteDBCacheCompleted without Results, as the call returns nothing.
                this.DeleteDBCacheCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Same address and name as the delete, but an integer comes back in an element named
        /// return.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RebuildDBCache", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int RebuildDBCache(int projectId, int templateId, int templateVersion, string cacheName) {
            // Four request values, ordered as the method's parameters.
            object[] results = this.Invoke("RebuildDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName});
            // Unboxes the returned integer; the number's meaning is defined by the server.
            return ((int)(results[0]));
        }
        
        public System.IAsyncResult BeginRebuildDBCache(int projectId, int templateId, int templateVersion, string cacheName, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("RebuildDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName}, callback, asyncState);
        }
        
        public int EndRebuildDBCache(System.IAsyncResult asyncResult) {
            // EndInvoke rethrows any failure before the unboxing.
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        public void RebuildDBCacheAsync(int projectId, int templateId, int templateVersion, string cacheName) {
            this.RebuildDBCacheAsync(projectId, templateId, templateVersion, cacheName, null);
        }
        
        public void RebuildDBCacheAsync(int projectId, int templateId, int templateVersion, string cacheName, object userState) {
            // Lazily builds the RebuildDBCache completion callback once per proxy instance.
            if ((this.RebuildDBCacheOperationCompleted == null)) {
                this.RebuildDBCacheOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRebuildDBCacheOperationCompleted);
            }
            this.InvokeAsync("RebuildDBCache", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName}, this.RebuildDBCacheOperationCompleted, userState);
        }
        
        private void OnRebuildDBCacheOperationCompleted(object arg) {
            if ((this.RebuildDBCacheCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Forwards Results so the handler can read the returned integer.
                this.RebuildDBCacheCompleted(this, new RebuildDBCacheCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The reply array is wrapped in an element named return, items are never nil, and each
        /// SearchPair in the request is sent as a non-nullable item, so null entries in searchPairs
        /// are omitted.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DBCacheLookup", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", 
            Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("return")]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public SearchResultRow[] DBCacheLookup(int projectId, int templateId, int templateVersion, string cacheName, [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] SearchPair[] searchPairs, string editableFieldName, int editableFieldCursorPos) {
            // Seven entries whose positions must match the parameters: 0 projectId, 1 templateId,
            // 2 templateVersion, 3 cacheName, 4 searchPairs, 5 editableFieldName, 6
            // editableFieldCursorPos. For example project 1, template 2, version 3 and cursor
            // position 4 put those ints at indexes 0, 1, 2 and 6.
            object[] results = this.Invoke("DBCacheLookup", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        searchPairs,
                        editableFieldName,
                        editableFieldCursorPos});
            // Casts the first response part to the row array; the wrapper is not declared nillable
            // here, unlike roles and dbCaches.
            return ((SearchResultRow[])(results[0]));
        }
        
        public System.IAsyncResult BeginDBCacheLookup(int projectId, int templateId, int templateVersion, string cacheName, SearchPair[] searchPairs, string editableFieldName, int editableFieldCursorPos, System.AsyncCallback callback, object asyncState) {
            // Begin form of the lookup; the same seven values in the same order, then callback and
            // asyncState.
            return this.BeginInvoke("DBCacheLookup", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        searchPairs,
                        editableFieldName,
                        editableFieldCursorPos}, callback, asyncState);
        }
        
        public SearchResultRow[] EndDBCacheLookup(System.IAsyncResult asyncResult) {
            // Waits for the lookup begun by BeginDBCacheLookup and rethrows any failure before the
            // cast.
            object[] results = this.EndInvoke(asyncResult);
            return ((SearchResultRow[])(results[0]));
        }
        
        public void DBCacheLookupAsync(int projectId, int templateId, int templateVersion, string cacheName, SearchPair[] searchPairs, string editableFieldName, int editableFieldCursorPos) {
            // Forwards with a null userState to the full overload below.
            this.DBCacheLookupAsync(projectId, templateId, templateVersion, cacheName, searchPairs, editableFieldName, editableFieldCursorPos, null);
        }
        
        public void DBCacheLookupAsync(int projectId, int templateId, int templateVersion, string cacheName, SearchPair[] searchPairs, string editableFieldName, int editableFieldCursorPos, object userState) {
            // Lazily builds the lookup completion callback once, from
            // OnDBCacheLookupOperationCompleted, and reuses it for each later lookup on this
            // proxy.
            if ((this.DBCacheLookupOperationCompleted == null)) {
                this.DBCacheLookupOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDBCacheLookupOperationCompleted);
            }
            // Completion is routed through that stored callback on the caller's captured context,
            // with userState handed back to identify which lookup finished.
            this.InvokeAsync("DBCacheLookup", new object[] {
                        projectId,
                        templateId,
                        templateVersion,
                        cacheName,
                        searchPairs,
                        editableFieldName,
                        editableFieldCursorPos}, this.DBCacheLookupOperationCompleted, userState);
        }
    }
}

#pragma warning restore 1591
