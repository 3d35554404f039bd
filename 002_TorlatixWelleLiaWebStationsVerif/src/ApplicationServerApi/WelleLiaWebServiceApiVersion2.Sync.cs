// Synchronous calls of the operations that ApplicationServerWrapper uses and the first commit's
// proxy lacks (same wire form as the system's other web-reference proxy of this service).
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {

    public partial class WelleLiaWebServiceApiVersion2 {

        /// <summary>
        /// The action "#IsSessionExists" is sent as the SOAPAction header. Under wrapped
        /// document/literal style, the arguments are written as child elements of one element named
        /// after the operation, in the request namespace, and the reply is read from the matching
        /// element in the response namespace. Every method below repeats this attribute with only
        /// the operation name changed, so a new method must copy the same pattern to keep the same
        /// wire form.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#IsSessionExists", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool IsSessionExists(int sessionId) {
            // Invoke looks up the serialization metadata of the method by the name passed here, so
            // the string must equal the C# method name. It writes the array items in parameter
            // order, blocks until the HTTP reply arrives, and returns the deserialized reply
            // parts. A SOAP fault or a transport failure is thrown as an exception rather than
            // returned.
            object[] results = this.Invoke("IsSessionExists", new object[] {sessionId});
            // Element 0 holds the value read from the reply element named "return", as the
            // attribute above sets; the cast unboxes it, so anything other than a bool there makes
            // this line throw.
            return ((bool)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateRequest", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int CreateRequest(ServerRequest request) {
            // The whole ServerRequest object is serialized by XmlSerializer as the single child of
            // the request element, and the new int comes back at index 0.
            object[] results = this.Invoke("CreateRequest", new object[] {request});
            return ((int)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRequestStatus", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int GetRequestStatus(int requestId) {
            // Each method that returns a value gets it from index 0 in the same way, so the cast
            // type must match the declared return type or the call throws after the server has
            // already done its work.
            object[] results = this.Invoke("GetRequestStatus", new object[] {requestId});
            return ((int)(results[0]));
        }

        /// <summary>
        /// There is no return attribute because the operation returns nothing, but the call still
        /// waits for the reply, so a fault from the service still surfaces as an exception.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteRequest", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteRequest(int requestId, int sessionId) {
            // Invoke pairs array items with parameters by position, not by name. requestId must
            // stay first and sessionId second, or the server receives the two values under each
            // other's element names.
            object[] results = this.Invoke("DeleteRequest", new object[] {requestId, sessionId});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddUserIfNotExist", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("userId")]
        public int AddUserIfNotExist() {
            // The empty array sends an empty wrapper element. The reply's int is read from the
            // element named "userId", which the attribute above sets in place of "return".
            object[] results = this.Invoke("AddUserIfNotExist", new object[] {});
            return ((int)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUser", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool GetUser(int userId, out User user) {
            // Only userId goes out, because an out parameter is not sent in the request.
            object[] results = this.Invoke("GetUser", new object[] {userId});
            // With an out parameter, Invoke returns the return value at index 0 and the out values
            // after it in declaration order, so index 1 holds the User. It is assigned before the
            // bool is read, so the caller gets whatever the reply carried whether the bool is true
            // or false.
            user = ((User)(results[1]));
            return ((bool)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetSettingValue", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public string GetSettingValue(int userId, int projectId, int batchTypeId, string settingName) {
            // The setting is addressed by all four values together. As with every call here, the
            // three ints are told apart on the wire only by element name, so swapping two of them
            // at a call site compiles and sends the wrong values.
            object[] results = this.Invoke("GetSettingValue", new object[] {userId, projectId, batchTypeId, settingName});
            return ((string)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetSettingValue", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            // The value to store travels as the fifth child element, after the same four
            // addressing values that GetSettingValue takes in the same order.
            object[] results = this.Invoke("SetSettingValue", new object[] {userId, projectId, batchTypeId, settingName, settingValue});
        }

        /// <summary>
        /// XmlArrayAttribute names the wrapper "queueInfo", and IsNullable=true lets a nil wrapper
        /// deserialize to null. IsNullable=false on the items means no item is written as nil.
        /// Callers must handle a null array as well as an empty one.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableQueues", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("queueInfo", IsNullable=true)]
        public Queue[] GetAvailableQueues(int sessionId, int projectId) {
            object[] results = this.Invoke("GetAvailableQueues", new object[] {sessionId, projectId});
            return ((Queue[])(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasksExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TaskListExt GetAvailableTasksExt(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            // onlyPrivateBatches is written as a boolean element after the three ints; the reply
            // is a single TaskListExt object, not an array.
            object[] results = this.Invoke("GetAvailableTasksExt", new object[] {sessionId, projectId, processingStage, onlyPrivateBatches});
            return ((TaskListExt)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskInfoExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TaskExt GetTaskInfoExt(int taskId) {
            object[] results = this.Invoke("GetTaskInfoExt", new object[] {taskId});
            return ((TaskExt)(results[0]));
        }

        /// <summary>
        /// XmlArrayItemAttribute("DocId") names each entry of the docIds wrapper. For example,
        /// docIds {7, 9} goes out as two DocId elements holding 7 and 9.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CreateTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int CreateTask(int sessionId, int stageExternalId, int priority, string comment, int userId, [System.Xml.Serialization.XmlArrayItemAttribute("DocId", IsNullable=false)] int[] docIds, bool setAsCurrentTask) {
            // All seven arguments go out in declaration order, and setAsCurrentTask is last; the
            // int returned at index 0 is the result of the create call.
            object[] results = this.Invoke("CreateTask", new object[] {sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask});
            return ((int)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public Batch GetBatch(int batchId) {
            object[] results = this.Invoke("GetBatch", new object[] {batchId});
            return ((Batch)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateBatch(int sessionId, Batch batch) {
            // The whole Batch object is serialized as the second child element, after sessionId.
            // The returned results are not used.
            object[] results = this.Invoke("UpdateBatch", new object[] {sessionId, batch});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool DeleteBatch(int sessionId, int batchId) {
            // Unlike the void operations, the outcome comes back as a bool at index 0, so callers
            // have to check it; a fault is still thrown rather than reported through the bool.
            object[] results = this.Invoke("DeleteBatch", new object[] {sessionId, batchId});
            return ((bool)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public DetailedBatch GetDetailedBatch(int batchId) {
            // GetDetailedBatch and GetDetailedBatch2 are separate operations with their own
            // SOAPActions and result types; neither proxy method calls the other.
            object[] results = this.Invoke("GetDetailedBatch", new object[] {batchId});
            return ((DetailedBatch)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatch2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public DetailedBatch2 GetDetailedBatch2(int batchId) {
            object[] results = this.Invoke("GetDetailedBatch2", new object[] {batchId});
            return ((DetailedBatch2)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDetailedBatches2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("detailedBatches", IsNullable=true)]
        public DetailedBatch2[] GetDetailedBatches2(int projectId, int userId, bool onlyPrivateBatches) {
            // The reply array is wrapped in "detailedBatches". As with queueInfo, a nil wrapper
            // becomes null rather than an empty array.
            object[] results = this.Invoke("GetDetailedBatches2", new object[] {projectId, userId, onlyPrivateBatches});
            return ((DetailedBatch2[])(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocuments2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("documents", IsNullable=true)]
        public Document2[] GetDocuments2(int batchId) {
            // The documents of one batch come back in a "documents" wrapper that may be nil, so
            // null is a possible result here too.
            object[] results = this.Invoke("GetDocuments2", new object[] {batchId});
            return ((Document2[])(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetDocument2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public Document2 GetDocument2(int batchId, int documentId) {
            // The single-document call needs both batchId and documentId, in that order, where
            // GetDocuments2 takes only the batch.
            object[] results = this.Invoke("GetDocument2", new object[] {batchId, documentId});
            return ((Document2)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteDocument", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool DeleteDocument(int sessionId, int batchId, int documentId) {
            // Like DeleteBatch, it reports its outcome as a bool at index 0 rather than through an
            // exception.
            object[] results = this.Invoke("DeleteDocument", new object[] {sessionId, batchId, documentId});
            return ((bool)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetDocumentProperties", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetDocumentProperties(int sessionId, int batchId, int documentId, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] RegistrationProperty[] properties) {
            // Because the parameter's XmlArrayAttribute has IsNullable=true, a null properties
            // array is written as a nil element instead of being left out. The reply holds
            // nothing, so the results are not kept.
            this.Invoke("SetDocumentProperties", new object[] {sessionId, batchId, documentId, properties});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAttachmentNames", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("fileNames", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public string[] GetAttachmentNames(int type, int objectId, int batchId, int projectId) {
            // The attributes above list XmlArray before XmlArrayItem, in the reverse of the other
            // array methods; attribute order has no effect, so the reply is read the same way into
            // a nullable "fileNames" array.
            object[] results = this.Invoke("GetAttachmentNames", new object[] {type, objectId, batchId, projectId});
            return ((string[])(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public File LoadAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            object[] results = this.Invoke("LoadAttachment", new object[] {sessionId, type, objectId, batchId, projectId, fileName});
            // File here is a serializable type of this namespace, not System.IO.File, because a
            // static class cannot be a return type; the attachment is read from the reply's
            // "return" element.
            return ((File)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, File file) {
            // The attachment is sent as a whole File object in the last position, after the same
            // five identifying values that LoadAttachment and RemoveAttachment take.
            object[] results = this.Invoke("SaveAttachment", new object[] {sessionId, type, objectId, batchId, projectId, file});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RemoveAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            // Removal names the attachment by fileName, the same key LoadAttachment uses, rather
            // than by a File object.
            object[] results = this.Invoke("RemoveAttachment", new object[] {sessionId, type, objectId, batchId, projectId, fileName});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableUsers", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public UserList GetAvailableUsers(int projectId, int batchTypeId, int stageExternalId) {
            object[] results = this.Invoke("GetAvailableUsers", new object[] {projectId, batchTypeId, stageExternalId});
            // The users come back as one UserList object, not as a nullable array like the queue
            // and batch lists.
            return ((UserList)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchType", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public BatchType GetBatchType(int batchTypeId) {
            object[] results = this.Invoke("GetBatchType", new object[] {batchTypeId});
            // GetBatchType returns one object for a batchTypeId, while GetBatchTypes returns every
            // type of a project in a nullable "batchTypes" array.
            return ((BatchType)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypes", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batchTypes", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchType[] GetBatchTypes(int projectId) {
            object[] results = this.Invoke("GetBatchTypes", new object[] {projectId});
            return ((BatchType[])(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskDocuments", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TaskDocumentList GetTaskDocuments(int taskId) {
            object[] results = this.Invoke("GetTaskDocuments", new object[] {taskId});
            // The task's documents arrive as a single TaskDocumentList, keyed by taskId alone with
            // no session argument.
            return ((TaskDocumentList)(results[0]));
        }



        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ProcessBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void ProcessBatch(int sessionId, int batchId) {
            // No value comes back; success is shown only by the call returning without an
            // exception.
            object[] results = this.Invoke("ProcessBatch", new object[] {sessionId, batchId});
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetPostponedTasks", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TaskList GetPostponedTasks(int sessionId, int projectId, int processingStage) {
            // The reply is a TaskList, not the TaskListExt that GetAvailableTasksExt returns, so
            // the two results cannot be treated alike without conversion.
            object[] results = this.Invoke("GetPostponedTasks", new object[] {sessionId, projectId, processingStage});
            return ((TaskList)(results[0]));
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewBatchExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddNewBatchExt(int sessionId, int projectId, Batch batch, int ownerId) {
            // The Batch object is serialized between projectId and ownerId, and the int at index 0
            // is returned to the caller.
            object[] results = this.Invoke("AddNewBatchExt", new object[] {sessionId, projectId, batch, ownerId});
            return ((int)(results[0]));
        }

        // The definition XML of a batch type, which BatchTypeXmlParser reads.
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchTypeXml", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public string GetBatchTypeXml(int projectId, int batchTypeId) {
            object[] results = this.Invoke("GetBatchTypeXml", new object[] {projectId, batchTypeId});
            // The XML arrives as an escaped string inside the reply element, not as a node tree,
            // so it has to be parsed on its own after this call returns.
            return ((string)(results[0]));
        }

        /// <summary>
        /// This is the one asynchronous operation in this part of the class. It returns at once,
        /// and the outcome arrives later through the OpenProjectCompleted event. userState is
        /// handed back unchanged in the event args, so a caller can tell overlapping calls apart.
        /// </summary>
        public void OpenProjectAsync(int sessionId, string projectNameOrGuid, object userState) {
            // The callback delegate is created on the first call and cached in the field, so later
            // calls reuse the same delegate instead of allocating a new one each time.
            if ((this.OpenProjectOperationCompleted == null)) {
                this.OpenProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpenProjectOperationCompleted);
            }
            // InvokeAsync captures the current synchronization context through
            // AsyncOperationManager and posts the completion callback to it. In a UI or ASP.NET
            // context, the handler therefore runs on that context rather than on an arbitrary
            // thread.
            this.InvokeAsync("OpenProject", new object[] {sessionId, projectNameOrGuid}, this.OpenProjectOperationCompleted, userState);
        }

        /// <summary>
        /// This runs when the reply, a fault or a cancellation is in, and it receives the proxy's
        /// InvokeCompletedEventArgs as a plain object.
        /// </summary>
        private void OnOpenProjectOperationCompleted(object arg) {
            // If no handler is subscribed when the reply arrives, the result and any error are
            // dropped without notice, and a handler added later does not see them.
            if ((this.OpenProjectCompleted != null)) {
                // The cast cannot be avoided, because SendOrPostCallback hands over an object; the
                // args hold the reply array, the error, the cancel flag and the user state.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The four parts are passed into the typed OpenProjectCompletedEventArgs, so
                // handlers see the outcome with this proxy as sender, without casting.
                this.OpenProjectCompleted(this, new OpenProjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
