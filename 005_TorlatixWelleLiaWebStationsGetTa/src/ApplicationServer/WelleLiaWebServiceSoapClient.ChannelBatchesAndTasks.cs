/*
 * Gives the client's private channel its asynchronous Begin/End method pairs for the
 * WelleLiaWebServiceSoap contract. The operations are named for projects, batches, documents,
 * pages, custom files, attachments, logging, tasks and tickets. Each Begin method copies its
 * arguments, if it has any, into an object array in parameter order. It passes that array and the
 * operation name to ChannelBase.BeginInvoke, which starts the call and returns an IAsyncResult
 * carrying the caller's asyncState. The matching End method passes the same name and that
 * IAsyncResult to EndInvoke, which finishes the call and returns the reply as an object cast to
 * the declared type. Nothing is stored here between calls, so the operation name string and the
 * IAsyncResult are the only links between a Begin and its End.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.ServiceModel;

    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        private partial class WelleLiaWebServiceSoapClientChannel : ClientBase<WelleLiaWebServiceSoap>.ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
            /// <summary>
            /// Starts CloseProject and returns at once with the IAsyncResult that EndCloseProject
            /// needs later. The callback, if one is given, runs when the call has finished.
            /// asyncState comes back unchanged as the result's AsyncState, so one callback can tell
            /// its calls apart.
            /// </summary>
            public System.IAsyncResult BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
                // The array length has to equal the number of operation parameters, two here,
                // because BeginInvoke matches elements to parameters by position and not by name.
                object[] _args = new object[2];
                // Slot 0 must hold sessionId and slot 1 projectId. Both are ints, so if they were
                // swapped the code would still compile and the service would get each value as the
                // other parameter. The cast does not change the value; it only boxes the int into
                // the object array.
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(projectId));
                // The operation name passed to BeginInvoke must match the operation's name in the
                // WelleLiaWebServiceSoap contract exactly. The channel uses it to find the message
                // description, so a misspelt name fails here rather than when the call is built.
                System.IAsyncResult _result = base.BeginInvoke("CloseProject", _args, callback, asyncState);
                // The caller must keep this IAsyncResult and pass it to EndCloseProject, because
                // it is the only handle to this call.
                return _result;
            }

            /// <summary>
            /// Even though CloseProject returns nothing, calling this still matters. EndInvoke
            /// finishes the call and throws any fault or communication error that arose. If End is
            /// never called, those errors are never seen.
            /// </summary>
            public void EndCloseProject(System.IAsyncResult result) {
                // EndInvoke fills this array with any out or ref values the operation returns. It
                // is empty because this operation has none, and the same holds for every End
                // method here.
                object[] _args = new object[0];
                // The name must match the one given to BeginInvoke in BeginCloseProject, and
                // result must be the IAsyncResult from that call, not one from a different
                // operation.
                base.EndInvoke("CloseProject", _args, result);
            }
            
            /// <summary>
            /// Unlike CloseProject, GetBatchTypes sends only projectId and no sessionId, so the
            /// array has one slot.
            /// </summary>
            public System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(projectId));
                System.IAsyncResult _result = base.BeginInvoke("GetBatchTypes", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.batchTypes EndGetBatchTypes(System.IAsyncResult result) {
                object[] _args = new object[0];
                // EndInvoke returns a plain object. If the reply is null, the cast passes it
                // through as null. If the reply is some other type, the cast throws
                // InvalidCastException.
                GetTask.ApplicationServer.batchTypes _result = ((GetTask.ApplicationServer.batchTypes)(base.EndInvoke("GetBatchTypes", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// For operations that take a request object, the whole AddNewBatchRequest goes as the
            /// single argument, and its members carry the values. Changing what is sent means
            /// changing the request type, not this array.
            /// </summary>
            public System.IAsyncResult BeginAddNewBatch(AddNewBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                // The cast only states the static type; the reference put into the array is the
                // caller's own object.
                _args[0] = ((AddNewBatchRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewBatch", _args, callback, asyncState);
                return _result;
            }

            public AddNewBatchResponse EndAddNewBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The reply comes back as one AddNewBatchResponse object, so any values it holds
                // are read from its members and not from a bare return value.
                AddNewBatchResponse _result = ((AddNewBatchResponse)(base.EndInvoke("AddNewBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// DeleteBatch takes sessionId first and batchId second. Both are ints, so only the
            /// slot index tells them apart.
            /// </summary>
            public System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("DeleteBatch", _args, callback, asyncState);
                return _result;
            }

            public bool EndDeleteBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                // Unboxing needs the reply to be a boxed bool. A null reply would throw
                // NullReferenceException here instead of giving false.
                bool _result = ((bool)(base.EndInvoke("DeleteBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewImage follows the same request/response shape as AddNewBatch: one
            /// AddNewImageRequest argument in, one AddNewImageResponse out.
            /// </summary>
            public System.IAsyncResult BeginAddNewImage(AddNewImageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((AddNewImageRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewImage", _args, callback, asyncState);
                return _result;
            }

            public AddNewImageResponse EndAddNewImage(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewImageResponse _result = ((AddNewImageResponse)(base.EndInvoke("AddNewImage", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewDocument sends its AddNewDocumentRequest as the only argument.
            /// AddNewDocumentEx, further down, is a separate operation with its own request type,
            /// selected only by its name string.
            /// </summary>
            public System.IAsyncResult BeginAddNewDocument(AddNewDocumentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((AddNewDocumentRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewDocument", _args, callback, asyncState);
                return _result;
            }

            public AddNewDocumentResponse EndAddNewDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewDocumentResponse _result = ((AddNewDocumentResponse)(base.EndInvoke("AddNewDocument", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewEmptyDocument sends two plain ints, sessionId then batchId, instead of a
            /// request object, and its End method returns a bare int.
            /// </summary>
            public System.IAsyncResult BeginAddNewEmptyDocument(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("AddNewEmptyDocument", _args, callback, asyncState);
                return _result;
            }

            public int EndAddNewEmptyDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The int is unboxed from the reply object. A null reply would throw
                // NullReferenceException, and a reply of any other boxed type would throw
                // InvalidCastException.
                int _result = ((int)(base.EndInvoke("AddNewEmptyDocument", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewPage sends a single AddNewPageRequest. Its End method returns an
            /// AddNewPageResponse from which the caller reads the results.
            /// </summary>
            public System.IAsyncResult BeginAddNewPage(AddNewPageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((AddNewPageRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewPage", _args, callback, asyncState);
                return _result;
            }

            public AddNewPageResponse EndAddNewPage(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewPageResponse _result = ((AddNewPageResponse)(base.EndInvoke("AddNewPage", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// ProcessBatch sends sessionId then batchId, the same two-int layout as DeleteBatch
            /// and OpenBatch. Only the operation name string decides which of these the service
            /// runs.
            /// </summary>
            public System.IAsyncResult BeginProcessBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("ProcessBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// ProcessBatch has no return value, but this End call is still where a failed call
            /// makes itself known.
            /// </summary>
            public void EndProcessBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("ProcessBatch", _args, result);
            }
            
            /// <summary>
            /// GetBatchPercentCompleted sends batchId alone, with no sessionId.
            /// </summary>
            public System.IAsyncResult BeginGetBatchPercentCompleted(int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("GetBatchPercentCompleted", _args, callback, asyncState);
                return _result;
            }

            public int EndGetBatchPercentCompleted(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The int comes back exactly as the service sent it. No clamping or range check
                // happens here, so callers that expect a percentage must check the range
                // themselves.
                int _result = ((int)(base.EndInvoke("GetBatchPercentCompleted", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetDocuments is keyed by batchId alone, and its End method casts the reply to the
            /// documents type.
            /// </summary>
            public System.IAsyncResult BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("GetDocuments", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.documents EndGetDocuments(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTask.ApplicationServer.documents _result = ((GetTask.ApplicationServer.documents)(base.EndInvoke("GetDocuments", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetDocumentResultsList sends a documentId, not a batchId, as its only argument.
            /// </summary>
            public System.IAsyncResult BeginGetDocumentResultsList(int documentId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(documentId));
                System.IAsyncResult _result = base.BeginInvoke("GetDocumentResultsList", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.fileNames EndGetDocumentResultsList(System.IAsyncResult result) {
                object[] _args = new object[0];
                // fileNames is also the reply type of GetCustomFileNames and GetAttachmentNames,
                // so one handler can take all three results.
                GetTask.ApplicationServer.fileNames _result = ((GetTask.ApplicationServer.fileNames)(base.EndInvoke("GetDocumentResultsList", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// LoadDocumentResult sends a single LoadDocumentResultRequest. Any values for the call
            /// travel inside that object.
            /// </summary>
            public System.IAsyncResult BeginLoadDocumentResult(LoadDocumentResultRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((LoadDocumentResultRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("LoadDocumentResult", _args, callback, asyncState);
                return _result;
            }

            public LoadDocumentResultResponse EndLoadDocumentResult(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadDocumentResultResponse _result = ((LoadDocumentResultResponse)(base.EndInvoke("LoadDocumentResult", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// IsSessionExists sends only sessionId and gets back a boolean.
            /// </summary>
            public System.IAsyncResult BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(sessionId));
                System.IAsyncResult _result = base.BeginInvoke("IsSessionExists", _args, callback, asyncState);
                return _result;
            }

            public bool EndIsSessionExists(System.IAsyncResult result) {
                object[] _args = new object[0];
                // As in the other bool-returning End methods, this unboxes a bool, so a null reply
                // throws instead of counting as false.
                bool _result = ((bool)(base.EndInvoke("IsSessionExists", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetBatchType uses a request object, while the similarly named GetBatchTypes above
            /// takes a bare projectId. The two differ by one letter in the name string, so an edit
            /// must keep them distinct.
            /// </summary>
            public System.IAsyncResult BeginGetBatchType(GetBatchTypeRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetBatchTypeRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetBatchType", _args, callback, asyncState);
                return _result;
            }

            public GetBatchTypeResponse EndGetBatchType(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetBatchTypeResponse _result = ((GetBatchTypeResponse)(base.EndInvoke("GetBatchType", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetBatches takes a bare projectId. GetBatch below wraps its input in
            /// GetBatchRequest, so the singular and plural operations build their argument arrays
            /// differently.
            /// </summary>
            public System.IAsyncResult BeginGetBatches(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(projectId));
                System.IAsyncResult _result = base.BeginInvoke("GetBatches", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.batches EndGetBatches(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTask.ApplicationServer.batches _result = ((GetTask.ApplicationServer.batches)(base.EndInvoke("GetBatches", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// The single request object goes in slot 0, and its cast does not copy it.
            /// </summary>
            public System.IAsyncResult BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetBatchRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetBatch", _args, callback, asyncState);
                return _result;
            }

            public GetBatchResponse EndGetBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetBatchResponse _result = ((GetBatchResponse)(base.EndInvoke("GetBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetDetailedBatches sends three values in the order projectId, userId,
            /// onlyPrivateBatches. The bool cannot be confused with the ints by type, but the two
            /// ints can.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = ((int)(projectId));
                _args[1] = ((int)(userId));
                // The cast boxes onlyPrivateBatches as a bool in slot 2, the last of the three
                // slots.
                _args[2] = ((bool)(onlyPrivateBatches));
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatches", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.detailedBatches EndGetDetailedBatches(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTask.ApplicationServer.detailedBatches _result = ((GetTask.ApplicationServer.detailedBatches)(base.EndInvoke("GetDetailedBatches", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetDetailedBatch, in the singular, takes a GetDetailedBatchRequest object, unlike
            /// the plural operation above, which takes three bare values.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetDetailedBatchRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatch", _args, callback, asyncState);
                return _result;
            }

            public GetDetailedBatchResponse EndGetDetailedBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDetailedBatchResponse _result = ((GetDetailedBatchResponse)(base.EndInvoke("GetDetailedBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// UpdateBatch sends the whole UpdateBatchRequest as its one argument and gets back an
            /// UpdateBatchResponse.
            /// </summary>
            public System.IAsyncResult BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((UpdateBatchRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("UpdateBatch", _args, callback, asyncState);
                return _result;
            }

            public UpdateBatchResponse EndUpdateBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateBatchResponse _result = ((UpdateBatchResponse)(base.EndInvoke("UpdateBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// OpenBatch sends sessionId then batchId and returns a bool. This class keeps no
            /// record of opened batches, so any pairing with CloseBatch is left to the caller.
            /// </summary>
            public System.IAsyncResult BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("OpenBatch", _args, callback, asyncState);
                return _result;
            }

            public bool EndOpenBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("OpenBatch", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// CloseBatch takes the same two ints in the same order as OpenBatch. Only the name
            /// string separates the two operations.
            /// </summary>
            public System.IAsyncResult BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                System.IAsyncResult _result = base.BeginInvoke("CloseBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply has no value to return, but this End call still completes the call and
            /// throws any fault from it.
            /// </summary>
            public void EndCloseBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseBatch", _args, result);
            }
            
            /// <summary>
            /// GetDocument uses a GetDocumentRequest object, while GetDocuments above takes a bare
            /// batchId.
            /// </summary>
            public System.IAsyncResult BeginGetDocument(GetDocumentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetDocumentRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetDocument", _args, callback, asyncState);
                return _result;
            }

            public GetDocumentResponse EndGetDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDocumentResponse _result = ((GetDocumentResponse)(base.EndInvoke("GetDocument", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// DeletePage sends four ints in the order sessionId, batchId, documentId, pageId.
            /// Since all four share one type, a misplaced index would compile and send the wrong
            /// identifier for the wrong role.
            /// </summary>
            public System.IAsyncResult BeginDeletePage(int sessionId, int batchId, int documentId, int pageId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                _args[2] = ((int)(documentId));
                _args[3] = ((int)(pageId));
                System.IAsyncResult _result = base.BeginInvoke("DeletePage", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The bool is unboxed from the reply; a null reply throws NullReferenceException.
            /// </summary>
            public bool EndDeletePage(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("DeletePage", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// DeleteDocument uses the same first three slots as DeletePage, sessionId, batchId,
            /// documentId, but has no pageId.
            /// </summary>
            public System.IAsyncResult BeginDeleteDocument(int sessionId, int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                _args[2] = ((int)(documentId));
                System.IAsyncResult _result = base.BeginInvoke("DeleteDocument", _args, callback, asyncState);
                return _result;
            }

            public bool EndDeleteDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("DeleteDocument", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewDocumentEx has its own request and response types, separate from those of
            /// AddNewDocument. Sending one operation's request under the other's name would not
            /// line up with the contract.
            /// </summary>
            public System.IAsyncResult BeginAddNewDocumentEx(AddNewDocumentExRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((AddNewDocumentExRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewDocumentEx", _args, callback, asyncState);
                return _result;
            }

            public AddNewDocumentExResponse EndAddNewDocumentEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewDocumentExResponse _result = ((AddNewDocumentExResponse)(base.EndInvoke("AddNewDocumentEx", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// AddNewPageEx is paired with AddNewPageExRequest and AddNewPageExResponse, kept apart
            /// from AddNewPage in the same way.
            /// </summary>
            public System.IAsyncResult BeginAddNewPageEx(AddNewPageExRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((AddNewPageExRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("AddNewPageEx", _args, callback, asyncState);
                return _result;
            }

            public AddNewPageExResponse EndAddNewPageEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewPageExResponse _result = ((AddNewPageExResponse)(base.EndInvoke("AddNewPageEx", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// ReplacePageImage sends a single ReplacePageImageRequest, and its End method returns
            /// a ReplacePageImageResponse.
            /// </summary>
            public System.IAsyncResult BeginReplacePageImage(ReplacePageImageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((ReplacePageImageRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("ReplacePageImage", _args, callback, asyncState);
                return _result;
            }

            public ReplacePageImageResponse EndReplacePageImage(System.IAsyncResult result) {
                object[] _args = new object[0];
                ReplacePageImageResponse _result = ((ReplacePageImageResponse)(base.EndInvoke("ReplacePageImage", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// SetDocumentProperties mixes three ints with a properties object in the last slot.
            /// The object reference goes into the array as it is, without any copying in this
            /// method.
            /// </summary>
            public System.IAsyncResult BeginSetDocumentProperties(int sessionId, int batchId, int documentId, GetTask.ApplicationServer.properties properties, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(batchId));
                _args[2] = ((int)(documentId));
                _args[3] = ((GetTask.ApplicationServer.properties)(properties));
                System.IAsyncResult _result = base.BeginInvoke("SetDocumentProperties", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// No value comes back, so this End call exists only to finish the call and throw any
            /// error it produced.
            /// </summary>
            public void EndSetDocumentProperties(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetDocumentProperties", _args, result);
            }
            
            /// <summary>
            /// The custom-file operations, load, save and remove, each send one request object and
            /// return the matching response type.
            /// </summary>
            public System.IAsyncResult BeginLoadCustomFile(LoadCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((LoadCustomFileRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("LoadCustomFile", _args, callback, asyncState);
                return _result;
            }

            public LoadCustomFileResponse EndLoadCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadCustomFileResponse _result = ((LoadCustomFileResponse)(base.EndInvoke("LoadCustomFile", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginSaveCustomFile(SaveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((SaveCustomFileRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("SaveCustomFile", _args, callback, asyncState);
                return _result;
            }

            public SaveCustomFileResponse EndSaveCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                SaveCustomFileResponse _result = ((SaveCustomFileResponse)(base.EndInvoke("SaveCustomFile", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginRemoveCustomFile(RemoveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((RemoveCustomFileRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("RemoveCustomFile", _args, callback, asyncState);
                return _result;
            }

            public RemoveCustomFileResponse EndRemoveCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                RemoveCustomFileResponse _result = ((RemoveCustomFileResponse)(base.EndInvoke("RemoveCustomFile", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetCustomFileNames takes no parameters, but an empty array is still passed, so this
            /// method calls BeginInvoke the same way as all the others.
            /// </summary>
            public System.IAsyncResult BeginGetCustomFileNames(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("GetCustomFileNames", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.fileNames EndGetCustomFileNames(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTask.ApplicationServer.fileNames _result = ((GetTask.ApplicationServer.fileNames)(base.EndInvoke("GetCustomFileNames", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// The attachment operations, load, save and remove, follow the same request/response
            /// pattern as the custom-file operations.
            /// </summary>
            public System.IAsyncResult BeginLoadAttachment(LoadAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((LoadAttachmentRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("LoadAttachment", _args, callback, asyncState);
                return _result;
            }

            public LoadAttachmentResponse EndLoadAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadAttachmentResponse _result = ((LoadAttachmentResponse)(base.EndInvoke("LoadAttachment", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginSaveAttachment(SaveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((SaveAttachmentRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("SaveAttachment", _args, callback, asyncState);
                return _result;
            }

            public SaveAttachmentResponse EndSaveAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                SaveAttachmentResponse _result = ((SaveAttachmentResponse)(base.EndInvoke("SaveAttachment", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginRemoveAttachment(RemoveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((RemoveAttachmentRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("RemoveAttachment", _args, callback, asyncState);
                return _result;
            }

            public RemoveAttachmentResponse EndRemoveAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                RemoveAttachmentResponse _result = ((RemoveAttachmentResponse)(base.EndInvoke("RemoveAttachment", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetAttachmentNames sends four ints in the order type, objectId, batchId, projectId.
            /// projectId comes last here, unlike most operations in this class, so its slot should
            /// not be assumed from other methods.
            /// </summary>
            public System.IAsyncResult BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = ((int)(type));
                _args[1] = ((int)(objectId));
                _args[2] = ((int)(batchId));
                _args[3] = ((int)(projectId));
                System.IAsyncResult _result = base.BeginInvoke("GetAttachmentNames", _args, callback, asyncState);
                return _result;
            }

            public GetTask.ApplicationServer.fileNames EndGetAttachmentNames(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTask.ApplicationServer.fileNames _result = ((GetTask.ApplicationServer.fileNames)(base.EndInvoke("GetAttachmentNames", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// WriteToLog sends clientTime, which this method boxes as a long. It is the only
            /// 64-bit argument in this class, followed by a records object in slot 1.
            /// </summary>
            public System.IAsyncResult BeginWriteToLog(long clientTime, GetTask.ApplicationServer.records records, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((long)(clientTime));
                _args[1] = ((GetTask.ApplicationServer.records)(records));
                System.IAsyncResult _result = base.BeginInvoke("WriteToLog", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// No value comes back, but calling End still completes the log call and throws any
            /// fault the call reported.
            /// </summary>
            public void EndWriteToLog(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("WriteToLog", _args, result);
            }
            
            /// <summary>
            /// GetAvailableTasks and GetAvailableTasksByStageId each wrap their input in their own
            /// request type. Only the name string and the request type separate the two.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasks(GetAvailableTasksRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetAvailableTasksRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasks", _args, callback, asyncState);
                return _result;
            }

            public GetAvailableTasksResponse EndGetAvailableTasks(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksResponse _result = ((GetAvailableTasksResponse)(base.EndInvoke("GetAvailableTasks", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginGetAvailableTasksByStageId(GetAvailableTasksByStageIdRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetAvailableTasksByStageIdRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksByStageId", _args, callback, asyncState);
                return _result;
            }

            public GetAvailableTasksByStageIdResponse EndGetAvailableTasksByStageId(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksByStageIdResponse _result = ((GetAvailableTasksByStageIdResponse)(base.EndInvoke("GetAvailableTasksByStageId", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetTaskInfo and GetTaskInfoExt are separate operations with separate request and
            /// response types.
            /// </summary>
            public System.IAsyncResult BeginGetTaskInfo(GetTaskInfoRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetTaskInfoRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetTaskInfo", _args, callback, asyncState);
                return _result;
            }

            public GetTaskInfoResponse EndGetTaskInfo(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskInfoResponse _result = ((GetTaskInfoResponse)(base.EndInvoke("GetTaskInfo", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetTaskInfoExtRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetTaskInfoExt", _args, callback, asyncState);
                return _result;
            }

            public GetTaskInfoExtResponse EndGetTaskInfoExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskInfoExtResponse _result = ((GetTaskInfoExtResponse)(base.EndInvoke("GetTaskInfoExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// CreateTask sends one CreateTaskRequest and returns a CreateTaskResponse whose
            /// members hold the results.
            /// </summary>
            public System.IAsyncResult BeginCreateTask(CreateTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((CreateTaskRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("CreateTask", _args, callback, asyncState);
                return _result;
            }

            public CreateTaskResponse EndCreateTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                CreateTaskResponse _result = ((CreateTaskResponse)(base.EndInvoke("CreateTask", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// OpenTask sends sessionId then taskId and returns a bool. Like OpenBatch, it leaves
            /// no state in this class.
            /// </summary>
            public System.IAsyncResult BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(taskId));
                System.IAsyncResult _result = base.BeginInvoke("OpenTask", _args, callback, asyncState);
                return _result;
            }

            public bool EndOpenTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("OpenTask", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetTask sends sessionId, projectId and stageType as three ints, then
            /// onlyPreprocessedTasks as a bool, in that order. The three ints can only be told
            /// apart by their slot.
            /// </summary>
            public System.IAsyncResult BeginGetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(projectId));
                _args[2] = ((int)(stageType));
                _args[3] = ((bool)(onlyPreprocessedTasks));
                System.IAsyncResult _result = base.BeginInvoke("GetTask", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The task result comes back as a bare int, unboxed from the reply. A null reply
            /// throws NullReferenceException rather than giving any default value.
            /// </summary>
            public int EndGetTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTask", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetTaskByStageId keeps the same slots as GetTask except slot 2, which holds a
            /// stageIds object instead of the int stageType.
            /// </summary>
            public System.IAsyncResult BeginGetTaskByStageId(int sessionId, int projectId, GetTask.ApplicationServer.stageIds stageIds, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(projectId));
                _args[2] = ((GetTask.ApplicationServer.stageIds)(stageIds));
                _args[3] = ((bool)(onlyPreprocessedTasks));
                System.IAsyncResult _result = base.BeginInvoke("GetTaskByStageId", _args, callback, asyncState);
                return _result;
            }

            public int EndGetTaskByStageId(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskByStageId", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetCurrentTask sends only sessionId and returns a bare int.
            /// </summary>
            public System.IAsyncResult BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((int)(sessionId));
                System.IAsyncResult _result = base.BeginInvoke("GetCurrentTask", _args, callback, asyncState);
                return _result;
            }

            public int EndGetCurrentTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetCurrentTask", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetTaskDocumentsRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetTaskDocuments", _args, callback, asyncState);
                return _result;
            }

            public GetTaskDocumentsResponse EndGetTaskDocuments(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskDocumentsResponse _result = ((GetTaskDocumentsResponse)(base.EndInvoke("GetTaskDocuments", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// CloseTask and CancelTask build identical two-int arrays, sessionId then taskId.
            /// Copying one method to make the other leaves the operation name as the only thing
            /// that picks which one the service runs.
            /// </summary>
            public System.IAsyncResult BeginCloseTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(taskId));
                System.IAsyncResult _result = base.BeginInvoke("CloseTask", _args, callback, asyncState);
                return _result;
            }

            public void EndCloseTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseTask", _args, result);
            }
            
            /// <summary>
            /// CloseTaskEx adds stageType in slot 2 after the same sessionId and taskId used by
            /// CloseTask.
            /// </summary>
            public System.IAsyncResult BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(taskId));
                _args[2] = ((int)(stageType));
                System.IAsyncResult _result = base.BeginInvoke("CloseTaskEx", _args, callback, asyncState);
                return _result;
            }

            public void EndCloseTaskEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseTaskEx", _args, result);
            }
            
            public System.IAsyncResult BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = ((int)(sessionId));
                _args[1] = ((int)(taskId));
                System.IAsyncResult _result = base.BeginInvoke("CancelTask", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// CancelTask returns nothing. Any failure of the call shows up only as an exception
            /// thrown from this EndInvoke.
            /// </summary>
            public void EndCancelTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CancelTask", _args, result);
            }
            
            /// <summary>
            /// PostponeTask and GetPostponedTasks each send a single request object and return the
            /// matching response object.
            /// </summary>
            public System.IAsyncResult BeginPostponeTask(PostponeTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((PostponeTaskRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("PostponeTask", _args, callback, asyncState);
                return _result;
            }

            public PostponeTaskResponse EndPostponeTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                PostponeTaskResponse _result = ((PostponeTaskResponse)(base.EndInvoke("PostponeTask", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginGetPostponedTasks(GetPostponedTasksRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetPostponedTasksRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetPostponedTasks", _args, callback, asyncState);
                return _result;
            }

            public GetPostponedTasksResponse EndGetPostponedTasks(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetPostponedTasksResponse _result = ((GetPostponedTasksResponse)(base.EndInvoke("GetPostponedTasks", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// SendTaskToException and SendTask are separate operations with separate request
            /// types, even though the two names share a prefix.
            /// </summary>
            public System.IAsyncResult BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((SendTaskToExceptionRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("SendTaskToException", _args, callback, asyncState);
                return _result;
            }

            public SendTaskToExceptionResponse EndSendTaskToException(System.IAsyncResult result) {
                object[] _args = new object[0];
                SendTaskToExceptionResponse _result = ((SendTaskToExceptionResponse)(base.EndInvoke("SendTaskToException", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginSendTask(SendTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((SendTaskRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("SendTask", _args, callback, asyncState);
                return _result;
            }

            public SendTaskResponse EndSendTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                SendTaskResponse _result = ((SendTaskResponse)(base.EndInvoke("SendTask", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetNewTicket and UpdateTicket follow the same one-request, one-response shape as the
            /// other request-based operations in this class.
            /// </summary>
            public System.IAsyncResult BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((GetNewTicketRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("GetNewTicket", _args, callback, asyncState);
                return _result;
            }

            public GetNewTicketResponse EndGetNewTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetNewTicketResponse _result = ((GetNewTicketResponse)(base.EndInvoke("GetNewTicket", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = ((UpdateTicketRequest)(request));
                System.IAsyncResult _result = base.BeginInvoke("UpdateTicket", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// This is the final End method. Like all the End methods with a return value, it hands
            /// back whatever EndInvoke returned, cast to the declared response type, and changes
            /// nothing.
            /// </summary>
            public UpdateTicketResponse EndUpdateTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateTicketResponse _result = ((UpdateTicketResponse)(base.EndInvoke("UpdateTicket", _args, result)));
                return _result;
            }
        }
    }
}
