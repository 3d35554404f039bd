/*
 * Gives the proxy blocking calls for database setup, server connection checks, schema upgrade,
 * project deletion, sessions, task creation, license data and the file-storage path. Each call
 * sends one SOAP request through the inherited Invoke. In-parameters go in an object array in
 * signature order, and the reply comes back as an object array. The reply's slot 0 holds the
 * return value, and the later slots hold out parameters in declaration order. The calls share only
 * this protocol instance's URL and settings. The last method turns a finished asynchronous lookup
 * into the typed DBCacheLookupCompleted event.
 */
namespace WelleLiaWebServices {

    // Synchronous methods of the operations that ApplicationServerHelper calls; the files of the
    // proxy declare their callback fields and events only.
    public partial class WelleLiaWebServices {

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDatabaseConnectionString", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("connectionString")]
        public string GetDatabaseConnectionString(out int sqlType) {
            // The request array is empty because sqlType is an out parameter and comes only in the
            // reply. Invoke blocks until the response arrives and turns a SOAP fault into a thrown
            // exception instead of returning.
            object[] results = this.Invoke("GetDatabaseConnectionString", new object[] {});
            // Slot 1 is the first out parameter. It is assigned before the return, as C# requires
            // for an out argument. If slot 1 held null, the unboxing cast to int would throw
            // rather than give zero.
            sqlType = ((int)(results[1]));
            return ((string)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ConfigureDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool ConfigureDatabase(string databaseName, string serverName, string login, string password, bool createNew) {
            // Keep the five values in signature order, because the wrapped literal serializer
            // matches array positions to the method's parameters. Swapping login and password here
            // would send each under the other's element name.
            object[] results = this.Invoke("ConfigureDatabase", new object[] {databaseName, serverName, login, password, createNew});
            return ((bool)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ConfigureOracleDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool ConfigureOracleDatabase(string serverName, string login, string password, bool createNew) {
            // Unlike ConfigureDatabase, no database name is sent, so the request carries four
            // elements: server, login, password and the createNew flag.
            object[] results = this.Invoke("ConfigureOracleDatabase", new object[] {serverName, login, password, createNew});
            return ((bool)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CheckServerConnection", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool CheckServerConnection(string serverName, string login, string password, out string errorMessage) {
            // Only three values are sent; errorMessage, like any out parameter, is filled from the
            // reply and is never part of the request.
            object[] results = this.Invoke("CheckServerConnection", new object[] {serverName, login, password});
            // The message is read from slot 1 whatever the boolean result is, so the caller gets
            // the server's text, possibly null, even on success.
            errorMessage = ((string)(results[1]));
            return ((bool)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CheckOracleServerConnection", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool CheckOracleServerConnection(string serverName, string login, string password, out string errorMessage) {
            // Uses the same layout as CheckServerConnection: three inputs, with the boolean in
            // slot 0 and the message in slot 1.
            object[] results = this.Invoke("CheckOracleServerConnection", new object[] {serverName, login, password});
            errorMessage = ((string)(results[1]));
            return ((bool)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpgradeDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpgradeDatabase(string scriptPath) {
            // The operation returns nothing, so a normal return from Invoke, with no exception, is
            // the caller's only sign that the server accepted the script path.
            object[] results = this.Invoke("UpgradeDatabase", new object[] {scriptPath});
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteProject(int projectId) {
            // A failure on the server reaches the caller only as an exception thrown by Invoke.
            object[] results = this.Invoke("DeleteProject", new object[] {projectId});
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#OpenSession", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int OpenSession() {
            object[] results = this.Invoke("OpenSession", new object[] {});
            return ((int)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseSession", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CloseSession(int sessionId) {
            object[] results = this.Invoke("CloseSession", new object[] {sessionId});
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateTasksForFreeDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CreateTasksForFreeDocuments(int batchId) {
            // Only the batch id is sent; any tasks the server creates are not returned by this
            // call.
            object[] results = this.Invoke("CreateTasksForFreeDocuments", new object[] {batchId});
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetLicenseParameters", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public LicenseInfo GetLicenseParameters() {
            // A null slot passes through as a null result, while a value of another type makes the
            // cast throw InvalidCastException.
            object[] results = this.Invoke("GetLicenseParameters", new object[] {});
            return ((LicenseInfo)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetFileStoragePath", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("path")]
        public string GetFileStoragePath() {
            // The reply element named "path" by the return attribute arrives in slot 0.
            object[] results = this.Invoke("GetFileStoragePath", new object[] {});
            return ((string)(results[0]));
        }

        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetFileStoragePath", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetFileStoragePath(string path) {
            object[] results = this.Invoke("SetFileStoragePath", new object[] {path});
        }
        /// <summary>
        /// Callback for a finished asynchronous DBCacheLookup call; arg carries the outcome and
        /// must be an InvokeCompletedEventArgs, or the cast below throws InvalidCastException.
        /// </summary>
        private void OnDBCacheLookupOperationCompleted(object arg) {
            // With no subscribers the event field is null, and invoking it would throw
            // NullReferenceException, so the completion is dropped.
            if ((this.DBCacheLookupCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Passes the raw reply array, the error, the cancellation flag and the caller's
                // state object on to handlers in typed form.
                this.DBCacheLookupCompleted(this, new DBCacheLookupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
