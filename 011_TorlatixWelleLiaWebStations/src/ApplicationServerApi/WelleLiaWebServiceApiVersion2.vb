Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    <System.Xml.Serialization.XmlIncludeAttribute(GetType(Document2())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProcessingStage())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ProcessingStageExt())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Template())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Integer())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RegistrationPropertyDef())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BatchType())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(BatchTypeIdentity())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(RegistrationProperty())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Page())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Document())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Page2())),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(String())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Batch())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DetailedBatch())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(DetailedBatch2())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(LogRecord())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Task())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskPage())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskDocument())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(User())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(ServerRequest())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Queue())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(TaskExt())),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Role())),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WelleLiaWebServiceSoap", [Namespace]:="urn:http://www.torlatix.com/WelleLia"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Project()))>  _
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each web method gets its own private SendOrPostCallback field. The shown constructor
        ''' assigns none of them, so every field starts as Nothing. Because each method has its own
        ''' field, completions of different methods never go through the same delegate.
        ''' </summary>
        Private OpenSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This field is separate from the OpenSession one, so the plain and extended session calls
        ''' keep separate completion callbacks.
        ''' </summary>
        Private OpenSessionExOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The GetProjectsOperationCompleted field shares its stem with the public
        ''' GetProjectsCompleted event declared below. The event is public and this delegate is
        ''' private, so code outside the class can subscribe to the event but cannot read or replace
        ''' the field.
        ''' </summary>
        Private GetProjectsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ForUser operation has a field separate from GetProjects, so assigning one leaves the
        ''' other unchanged. Project() is registered through XmlInclude on the class, which lets the
        ''' XML serializer handle arrays of that type in this proxy's messages.
        ''' </summary>
        Private GetProjectsForUserOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ProcessingStage() and ProcessingStageExt() are both registered through XmlInclude on the
        ''' class. The plain and Ext stage operations keep separate delegates here and have separate
        ''' Completed events below.
        ''' </summary>
        Private GetProcessingStagesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProcessingStagesExtOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Template() is registered with the serializer on the class. GetTemplates and
        ''' GetBatchTypeTemplates each have their own field and their own Completed event.
        ''' </summary>
        Private GetTemplatesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBatchTypeTemplatesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The CloseSession field is separate from the OpenSession and OpenSessionEx fields, so
        ''' completions for opening and closing a session go through different delegates.
        ''' </summary>
        Private CloseSessionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' OpenProject and CloseProject are a pair of operations with matching fields and matching
        ''' public Completed events declared below.
        ''' </summary>
        Private OpenProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloseProjectOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' BatchType() and BatchTypeIdentity() are both registered through XmlInclude. The
        ''' unrestricted and the Allowed batch-type lists are separate operations with separate
        ''' fields.
        ''' </summary>
        Private GetBatchTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAllowedBatchTypesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AddNewBatch is the last operation, in declaration order, that has a Completed event
        ''' declared in this part of the class. The fields after it have no matching event here.
        ''' </summary>
        Private AddNewBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Because the field is an instance member rather than Shared, two proxy objects each hold
        ''' their own DeleteBatch delegate.
        ''' </summary>
        Private DeleteBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AddNewImage, AddNewDocument, AddNewEmptyDocument and AddNewPage are four separate
        ''' operations. The Ex variants of document and page further down have separate fields
        ''' again.
        ''' </summary>
        Private AddNewImageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewEmptyDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewPageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ProcessBatch and GetBatchPercentCompleted use independent fields, so setting the
        ''' delegate for one leaves the other's value untouched.
        ''' </summary>
        Private ProcessBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBatchPercentCompletedOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDocumentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDocuments and GetDocuments2 are separate web methods, so each has its own field. They
        ''' are not overloads and do not share a callback.
        ''' </summary>
        Private GetDocuments2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The results-list operation and the single-result load operation each keep their own
        ''' field, like every other operation in this class.
        ''' </summary>
        Private GetDocumentResultsListOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadDocumentResultOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SendOrPostCallback is the delegate type that SynchronizationContext.Post and Send
        ''' accept; it takes one Object state argument and returns nothing.
        ''' </summary>
        Private IsSessionExistsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBatchTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Batch(), DetailedBatch() and DetailedBatch2() are registered with the serializer on the
        ''' class. The plain, detailed and detailed-2 batch queries each come in a plural and a
        ''' singular form, each with its own field.
        ''' </summary>
        Private GetBatchesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDetailedBatchesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDetailedBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDetailedBatches2 and GetDetailedBatch2 differ only by the plural ending, so check the
        ''' exact name when editing either of these two fields.
        ''' </summary>
        Private GetDetailedBatches2OperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDetailedBatch2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' UpdateBatch, OpenBatch and CloseBatch keep separate delegates, so the fields for opening
        ''' and closing a batch are independent of each other.
        ''' </summary>
        Private UpdateBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpenBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloseBatchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' GetDocument and GetDocument2 are distinct operations, not overloads. Document() and
        ''' Document2() are both registered through XmlInclude on the class.
        ''' </summary>
        Private GetDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetDocument2OperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The page and document deletions have separate fields, following the
        ''' one-field-per-operation pattern used throughout this class.
        ''' </summary>
        Private DeletePageOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteDocumentOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The Ex operations for document and page are distinct from AddNewDocument and AddNewPage
        ''' above, and each has its own field.
        ''' </summary>
        Private AddNewDocumentExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddNewPageExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReplacePageImageOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' RegistrationProperty() and RegistrationPropertyDef() are among the array types
        ''' registered with the serializer on this class.
        ''' </summary>
        Private SetDocumentPropertiesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The custom-file group has four operations (load, save, remove, list names), and the
        ''' attachment group that follows has the same four. Each of the eight has its own field.
        ''' </summary>
        Private LoadCustomFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveCustomFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveCustomFileOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCustomFileNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        Private LoadAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SaveAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private RemoveAttachmentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAttachmentNamesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' LogRecord() is registered through XmlInclude, so arrays of log records can be serialized
        ''' in this proxy's messages.
        ''' </summary>
        Private WriteToLogOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Task(), TaskExt(), TaskPage() and TaskDocument() are registered with the serializer on
        ''' the class. The task operations from here through SendTask each keep their own field.
        ''' </summary>
        Private GetAvailableTasksOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ByStageId forms of GetAvailableTasks and GetTask are separate operations from their
        ''' plain forms, with separate delegates.
        ''' </summary>
        Private GetAvailableTasksByStageIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskInfoExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CreateTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private OpenTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskByStageIdOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetCurrentTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTaskDocumentsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' CloseTask, CloseTaskEx, CancelTask, PostponeTask, SendTaskToException and SendTask all
        ''' have independent fields, so the field for one way of ending a task is unaffected by
        ''' another.
        ''' </summary>
        Private CloseTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CloseTaskExOperationCompleted As System.Threading.SendOrPostCallback
        
        Private CancelTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private PostponeTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetPostponedTasksOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendTaskToExceptionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendTaskOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The ticket operations (new, update, release) each keep their own callback. Finishing one
        ''' of them never calls back into another.
        ''' </summary>
        Private GetNewTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ReleaseTicketOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The batch-type rights check has a field of its own, separate from the batch-type listing
        ''' fields above.
        ''' </summary>
        Private HasRightsForBatchTypeOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The setting getter and setter are a pair with separate fields, so the delegate for
        ''' reading a setting is kept apart from the one for writing it.
        ''' </summary>
        Private GetSettingValueOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetSettingValueOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' User() and Role() are registered through XmlInclude. The find, add-if-missing,
        ''' single-user and list operations for users each have their own field.
        ''' </summary>
        Private FindUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private AddUserIfNotExistOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUserOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetAvailableUsersOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' ServerRequest() is registered with the serializer. Creating, deleting, reading status,
        ''' setting status and listing requests are five operations with five fields.
        ''' </summary>
        Private CreateRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRequestStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SetRequestStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetRequestsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Queue() is one of the array types registered through XmlInclude on the class.
        ''' </summary>
        Private GetAvailableQueuesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' AddNewBatchExt and GetBatchesExt are the last fields declared. They are separate from
        ''' AddNewBatch and GetBatches, and no Completed event for them appears in this part of the
        ''' class.
        ''' </summary>
        Private AddNewBatchExtOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetBatchesExtOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        Public Sub New()
            ' Visual Basic requires MyBase.New to be the first statement. It completes the
            ' SoapHttpClientProtocol setup before the address is chosen below.
            MyBase.New
            ' The key is a literal string that repeats the namespace text. Renaming the namespace
            ' or class does not change it, so existing configuration files keep working only while
            ' this literal stays the same. The setting is read once, when the instance is
            ' constructed. Assigning Url on an existing proxy is the way to point that instance
            ' somewhere else.
            Dim urlSetting As String = System.Configuration.ConfigurationManager.AppSettings("Torlatix.WelleLia.WebStations.ApplicationServerApi.WebServicesAPIv2")
            ' The code falls back only when the key is missing entirely. Any value that is present
            ' is used without this code checking its form.
            If (Not (urlSetting) Is Nothing) Then
                ' The configured address takes precedence over the built-in one. This lets
                ' deployments redirect the proxy without rebuilding.
                Me.Url = urlSetting
            Else
                ' This default applies to every deployment whose configuration lacks the key.
                ' Setting the key is the way to choose a different server without editing this
                ' literal.
                Me.Url = "http://appserver.example/WelleLia10/Server/WebServices.dll?Handler=Version2"
            End If
        End Sub
        
        '''<remarks/>
        Public Event OpenSessionCompleted As OpenSessionCompletedEventHandler
        
        '''<remarks/>
        Public Event OpenSessionExCompleted As OpenSessionExCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsCompleted As GetProjectsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProjectsForUserCompleted As GetProjectsForUserCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcessingStagesCompleted As GetProcessingStagesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetProcessingStagesExtCompleted As GetProcessingStagesExtCompletedEventHandler
        
        '''<remarks/>
        Public Event GetTemplatesCompleted As GetTemplatesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetBatchTypeTemplatesCompleted As GetBatchTypeTemplatesCompletedEventHandler
        
        '''<remarks/>
        Public Event CloseSessionCompleted As CloseSessionCompletedEventHandler
        
        '''<remarks/>
        Public Event OpenProjectCompleted As OpenProjectCompletedEventHandler
        
        '''<remarks/>
        Public Event CloseProjectCompleted As CloseProjectCompletedEventHandler
        
        '''<remarks/>
        Public Event GetBatchTypesCompleted As GetBatchTypesCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAllowedBatchTypesCompleted As GetAllowedBatchTypesCompletedEventHandler
        
        '''<remarks/>
        Public Event AddNewBatchCompleted As AddNewBatchCompletedEventHandler
        
    End Class
    
End Namespace
