// Message, data and event-args types of the application-server client that the generated client
// (WelleLiaWebServiceSoapClient*.cs) and ServerWrapper use and the first commit leaves out. Request/response
// classes are copied from 009 (AppSvrApi), the rest from the same contract as 008 uses; the completed-event
// args are written from the object[] order of this client's OnEnd* methods (out values by their parameter name).
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetProcessingStagesRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetProcessingStages", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetProcessingStagesRequestBody Body;

        public GetProcessingStagesRequest() {
        }

        public GetProcessingStagesRequest(GetProcessingStagesRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetProcessingStagesRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchTypeId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int stageType;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string stageName;

        public GetProcessingStagesRequestBody() {
        }

        public GetProcessingStagesRequestBody(int projectId, int batchTypeId, int stageType, string stageName) {
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.stageType = stageType;
            this.stageName = stageName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetProcessingStagesResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetProcessingStagesResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetProcessingStagesResponseBody Body;

        public GetProcessingStagesResponse() {
        }

        public GetProcessingStagesResponse(GetProcessingStagesResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetProcessingStagesResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public stages stages;

        public GetProcessingStagesResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="ProcessingStageExt", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ProcessingStageExt : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private int ExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ExternalId {
            get {
                return this.ExternalIdField;
            }
            set {
                if ((this.ExternalIdField.Equals(value) != true)) {
                    this.ExternalIdField = value;
                    this.RaisePropertyChanged("ExternalId");
                }
            }
        }

        private int ProjectIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int ProjectId {
            get {
                return this.ProjectIdField;
            }
            set {
                if ((this.ProjectIdField.Equals(value) != true)) {
                    this.ProjectIdField = value;
                    this.RaisePropertyChanged("ProjectId");
                }
            }
        }

        private int BatchTypeIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int BatchTypeId {
            get {
                return this.BatchTypeIdField;
            }
            set {
                if ((this.BatchTypeIdField.Equals(value) != true)) {
                    this.BatchTypeIdField = value;
                    this.RaisePropertyChanged("BatchTypeId");
                }
            }
        }

        private int TypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int Type {
            get {
                return this.TypeField;
            }
            set {
                if ((this.TypeField.Equals(value) != true)) {
                    this.TypeField = value;
                    this.RaisePropertyChanged("Type");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetProcessingStagesExtRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetProcessingStagesExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetProcessingStagesExtRequestBody Body;

        public GetProcessingStagesExtRequest() {
        }

        public GetProcessingStagesExtRequest(GetProcessingStagesExtRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetProcessingStagesExtRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchTypeId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int stageType;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string stageName;

        public GetProcessingStagesExtRequestBody() {
        }

        public GetProcessingStagesExtRequestBody(int projectId, int batchTypeId, int stageType, string stageName) {
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.stageType = stageType;
            this.stageName = stageName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetProcessingStagesExtResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetProcessingStagesExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetProcessingStagesExtResponseBody Body;

        public GetProcessingStagesExtResponse() {
        }

        public GetProcessingStagesExtResponse(GetProcessingStagesExtResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetProcessingStagesExtResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public stagesExt stagesExt;

        public GetProcessingStagesExtResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Template", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Template : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private int VersionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int Version {
            get {
                return this.VersionField;
            }
            set {
                if ((this.VersionField.Equals(value) != true)) {
                    this.VersionField = value;
                    this.RaisePropertyChanged("Version");
                }
            }
        }

        private bool IsDisabledField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool IsDisabled {
            get {
                return this.IsDisabledField;
            }
            set {
                if ((this.IsDisabledField.Equals(value) != true)) {
                    this.IsDisabledField = value;
                    this.RaisePropertyChanged("IsDisabled");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class OpenProjectRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="OpenProject", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public OpenProjectRequestBody Body;

        public OpenProjectRequest() {
        }

        public OpenProjectRequest(OpenProjectRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class OpenProjectRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string projectNameOrGuid;

        public OpenProjectRequestBody() {
        }

        public OpenProjectRequestBody(int sessionId, string projectNameOrGuid) {
            this.sessionId = sessionId;
            this.projectNameOrGuid = projectNameOrGuid;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class OpenProjectResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="OpenProjectResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public OpenProjectResponseBody Body;

        public OpenProjectResponse() {
        }

        public OpenProjectResponse(OpenProjectResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class OpenProjectResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public OpenProjectResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="RegistrationPropertyDef", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RegistrationPropertyDef : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private bool IsRequiredField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public bool IsRequired {
            get {
                return this.IsRequiredField;
            }
            set {
                if ((this.IsRequiredField.Equals(value) != true)) {
                    this.IsRequiredField = value;
                    this.RaisePropertyChanged("IsRequired");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="BatchType", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class BatchType : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private string DescriptionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string Description {
            get {
                return this.DescriptionField;
            }
            set {
                if ((object.ReferenceEquals(this.DescriptionField, value) != true)) {
                    this.DescriptionField = value;
                    this.RaisePropertyChanged("Description");
                }
            }
        }

        private PropertyDefsType PropertyDefsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public PropertyDefsType PropertyDefs {
            get {
                return this.PropertyDefsField;
            }
            set {
                if ((object.ReferenceEquals(this.PropertyDefsField, value) != true)) {
                    this.PropertyDefsField = value;
                    this.RaisePropertyChanged("PropertyDefs");
                }
            }
        }

        private int PropertyDefsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int PropertyDefsCount {
            get {
                return this.PropertyDefsCountField;
            }
            set {
                if ((this.PropertyDefsCountField.Equals(value) != true)) {
                    this.PropertyDefsCountField = value;
                    this.RaisePropertyChanged("PropertyDefsCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="BatchType.PropertyDefsType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="RegistrationPropertyDef")]
        public class PropertyDefsType : System.Collections.ObjectModel.ObservableCollection<RegistrationPropertyDef> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="RegistrationProperty", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RegistrationProperty : object, System.ComponentModel.INotifyPropertyChanged {
        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private string ValueField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Value {
            get {
                return this.ValueField;
            }
            set {
                if ((object.ReferenceEquals(this.ValueField, value) != true)) {
                    this.ValueField = value;
                    this.RaisePropertyChanged("Value");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Batch", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Batch : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private int BatchTypeIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int BatchTypeId {
            get {
                return this.BatchTypeIdField;
            }
            set {
                if ((this.BatchTypeIdField.Equals(value) != true)) {
                    this.BatchTypeIdField = value;
                    this.RaisePropertyChanged("BatchTypeId");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private string DescriptionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string Description {
            get {
                return this.DescriptionField;
            }
            set {
                if ((object.ReferenceEquals(this.DescriptionField, value) != true)) {
                    this.DescriptionField = value;
                    this.RaisePropertyChanged("Description");
                }
            }
        }

        private PropertiesType PropertiesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public PropertiesType Properties {
            get {
                return this.PropertiesField;
            }
            set {
                if ((object.ReferenceEquals(this.PropertiesField, value) != true)) {
                    this.PropertiesField = value;
                    this.RaisePropertyChanged("Properties");
                }
            }
        }

        private int PropertiesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int PropertiesCount {
            get {
                return this.PropertiesCountField;
            }
            set {
                if ((this.PropertiesCountField.Equals(value) != true)) {
                    this.PropertiesCountField = value;
                    this.RaisePropertyChanged("PropertiesCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="Batch.PropertiesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="RegistrationProperty")]
        public class PropertiesType : System.Collections.ObjectModel.ObservableCollection<RegistrationProperty> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewBatchRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewBatchRequestBody Body;

        public AddNewBatchRequest() {
        }

        public AddNewBatchRequest(AddNewBatchRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewBatchRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public Batch batch;

        public AddNewBatchRequestBody() {
        }

        public AddNewBatchRequestBody(int sessionId, int projectId, Batch batch) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.batch = batch;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewBatchResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewBatchResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewBatchResponseBody Body;

        public AddNewBatchResponse() {
        }

        public AddNewBatchResponse(AddNewBatchResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewBatchResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public AddNewBatchResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="File", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class File : object, System.ComponentModel.INotifyPropertyChanged {
        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private byte[] BytesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public byte[] Bytes {
            get {
                return this.BytesField;
            }
            set {
                if ((object.ReferenceEquals(this.BytesField, value) != true)) {
                    this.BytesField = value;
                    this.RaisePropertyChanged("Bytes");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewImageRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewImage", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewImageRequestBody Body;

        public AddNewImageRequest() {
        }

        public AddNewImageRequest(AddNewImageRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewImageRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public File file;

        public AddNewImageRequestBody() {
        }

        public AddNewImageRequestBody(int sessionId, int batchId, File file) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewImageResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewImageResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewImageResponseBody Body;

        public AddNewImageResponse() {
        }

        public AddNewImageResponse(AddNewImageResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewImageResponseBody {

        public AddNewImageResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewDocumentRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewDocument", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewDocumentRequestBody Body;

        public AddNewDocumentRequest() {
        }

        public AddNewDocumentRequest(AddNewDocumentRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewDocumentRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public File file;

        public AddNewDocumentRequestBody() {
        }

        public AddNewDocumentRequestBody(int sessionId, int batchId, File file) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewDocumentResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewDocumentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewDocumentResponseBody Body;

        public AddNewDocumentResponse() {
        }

        public AddNewDocumentResponse(AddNewDocumentResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewDocumentResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public AddNewDocumentResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewPageRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewPage", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewPageRequestBody Body;

        public AddNewPageRequest() {
        }

        public AddNewPageRequest(AddNewPageRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewPageRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int documentId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public File file;

        public AddNewPageRequestBody() {
        }

        public AddNewPageRequestBody(int sessionId, int documentId, File file) {
            this.sessionId = sessionId;
            this.documentId = documentId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewPageResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewPageResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewPageResponseBody Body;

        public AddNewPageResponse() {
        }

        public AddNewPageResponse(AddNewPageResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class AddNewPageResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public AddNewPageResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Page", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Page : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string SourceFileNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string SourceFileName {
            get {
                return this.SourceFileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.SourceFileNameField, value) != true)) {
                    this.SourceFileNameField = value;
                    this.RaisePropertyChanged("SourceFileName");
                }
            }
        }

        private int SourcePageNumberField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int SourcePageNumber {
            get {
                return this.SourcePageNumberField;
            }
            set {
                if ((this.SourcePageNumberField.Equals(value) != true)) {
                    this.SourcePageNumberField = value;
                    this.RaisePropertyChanged("SourcePageNumber");
                }
            }
        }

        private string ErrorTextField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string ErrorText {
            get {
                return this.ErrorTextField;
            }
            set {
                if ((object.ReferenceEquals(this.ErrorTextField, value) != true)) {
                    this.ErrorTextField = value;
                    this.RaisePropertyChanged("ErrorText");
                }
            }
        }

        private int FileVersionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int FileVersion {
            get {
                return this.FileVersionField;
            }
            set {
                if ((this.FileVersionField.Equals(value) != true)) {
                    this.FileVersionField = value;
                    this.RaisePropertyChanged("FileVersion");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Document", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Document : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private PagesType PagesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public PagesType Pages {
            get {
                return this.PagesField;
            }
            set {
                if ((object.ReferenceEquals(this.PagesField, value) != true)) {
                    this.PagesField = value;
                    this.RaisePropertyChanged("Pages");
                }
            }
        }

        private int PageCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int PageCount {
            get {
                return this.PageCountField;
            }
            set {
                if ((this.PageCountField.Equals(value) != true)) {
                    this.PageCountField = value;
                    this.RaisePropertyChanged("PageCount");
                }
            }
        }

        private bool IsProcessedField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool IsProcessed {
            get {
                return this.IsProcessedField;
            }
            set {
                if ((this.IsProcessedField.Equals(value) != true)) {
                    this.IsProcessedField = value;
                    this.RaisePropertyChanged("IsProcessed");
                }
            }
        }

        private bool HasProcessingErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public bool HasProcessingErrors {
            get {
                return this.HasProcessingErrorsField;
            }
            set {
                if ((this.HasProcessingErrorsField.Equals(value) != true)) {
                    this.HasProcessingErrorsField = value;
                    this.RaisePropertyChanged("HasProcessingErrors");
                }
            }
        }

        private bool HasDocumentErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public bool HasDocumentErrors {
            get {
                return this.HasDocumentErrorsField;
            }
            set {
                if ((this.HasDocumentErrorsField.Equals(value) != true)) {
                    this.HasDocumentErrorsField = value;
                    this.RaisePropertyChanged("HasDocumentErrors");
                }
            }
        }

        private string ErrorTextField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string ErrorText {
            get {
                return this.ErrorTextField;
            }
            set {
                if ((object.ReferenceEquals(this.ErrorTextField, value) != true)) {
                    this.ErrorTextField = value;
                    this.RaisePropertyChanged("ErrorText");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="Document.PagesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Page")]
        public class PagesType : System.Collections.ObjectModel.ObservableCollection<Page> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class LoadDocumentResultRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadDocumentResult", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public LoadDocumentResultRequestBody Body;

        public LoadDocumentResultRequest() {
        }

        public LoadDocumentResultRequest(LoadDocumentResultRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LoadDocumentResultRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int documentId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string fileName;

        public LoadDocumentResultRequestBody() {
        }

        public LoadDocumentResultRequestBody(int documentId, string fileName) {
            this.documentId = documentId;
            this.fileName = fileName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class LoadDocumentResultResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadDocumentResultResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.LoadDocumentResultResponseBody Body;
        
        public LoadDocumentResultResponse() {
        }
        
        public LoadDocumentResultResponse(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.LoadDocumentResultResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class LoadDocumentResultResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File @return;
        
        public LoadDocumentResultResponseBody() {
        }
        
        public LoadDocumentResultResponseBody(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File @return) {
            this.@return = @return;
        }
    }

        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatchType", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchTypeRequestBody Body;
        
        public GetBatchTypeRequest() {
        }
        
        public GetBatchTypeRequest(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchTypeRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchTypeId;
        
        public GetBatchTypeRequestBody() {
        }
        
        public GetBatchTypeRequestBody(int batchTypeId) {
            this.batchTypeId = batchTypeId;
        }
    }

        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatchTypeResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchTypeResponseBody Body;
        
        public GetBatchTypeResponse() {
        }
        
        public GetBatchTypeResponse(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchTypeResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchTypeResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.BatchType @return;
        
        public GetBatchTypeResponseBody() {
        }
        
        public GetBatchTypeResponseBody(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.BatchType @return) {
            this.@return = @return;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchRequestBody Body;
        
        public GetBatchRequest() {
        }
        
        public GetBatchRequest(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetBatchRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        public GetBatchRequestBody() {
        }
        
        public GetBatchRequestBody(int batchId) {
            this.batchId = batchId;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetBatchResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetBatchResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetBatchResponseBody Body;

        public GetBatchResponse() {
        }

        public GetBatchResponse(GetBatchResponseBody Body) {
            this.Body = Body;
        }
    }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetBatchResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch @return;
        
        public GetBatchResponseBody() {
        }
        
        public GetBatchResponseBody(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch @return) {
            this.@return = @return;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="DetailedBatch", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class DetailedBatch : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private int BatchTypeIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int BatchTypeId {
            get {
                return this.BatchTypeIdField;
            }
            set {
                if ((this.BatchTypeIdField.Equals(value) != true)) {
                    this.BatchTypeIdField = value;
                    this.RaisePropertyChanged("BatchTypeId");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private string DescriptionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string Description {
            get {
                return this.DescriptionField;
            }
            set {
                if ((object.ReferenceEquals(this.DescriptionField, value) != true)) {
                    this.DescriptionField = value;
                    this.RaisePropertyChanged("Description");
                }
            }
        }

        private PropertiesType PropertiesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public PropertiesType Properties {
            get {
                return this.PropertiesField;
            }
            set {
                if ((object.ReferenceEquals(this.PropertiesField, value) != true)) {
                    this.PropertiesField = value;
                    this.RaisePropertyChanged("Properties");
                }
            }
        }

        private int PropertiesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int PropertiesCount {
            get {
                return this.PropertiesCountField;
            }
            set {
                if ((this.PropertiesCountField.Equals(value) != true)) {
                    this.PropertiesCountField = value;
                    this.RaisePropertyChanged("PropertiesCount");
                }
            }
        }

        private long CreationDateField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public long CreationDate {
            get {
                return this.CreationDateField;
            }
            set {
                if ((this.CreationDateField.Equals(value) != true)) {
                    this.CreationDateField = value;
                    this.RaisePropertyChanged("CreationDate");
                }
            }
        }

        private int DocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public int DocumentsCount {
            get {
                return this.DocumentsCountField;
            }
            set {
                if ((this.DocumentsCountField.Equals(value) != true)) {
                    this.DocumentsCountField = value;
                    this.RaisePropertyChanged("DocumentsCount");
                }
            }
        }

        private int PagesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int PagesCount {
            get {
                return this.PagesCountField;
            }
            set {
                if ((this.PagesCountField.Equals(value) != true)) {
                    this.PagesCountField = value;
                    this.RaisePropertyChanged("PagesCount");
                }
            }
        }

        private int RecognizedSymbolsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public int RecognizedSymbolsCount {
            get {
                return this.RecognizedSymbolsCountField;
            }
            set {
                if ((this.RecognizedSymbolsCountField.Equals(value) != true)) {
                    this.RecognizedSymbolsCountField = value;
                    this.RaisePropertyChanged("RecognizedSymbolsCount");
                }
            }
        }

        private int VerificationSymbolsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public int VerificationSymbolsCount {
            get {
                return this.VerificationSymbolsCountField;
            }
            set {
                if ((this.VerificationSymbolsCountField.Equals(value) != true)) {
                    this.VerificationSymbolsCountField = value;
                    this.RaisePropertyChanged("VerificationSymbolsCount");
                }
            }
        }

        private int UncertainSymbolsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public int UncertainSymbolsCount {
            get {
                return this.UncertainSymbolsCountField;
            }
            set {
                if ((this.UncertainSymbolsCountField.Equals(value) != true)) {
                    this.UncertainSymbolsCountField = value;
                    this.RaisePropertyChanged("UncertainSymbolsCount");
                }
            }
        }

        private int AssembledDocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public int AssembledDocumentsCount {
            get {
                return this.AssembledDocumentsCountField;
            }
            set {
                if ((this.AssembledDocumentsCountField.Equals(value) != true)) {
                    this.AssembledDocumentsCountField = value;
                    this.RaisePropertyChanged("AssembledDocumentsCount");
                }
            }
        }

        private int RecognizedDocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public int RecognizedDocumentsCount {
            get {
                return this.RecognizedDocumentsCountField;
            }
            set {
                if ((this.RecognizedDocumentsCountField.Equals(value) != true)) {
                    this.RecognizedDocumentsCountField = value;
                    this.RaisePropertyChanged("RecognizedDocumentsCount");
                }
            }
        }

        private int VerifiedDocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public int VerifiedDocumentsCount {
            get {
                return this.VerifiedDocumentsCountField;
            }
            set {
                if ((this.VerifiedDocumentsCountField.Equals(value) != true)) {
                    this.VerifiedDocumentsCountField = value;
                    this.RaisePropertyChanged("VerifiedDocumentsCount");
                }
            }
        }

        private int ExportedDocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=16)]
        public int ExportedDocumentsCount {
            get {
                return this.ExportedDocumentsCountField;
            }
            set {
                if ((this.ExportedDocumentsCountField.Equals(value) != true)) {
                    this.ExportedDocumentsCountField = value;
                    this.RaisePropertyChanged("ExportedDocumentsCount");
                }
            }
        }

        private int StageExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=17)]
        public int StageExternalId {
            get {
                return this.StageExternalIdField;
            }
            set {
                if ((this.StageExternalIdField.Equals(value) != true)) {
                    this.StageExternalIdField = value;
                    this.RaisePropertyChanged("StageExternalId");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="DetailedBatch.PropertiesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="RegistrationProperty")]
        public class PropertiesType : System.Collections.ObjectModel.ObservableCollection<RegistrationProperty> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetDetailedBatchRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDetailedBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetDetailedBatchRequestBody Body;

        public GetDetailedBatchRequest() {
        }

        public GetDetailedBatchRequest(GetDetailedBatchRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetDetailedBatchRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;

        public GetDetailedBatchRequestBody() {
        }

        public GetDetailedBatchRequestBody(int batchId) {
            this.batchId = batchId;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDetailedBatchResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDetailedBatchResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDetailedBatchResponseBody Body;
        
        public GetDetailedBatchResponse() {
        }
        
        public GetDetailedBatchResponse(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDetailedBatchResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetDetailedBatchResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public DetailedBatch @return;

        public GetDetailedBatchResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class UpdateBatchRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="UpdateBatch", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.UpdateBatchRequestBody Body;
        
        public UpdateBatchRequest() {
        }
        
        public UpdateBatchRequest(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.UpdateBatchRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UpdateBatchRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public Batch batch;

        public UpdateBatchRequestBody() {
        }

        public UpdateBatchRequestBody(int sessionId, Batch batch) {
            this.sessionId = sessionId;
            this.batch = batch;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class UpdateBatchResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="UpdateBatchResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public UpdateBatchResponseBody Body;

        public UpdateBatchResponse() {
        }

        public UpdateBatchResponse(UpdateBatchResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UpdateBatchResponseBody {

        public UpdateBatchResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="DocumentEx", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class DocumentEx : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private PagesType PagesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public PagesType Pages {
            get {
                return this.PagesField;
            }
            set {
                if ((object.ReferenceEquals(this.PagesField, value) != true)) {
                    this.PagesField = value;
                    this.RaisePropertyChanged("Pages");
                }
            }
        }

        private int PageCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int PageCount {
            get {
                return this.PageCountField;
            }
            set {
                if ((this.PageCountField.Equals(value) != true)) {
                    this.PageCountField = value;
                    this.RaisePropertyChanged("PageCount");
                }
            }
        }

        private bool IsProcessedField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool IsProcessed {
            get {
                return this.IsProcessedField;
            }
            set {
                if ((this.IsProcessedField.Equals(value) != true)) {
                    this.IsProcessedField = value;
                    this.RaisePropertyChanged("IsProcessed");
                }
            }
        }

        private bool HasProcessingErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public bool HasProcessingErrors {
            get {
                return this.HasProcessingErrorsField;
            }
            set {
                if ((this.HasProcessingErrorsField.Equals(value) != true)) {
                    this.HasProcessingErrorsField = value;
                    this.RaisePropertyChanged("HasProcessingErrors");
                }
            }
        }

        private bool HasDocumentErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public bool HasDocumentErrors {
            get {
                return this.HasDocumentErrorsField;
            }
            set {
                if ((this.HasDocumentErrorsField.Equals(value) != true)) {
                    this.HasDocumentErrorsField = value;
                    this.RaisePropertyChanged("HasDocumentErrors");
                }
            }
        }

        private string ErrorTextField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string ErrorText {
            get {
                return this.ErrorTextField;
            }
            set {
                if ((object.ReferenceEquals(this.ErrorTextField, value) != true)) {
                    this.ErrorTextField = value;
                    this.RaisePropertyChanged("ErrorText");
                }
            }
        }

        private string ExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string ExternalId {
            get {
                return this.ExternalIdField;
            }
            set {
                if ((object.ReferenceEquals(this.ExternalIdField, value) != true)) {
                    this.ExternalIdField = value;
                    this.RaisePropertyChanged("ExternalId");
                }
            }
        }

        private PropertiesType PropertiesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public PropertiesType Properties {
            get {
                return this.PropertiesField;
            }
            set {
                if ((object.ReferenceEquals(this.PropertiesField, value) != true)) {
                    this.PropertiesField = value;
                    this.RaisePropertyChanged("Properties");
                }
            }
        }

        private int PropertiesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int PropertiesCount {
            get {
                return this.PropertiesCountField;
            }
            set {
                if ((this.PropertiesCountField.Equals(value) != true)) {
                    this.PropertiesCountField = value;
                    this.RaisePropertyChanged("PropertiesCount");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private int FileVersionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public int FileVersion {
            get {
                return this.FileVersionField;
            }
            set {
                if ((this.FileVersionField.Equals(value) != true)) {
                    this.FileVersionField = value;
                    this.RaisePropertyChanged("FileVersion");
                }
            }
        }

        private int OwnerIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public int OwnerId {
            get {
                return this.OwnerIdField;
            }
            set {
                if ((this.OwnerIdField.Equals(value) != true)) {
                    this.OwnerIdField = value;
                    this.RaisePropertyChanged("OwnerId");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="DocumentEx.PagesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Page")]
        public class PagesType : System.Collections.ObjectModel.ObservableCollection<Page> {
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="DocumentEx.PropertiesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="RegistrationProperty")]
        public class PropertiesType : System.Collections.ObjectModel.ObservableCollection<RegistrationProperty> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocument", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequestBody Body;
        
        public GetDocumentRequest() {
        }
        
        public GetDocumentRequest(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int documentId;
        
        public GetDocumentRequestBody() {
        }
        
        public GetDocumentRequestBody(int batchId, int documentId) {
            this.batchId = batchId;
            this.documentId = documentId;
        }
    }

        [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetDocumentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentResponseBody Body;
        
        public GetDocumentResponse() {
        }
        
        public GetDocumentResponse(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetDocumentResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx @return;
        
        public GetDocumentResponseBody() {
        }
        
        public GetDocumentResponseBody(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx @return) {
            this.@return = @return;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewDocumentExRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewDocumentEx", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewDocumentExRequestBody Body;

        public AddNewDocumentExRequest() {
        }

        public AddNewDocumentExRequest(AddNewDocumentExRequestBody Body) {
            this.Body = Body;
        }
    }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewDocumentExRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public bool excludeFromAutomaticAssembling;
        
        public AddNewDocumentExRequestBody() {
        }
        
        public AddNewDocumentExRequestBody(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, bool excludeFromAutomaticAssembling) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.document = document;
            this.file = file;
            this.excludeFromAutomaticAssembling = excludeFromAutomaticAssembling;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewDocumentExResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewDocumentExResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewDocumentExResponseBody Body;

        public AddNewDocumentExResponse() {
        }

        public AddNewDocumentExResponse(AddNewDocumentExResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewDocumentExResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public AddNewDocumentExResponseBody() {
        }
        
        public AddNewDocumentExResponseBody(int @return) {
            this.@return = @return;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="PageEx", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class PageEx : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string SourceFileNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string SourceFileName {
            get {
                return this.SourceFileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.SourceFileNameField, value) != true)) {
                    this.SourceFileNameField = value;
                    this.RaisePropertyChanged("SourceFileName");
                }
            }
        }

        private int SourcePageNumberField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int SourcePageNumber {
            get {
                return this.SourcePageNumberField;
            }
            set {
                if ((this.SourcePageNumberField.Equals(value) != true)) {
                    this.SourcePageNumberField = value;
                    this.RaisePropertyChanged("SourcePageNumber");
                }
            }
        }

        private string ErrorTextField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public string ErrorText {
            get {
                return this.ErrorTextField;
            }
            set {
                if ((object.ReferenceEquals(this.ErrorTextField, value) != true)) {
                    this.ErrorTextField = value;
                    this.RaisePropertyChanged("ErrorText");
                }
            }
        }

        private string ExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string ExternalId {
            get {
                return this.ExternalIdField;
            }
            set {
                if ((object.ReferenceEquals(this.ExternalIdField, value) != true)) {
                    this.ExternalIdField = value;
                    this.RaisePropertyChanged("ExternalId");
                }
            }
        }

        private string SourceDetailsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string SourceDetails {
            get {
                return this.SourceDetailsField;
            }
            set {
                if ((object.ReferenceEquals(this.SourceDetailsField, value) != true)) {
                    this.SourceDetailsField = value;
                    this.RaisePropertyChanged("SourceDetails");
                }
            }
        }

        private int PreviousPageIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int PreviousPageId {
            get {
                return this.PreviousPageIdField;
            }
            set {
                if ((this.PreviousPageIdField.Equals(value) != true)) {
                    this.PreviousPageIdField = value;
                    this.RaisePropertyChanged("PreviousPageId");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewPageExRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewPageEx", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewPageExRequestBody Body;

        public AddNewPageExRequest() {
        }

        public AddNewPageExRequest(AddNewPageExRequestBody Body) {
            this.Body = Body;
        }
    }

        [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewPageExRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int documentId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file;
        
        public AddNewPageExRequestBody() {
        }
        
        public AddNewPageExRequestBody(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.sessionId = sessionId;
            this.batchId = batchId;
            this.documentId = documentId;
            this.page = page;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class AddNewPageExResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewPageExResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewPageExResponseBody Body;

        public AddNewPageExResponse() {
        }

        public AddNewPageExResponse(AddNewPageExResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewPageExResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public AddNewPageExResponseBody() {
        }
        
        public AddNewPageExResponseBody(int @return) {
            this.@return = @return;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class ReplacePageImageRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="ReplacePageImage", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public ReplacePageImageRequestBody Body;

        public ReplacePageImageRequest() {
        }

        public ReplacePageImageRequest(ReplacePageImageRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ReplacePageImageRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int documentId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int pageId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public File file;

        public ReplacePageImageRequestBody() {
        }

        public ReplacePageImageRequestBody(int sessionId, int documentId, int pageId, File file) {
            this.sessionId = sessionId;
            this.documentId = documentId;
            this.pageId = pageId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class ReplacePageImageResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="ReplacePageImageResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public ReplacePageImageResponseBody Body;

        public ReplacePageImageResponse() {
        }

        public ReplacePageImageResponse(ReplacePageImageResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ReplacePageImageResponseBody {

        public ReplacePageImageResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class LoadCustomFileRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadCustomFile", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public LoadCustomFileRequestBody Body;

        public LoadCustomFileRequest() {
        }

        public LoadCustomFileRequest(LoadCustomFileRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LoadCustomFileRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public string fileName;

        public LoadCustomFileRequestBody() {
        }

        public LoadCustomFileRequestBody(string fileName) {
            this.fileName = fileName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class LoadCustomFileResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadCustomFileResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public LoadCustomFileResponseBody Body;

        public LoadCustomFileResponse() {
        }

        public LoadCustomFileResponse(LoadCustomFileResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LoadCustomFileResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public File @return;

        public LoadCustomFileResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SaveCustomFileRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SaveCustomFile", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SaveCustomFileRequestBody Body;

        public SaveCustomFileRequest() {
        }

        public SaveCustomFileRequest(SaveCustomFileRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SaveCustomFileRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public File file;

        public SaveCustomFileRequestBody() {
        }

        public SaveCustomFileRequestBody(int sessionId, File file) {
            this.sessionId = sessionId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SaveCustomFileResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SaveCustomFileResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SaveCustomFileResponseBody Body;

        public SaveCustomFileResponse() {
        }

        public SaveCustomFileResponse(SaveCustomFileResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SaveCustomFileResponseBody {

        public SaveCustomFileResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class RemoveCustomFileRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="RemoveCustomFile", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public RemoveCustomFileRequestBody Body;

        public RemoveCustomFileRequest() {
        }

        public RemoveCustomFileRequest(RemoveCustomFileRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RemoveCustomFileRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string fileName;

        public RemoveCustomFileRequestBody() {
        }

        public RemoveCustomFileRequestBody(int sessionId, string fileName) {
            this.sessionId = sessionId;
            this.fileName = fileName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class RemoveCustomFileResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="RemoveCustomFileResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public RemoveCustomFileResponseBody Body;

        public RemoveCustomFileResponse() {
        }

        public RemoveCustomFileResponse(RemoveCustomFileResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RemoveCustomFileResponseBody {

        public RemoveCustomFileResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class LoadAttachmentRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadAttachment", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public LoadAttachmentRequestBody Body;

        public LoadAttachmentRequest() {
        }

        public LoadAttachmentRequest(LoadAttachmentRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LoadAttachmentRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int type;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int objectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int batchId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string fileName;

        public LoadAttachmentRequestBody() {
        }

        public LoadAttachmentRequestBody(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            this.sessionId = sessionId;
            this.type = type;
            this.objectId = objectId;
            this.batchId = batchId;
            this.projectId = projectId;
            this.fileName = fileName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class LoadAttachmentResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="LoadAttachmentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public LoadAttachmentResponseBody Body;

        public LoadAttachmentResponse() {
        }

        public LoadAttachmentResponse(LoadAttachmentResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LoadAttachmentResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public File @return;

        public LoadAttachmentResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SaveAttachmentRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SaveAttachment", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SaveAttachmentRequestBody Body;

        public SaveAttachmentRequest() {
        }

        public SaveAttachmentRequest(SaveAttachmentRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SaveAttachmentRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int type;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int objectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int batchId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public File file;

        public SaveAttachmentRequestBody() {
        }

        public SaveAttachmentRequestBody(int sessionId, int type, int objectId, int batchId, int projectId, File file) {
            this.sessionId = sessionId;
            this.type = type;
            this.objectId = objectId;
            this.batchId = batchId;
            this.projectId = projectId;
            this.file = file;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SaveAttachmentResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SaveAttachmentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SaveAttachmentResponseBody Body;

        public SaveAttachmentResponse() {
        }

        public SaveAttachmentResponse(SaveAttachmentResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SaveAttachmentResponseBody {

        public SaveAttachmentResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class RemoveAttachmentRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="RemoveAttachment", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public RemoveAttachmentRequestBody Body;

        public RemoveAttachmentRequest() {
        }

        public RemoveAttachmentRequest(RemoveAttachmentRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RemoveAttachmentRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int type;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int objectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int batchId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string fileName;

        public RemoveAttachmentRequestBody() {
        }

        public RemoveAttachmentRequestBody(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            this.sessionId = sessionId;
            this.type = type;
            this.objectId = objectId;
            this.batchId = batchId;
            this.projectId = projectId;
            this.fileName = fileName;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class RemoveAttachmentResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="RemoveAttachmentResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public RemoveAttachmentResponseBody Body;

        public RemoveAttachmentResponse() {
        }

        public RemoveAttachmentResponse(RemoveAttachmentResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RemoveAttachmentResponseBody {

        public RemoveAttachmentResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="LogRecord", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class LogRecord : object, System.ComponentModel.INotifyPropertyChanged {
        private int SessionIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int SessionId {
            get {
                return this.SessionIdField;
            }
            set {
                if ((this.SessionIdField.Equals(value) != true)) {
                    this.SessionIdField = value;
                    this.RaisePropertyChanged("SessionId");
                }
            }
        }

        private string MachineIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string MachineId {
            get {
                return this.MachineIdField;
            }
            set {
                if ((object.ReferenceEquals(this.MachineIdField, value) != true)) {
                    this.MachineIdField = value;
                    this.RaisePropertyChanged("MachineId");
                }
            }
        }

        private int RoleIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int RoleId {
            get {
                return this.RoleIdField;
            }
            set {
                if ((this.RoleIdField.Equals(value) != true)) {
                    this.RoleIdField = value;
                    this.RaisePropertyChanged("RoleId");
                }
            }
        }

        private int TaskIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int TaskId {
            get {
                return this.TaskIdField;
            }
            set {
                if ((this.TaskIdField.Equals(value) != true)) {
                    this.TaskIdField = value;
                    this.RaisePropertyChanged("TaskId");
                }
            }
        }

        private int ProjectIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int ProjectId {
            get {
                return this.ProjectIdField;
            }
            set {
                if ((this.ProjectIdField.Equals(value) != true)) {
                    this.ProjectIdField = value;
                    this.RaisePropertyChanged("ProjectId");
                }
            }
        }

        private int BatchIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public int BatchId {
            get {
                return this.BatchIdField;
            }
            set {
                if ((this.BatchIdField.Equals(value) != true)) {
                    this.BatchIdField = value;
                    this.RaisePropertyChanged("BatchId");
                }
            }
        }

        private int DocumentIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int DocumentId {
            get {
                return this.DocumentIdField;
            }
            set {
                if ((this.DocumentIdField.Equals(value) != true)) {
                    this.DocumentIdField = value;
                    this.RaisePropertyChanged("DocumentId");
                }
            }
        }

        private int PageIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public int PageId {
            get {
                return this.PageIdField;
            }
            set {
                if ((this.PageIdField.Equals(value) != true)) {
                    this.PageIdField = value;
                    this.RaisePropertyChanged("PageId");
                }
            }
        }

        private string CommentField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string Comment {
            get {
                return this.CommentField;
            }
            set {
                if ((object.ReferenceEquals(this.CommentField, value) != true)) {
                    this.CommentField = value;
                    this.RaisePropertyChanged("Comment");
                }
            }
        }

        private string DetailsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public string Details {
            get {
                return this.DetailsField;
            }
            set {
                if ((object.ReferenceEquals(this.DetailsField, value) != true)) {
                    this.DetailsField = value;
                    this.RaisePropertyChanged("Details");
                }
            }
        }

        private long TimeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public long Time {
            get {
                return this.TimeField;
            }
            set {
                if ((this.TimeField.Equals(value) != true)) {
                    this.TimeField = value;
                    this.RaisePropertyChanged("Time");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Task", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Task : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private int ProjectIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ProjectId {
            get {
                return this.ProjectIdField;
            }
            set {
                if ((this.ProjectIdField.Equals(value) != true)) {
                    this.ProjectIdField = value;
                    this.RaisePropertyChanged("ProjectId");
                }
            }
        }

        private int BatchIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int BatchId {
            get {
                return this.BatchIdField;
            }
            set {
                if ((this.BatchIdField.Equals(value) != true)) {
                    this.BatchIdField = value;
                    this.RaisePropertyChanged("BatchId");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private uint StatusField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public uint Status {
            get {
                return this.StatusField;
            }
            set {
                if ((this.StatusField.Equals(value) != true)) {
                    this.StatusField = value;
                    this.RaisePropertyChanged("Status");
                }
            }
        }

        private long CreationTimeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public long CreationTime {
            get {
                return this.CreationTimeField;
            }
            set {
                if ((this.CreationTimeField.Equals(value) != true)) {
                    this.CreationTimeField = value;
                    this.RaisePropertyChanged("CreationTime");
                }
            }
        }

        private long ModificationTimeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public long ModificationTime {
            get {
                return this.ModificationTimeField;
            }
            set {
                if ((this.ModificationTimeField.Equals(value) != true)) {
                    this.ModificationTimeField = value;
                    this.RaisePropertyChanged("ModificationTime");
                }
            }
        }

        private string CommentField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string Comment {
            get {
                return this.CommentField;
            }
            set {
                if ((object.ReferenceEquals(this.CommentField, value) != true)) {
                    this.CommentField = value;
                    this.RaisePropertyChanged("Comment");
                }
            }
        }

        private int StageTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public int StageType {
            get {
                return this.StageTypeField;
            }
            set {
                if ((this.StageTypeField.Equals(value) != true)) {
                    this.StageTypeField = value;
                    this.RaisePropertyChanged("StageType");
                }
            }
        }

        private int UserIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int UserId {
            get {
                return this.UserIdField;
            }
            set {
                if ((this.UserIdField.Equals(value) != true)) {
                    this.UserIdField = value;
                    this.RaisePropertyChanged("UserId");
                }
            }
        }

        private int FlagsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public int Flags {
            get {
                return this.FlagsField;
            }
            set {
                if ((this.FlagsField.Equals(value) != true)) {
                    this.FlagsField = value;
                    this.RaisePropertyChanged("Flags");
                }
            }
        }

        private int CreatorIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public int CreatorId {
            get {
                return this.CreatorIdField;
            }
            set {
                if ((this.CreatorIdField.Equals(value) != true)) {
                    this.CreatorIdField = value;
                    this.RaisePropertyChanged("CreatorId");
                }
            }
        }

        private string BatchNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string BatchName {
            get {
                return this.BatchNameField;
            }
            set {
                if ((object.ReferenceEquals(this.BatchNameField, value) != true)) {
                    this.BatchNameField = value;
                    this.RaisePropertyChanged("BatchName");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskList", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskList : object, System.ComponentModel.INotifyPropertyChanged {
        private TasksType TasksField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TasksType Tasks {
            get {
                return this.TasksField;
            }
            set {
                if ((object.ReferenceEquals(this.TasksField, value) != true)) {
                    this.TasksField = value;
                    this.RaisePropertyChanged("Tasks");
                }
            }
        }

        private int TasksCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int TasksCount {
            get {
                return this.TasksCountField;
            }
            set {
                if ((this.TasksCountField.Equals(value) != true)) {
                    this.TasksCountField = value;
                    this.RaisePropertyChanged("TasksCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="TaskList.TasksType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Task")]
        public class TasksType : System.Collections.ObjectModel.ObservableCollection<Task> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetAvailableTasksRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasks", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksRequestBody Body;

        public GetAvailableTasksRequest() {
        }

        public GetAvailableTasksRequest(GetAvailableTasksRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int processingStage;

        public GetAvailableTasksRequestBody() {
        }

        public GetAvailableTasksRequestBody(int sessionId, int projectId, int processingStage) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.processingStage = processingStage;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetAvailableTasksResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksResponseBody Body;

        public GetAvailableTasksResponse() {
        }

        public GetAvailableTasksResponse(GetAvailableTasksResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TaskList @return;

        public GetAvailableTasksResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetAvailableTasksByStageIdRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageId", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdRequestBody Body;

        public GetAvailableTasksByStageIdRequest() {
        }

        public GetAvailableTasksByStageIdRequest(GetAvailableTasksByStageIdRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksByStageIdRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public stageIds stageIds;

        public GetAvailableTasksByStageIdRequestBody() {
        }

        public GetAvailableTasksByStageIdRequestBody(int sessionId, int projectId, stageIds stageIds) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.stageIds = stageIds;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetAvailableTasksByStageIdResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageIdResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdResponseBody Body;

        public GetAvailableTasksByStageIdResponse() {
        }

        public GetAvailableTasksByStageIdResponse(GetAvailableTasksByStageIdResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksByStageIdResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TaskList @return;

        public GetAvailableTasksByStageIdResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskInfoRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskInfo", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskInfoRequestBody Body;

        public GetTaskInfoRequest() {
        }

        public GetTaskInfoRequest(GetTaskInfoRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetTaskInfoRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int taskId;

        public GetTaskInfoRequestBody() {
        }

        public GetTaskInfoRequestBody(int taskId) {
            this.taskId = taskId;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskInfoResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskInfoResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskInfoResponseBody Body;

        public GetTaskInfoResponse() {
        }

        public GetTaskInfoResponse(GetTaskInfoResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskInfoResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Task @return;
        
        public GetTaskInfoResponseBody() {
        }
        
        public GetTaskInfoResponseBody(Task @return) {
            this.@return = @return;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskExt", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskExt : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private int ProjectIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ProjectId {
            get {
                return this.ProjectIdField;
            }
            set {
                if ((this.ProjectIdField.Equals(value) != true)) {
                    this.ProjectIdField = value;
                    this.RaisePropertyChanged("ProjectId");
                }
            }
        }

        private int BatchIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int BatchId {
            get {
                return this.BatchIdField;
            }
            set {
                if ((this.BatchIdField.Equals(value) != true)) {
                    this.BatchIdField = value;
                    this.RaisePropertyChanged("BatchId");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private uint StatusField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public uint Status {
            get {
                return this.StatusField;
            }
            set {
                if ((this.StatusField.Equals(value) != true)) {
                    this.StatusField = value;
                    this.RaisePropertyChanged("Status");
                }
            }
        }

        private long CreationTimeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public long CreationTime {
            get {
                return this.CreationTimeField;
            }
            set {
                if ((this.CreationTimeField.Equals(value) != true)) {
                    this.CreationTimeField = value;
                    this.RaisePropertyChanged("CreationTime");
                }
            }
        }

        private long ModificationTimeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public long ModificationTime {
            get {
                return this.ModificationTimeField;
            }
            set {
                if ((this.ModificationTimeField.Equals(value) != true)) {
                    this.ModificationTimeField = value;
                    this.RaisePropertyChanged("ModificationTime");
                }
            }
        }

        private string CommentField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string Comment {
            get {
                return this.CommentField;
            }
            set {
                if ((object.ReferenceEquals(this.CommentField, value) != true)) {
                    this.CommentField = value;
                    this.RaisePropertyChanged("Comment");
                }
            }
        }

        private int StageTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public int StageType {
            get {
                return this.StageTypeField;
            }
            set {
                if ((this.StageTypeField.Equals(value) != true)) {
                    this.StageTypeField = value;
                    this.RaisePropertyChanged("StageType");
                }
            }
        }

        private int UserIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int UserId {
            get {
                return this.UserIdField;
            }
            set {
                if ((this.UserIdField.Equals(value) != true)) {
                    this.UserIdField = value;
                    this.RaisePropertyChanged("UserId");
                }
            }
        }

        private int FlagsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public int Flags {
            get {
                return this.FlagsField;
            }
            set {
                if ((this.FlagsField.Equals(value) != true)) {
                    this.FlagsField = value;
                    this.RaisePropertyChanged("Flags");
                }
            }
        }

        private int CreatorIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public int CreatorId {
            get {
                return this.CreatorIdField;
            }
            set {
                if ((this.CreatorIdField.Equals(value) != true)) {
                    this.CreatorIdField = value;
                    this.RaisePropertyChanged("CreatorId");
                }
            }
        }

        private string BatchNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public string BatchName {
            get {
                return this.BatchNameField;
            }
            set {
                if ((object.ReferenceEquals(this.BatchNameField, value) != true)) {
                    this.BatchNameField = value;
                    this.RaisePropertyChanged("BatchName");
                }
            }
        }

        private int StageExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public int StageExternalId {
            get {
                return this.StageExternalIdField;
            }
            set {
                if ((this.StageExternalIdField.Equals(value) != true)) {
                    this.StageExternalIdField = value;
                    this.RaisePropertyChanged("StageExternalId");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskInfoExtRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskInfoExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskInfoExtRequestBody Body;

        public GetTaskInfoExtRequest() {
        }

        public GetTaskInfoExtRequest(GetTaskInfoExtRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetTaskInfoExtRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int taskId;

        public GetTaskInfoExtRequestBody() {
        }

        public GetTaskInfoExtRequestBody(int taskId) {
            this.taskId = taskId;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskInfoExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskInfoExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskInfoExtResponseBody Body;
        
        public GetTaskInfoExtResponse() {
        }
        
        public GetTaskInfoExtResponse(GetTaskInfoExtResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskInfoExtResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskExt @return;
        
        public GetTaskInfoExtResponseBody() {
        }
        
        public GetTaskInfoExtResponseBody(TaskExt @return) {
            this.@return = @return;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class CreateTaskRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateTask", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateTaskRequestBody Body;

        public CreateTaskRequest() {
        }

        public CreateTaskRequest(CreateTaskRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class CreateTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int stageExternalId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int priority;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string comment;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int userId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=5)]
        public docIds docIds;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public bool setAsCurrentTask;
        
        public CreateTaskRequestBody() {
        }
        
        public CreateTaskRequestBody(int sessionId, int stageExternalId, int priority, string comment, int userId, docIds docIds, bool setAsCurrentTask) {
            this.sessionId = sessionId;
            this.stageExternalId = stageExternalId;
            this.priority = priority;
            this.comment = comment;
            this.userId = userId;
            this.docIds = docIds;
            this.setAsCurrentTask = setAsCurrentTask;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class CreateTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateTaskResponseBody Body;
        
        public CreateTaskResponse() {
        }
        
        public CreateTaskResponse(CreateTaskResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class CreateTaskResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public CreateTaskResponseBody() {
        }
        
        public CreateTaskResponseBody(int @return) {
            this.@return = @return;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskPage", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskPage : object, System.ComponentModel.INotifyPropertyChanged {
        private int PageIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int PageId {
            get {
                return this.PageIdField;
            }
            set {
                if ((this.PageIdField.Equals(value) != true)) {
                    this.PageIdField = value;
                    this.RaisePropertyChanged("PageId");
                }
            }
        }

        private int UncertainSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int UncertainSymbols {
            get {
                return this.UncertainSymbolsField;
            }
            set {
                if ((this.UncertainSymbolsField.Equals(value) != true)) {
                    this.UncertainSymbolsField = value;
                    this.RaisePropertyChanged("UncertainSymbols");
                }
            }
        }

        private int VerificationSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int VerificationSymbols {
            get {
                return this.VerificationSymbolsField;
            }
            set {
                if ((this.VerificationSymbolsField.Equals(value) != true)) {
                    this.VerificationSymbolsField = value;
                    this.RaisePropertyChanged("VerificationSymbols");
                }
            }
        }

        private int TotalSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int TotalSymbols {
            get {
                return this.TotalSymbolsField;
            }
            set {
                if ((this.TotalSymbolsField.Equals(value) != true)) {
                    this.TotalSymbolsField = value;
                    this.RaisePropertyChanged("TotalSymbols");
                }
            }
        }

        private string CommentField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public string Comment {
            get {
                return this.CommentField;
            }
            set {
                if ((object.ReferenceEquals(this.CommentField, value) != true)) {
                    this.CommentField = value;
                    this.RaisePropertyChanged("Comment");
                }
            }
        }

        private string ImageFileNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public string ImageFileName {
            get {
                return this.ImageFileNameField;
            }
            set {
                if ((object.ReferenceEquals(this.ImageFileNameField, value) != true)) {
                    this.ImageFileNameField = value;
                    this.RaisePropertyChanged("ImageFileName");
                }
            }
        }

        private string ImageSourceDetailsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public string ImageSourceDetails {
            get {
                return this.ImageSourceDetailsField;
            }
            set {
                if ((object.ReferenceEquals(this.ImageSourceDetailsField, value) != true)) {
                    this.ImageSourceDetailsField = value;
                    this.RaisePropertyChanged("ImageSourceDetails");
                }
            }
        }

        private int ImageSourcePageNumberField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public int ImageSourcePageNumber {
            get {
                return this.ImageSourcePageNumberField;
            }
            set {
                if ((this.ImageSourcePageNumberField.Equals(value) != true)) {
                    this.ImageSourcePageNumberField = value;
                    this.RaisePropertyChanged("ImageSourcePageNumber");
                }
            }
        }

        private int ImageSourceTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public int ImageSourceType {
            get {
                return this.ImageSourceTypeField;
            }
            set {
                if ((this.ImageSourceTypeField.Equals(value) != true)) {
                    this.ImageSourceTypeField = value;
                    this.RaisePropertyChanged("ImageSourceType");
                }
            }
        }

        private int FlagsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int Flags {
            get {
                return this.FlagsField;
            }
            set {
                if ((this.FlagsField.Equals(value) != true)) {
                    this.FlagsField = value;
                    this.RaisePropertyChanged("Flags");
                }
            }
        }

        private int VersionField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public int Version {
            get {
                return this.VersionField;
            }
            set {
                if ((this.VersionField.Equals(value) != true)) {
                    this.VersionField = value;
                    this.RaisePropertyChanged("Version");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskDocument", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskDocument : object, System.ComponentModel.INotifyPropertyChanged {
        private int BatchIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int BatchId {
            get {
                return this.BatchIdField;
            }
            set {
                if ((this.BatchIdField.Equals(value) != true)) {
                    this.BatchIdField = value;
                    this.RaisePropertyChanged("BatchId");
                }
            }
        }

        private int DocumentIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int DocumentId {
            get {
                return this.DocumentIdField;
            }
            set {
                if ((this.DocumentIdField.Equals(value) != true)) {
                    this.DocumentIdField = value;
                    this.RaisePropertyChanged("DocumentId");
                }
            }
        }

        private string TemplateNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string TemplateName {
            get {
                return this.TemplateNameField;
            }
            set {
                if ((object.ReferenceEquals(this.TemplateNameField, value) != true)) {
                    this.TemplateNameField = value;
                    this.RaisePropertyChanged("TemplateName");
                }
            }
        }

        private int ProcessingStageTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int ProcessingStageType {
            get {
                return this.ProcessingStageTypeField;
            }
            set {
                if ((this.ProcessingStageTypeField.Equals(value) != true)) {
                    this.ProcessingStageTypeField = value;
                    this.RaisePropertyChanged("ProcessingStageType");
                }
            }
        }

        private int UncertainSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int UncertainSymbols {
            get {
                return this.UncertainSymbolsField;
            }
            set {
                if ((this.UncertainSymbolsField.Equals(value) != true)) {
                    this.UncertainSymbolsField = value;
                    this.RaisePropertyChanged("UncertainSymbols");
                }
            }
        }

        private int VerificationSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public int VerificationSymbols {
            get {
                return this.VerificationSymbolsField;
            }
            set {
                if ((this.VerificationSymbolsField.Equals(value) != true)) {
                    this.VerificationSymbolsField = value;
                    this.RaisePropertyChanged("VerificationSymbols");
                }
            }
        }

        private int TotalSymbolsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int TotalSymbols {
            get {
                return this.TotalSymbolsField;
            }
            set {
                if ((this.TotalSymbolsField.Equals(value) != true)) {
                    this.TotalSymbolsField = value;
                    this.RaisePropertyChanged("TotalSymbols");
                }
            }
        }

        private string CommentField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string Comment {
            get {
                return this.CommentField;
            }
            set {
                if ((object.ReferenceEquals(this.CommentField, value) != true)) {
                    this.CommentField = value;
                    this.RaisePropertyChanged("Comment");
                }
            }
        }

        private string ExternalIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=8)]
        public string ExternalId {
            get {
                return this.ExternalIdField;
            }
            set {
                if ((object.ReferenceEquals(this.ExternalIdField, value) != true)) {
                    this.ExternalIdField = value;
                    this.RaisePropertyChanged("ExternalId");
                }
            }
        }

        private int PriorityField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=9)]
        public int Priority {
            get {
                return this.PriorityField;
            }
            set {
                if ((this.PriorityField.Equals(value) != true)) {
                    this.PriorityField = value;
                    this.RaisePropertyChanged("Priority");
                }
            }
        }

        private bool HasErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=10)]
        public bool HasErrors {
            get {
                return this.HasErrorsField;
            }
            set {
                if ((this.HasErrorsField.Equals(value) != true)) {
                    this.HasErrorsField = value;
                    this.RaisePropertyChanged("HasErrors");
                }
            }
        }

        private bool HasWarningsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=11)]
        public bool HasWarnings {
            get {
                return this.HasWarningsField;
            }
            set {
                if ((this.HasWarningsField.Equals(value) != true)) {
                    this.HasWarningsField = value;
                    this.RaisePropertyChanged("HasWarnings");
                }
            }
        }

        private bool HasAssemblingErrorsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=12)]
        public bool HasAssemblingErrors {
            get {
                return this.HasAssemblingErrorsField;
            }
            set {
                if ((this.HasAssemblingErrorsField.Equals(value) != true)) {
                    this.HasAssemblingErrorsField = value;
                    this.RaisePropertyChanged("HasAssemblingErrors");
                }
            }
        }

        private int FlagsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=13)]
        public int Flags {
            get {
                return this.FlagsField;
            }
            set {
                if ((this.FlagsField.Equals(value) != true)) {
                    this.FlagsField = value;
                    this.RaisePropertyChanged("Flags");
                }
            }
        }

        private PagesType PagesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=14)]
        public PagesType Pages {
            get {
                return this.PagesField;
            }
            set {
                if ((object.ReferenceEquals(this.PagesField, value) != true)) {
                    this.PagesField = value;
                    this.RaisePropertyChanged("Pages");
                }
            }
        }

        private int PagesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=15)]
        public int PagesCount {
            get {
                return this.PagesCountField;
            }
            set {
                if ((this.PagesCountField.Equals(value) != true)) {
                    this.PagesCountField = value;
                    this.RaisePropertyChanged("PagesCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="TaskDocument.PagesType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="TaskPage")]
        public class PagesType : System.Collections.ObjectModel.ObservableCollection<TaskPage> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskDocumentList", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskDocumentList : object, System.ComponentModel.INotifyPropertyChanged {
        private DocumentsType DocumentsField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public DocumentsType Documents {
            get {
                return this.DocumentsField;
            }
            set {
                if ((object.ReferenceEquals(this.DocumentsField, value) != true)) {
                    this.DocumentsField = value;
                    this.RaisePropertyChanged("Documents");
                }
            }
        }

        private int DocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int DocumentsCount {
            get {
                return this.DocumentsCountField;
            }
            set {
                if ((this.DocumentsCountField.Equals(value) != true)) {
                    this.DocumentsCountField = value;
                    this.RaisePropertyChanged("DocumentsCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="TaskDocumentList.DocumentsType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="TaskDocument")]
        public class DocumentsType : System.Collections.ObjectModel.ObservableCollection<TaskDocument> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskDocumentsRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskDocuments", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskDocumentsRequestBody Body;
        
        public GetTaskDocumentsRequest() {
        }
        
        public GetTaskDocumentsRequest(GetTaskDocumentsRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskDocumentsRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int taskId;
        
        public GetTaskDocumentsRequestBody() {
        }
        
        public GetTaskDocumentsRequestBody(int taskId) {
            this.taskId = taskId;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskDocumentsResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskDocumentsResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskDocumentsResponseBody Body;
        
        public GetTaskDocumentsResponse() {
        }
        
        public GetTaskDocumentsResponse(GetTaskDocumentsResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskDocumentsResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskDocumentList @return;
        
        public GetTaskDocumentsResponseBody() {
        }
        
        public GetTaskDocumentsResponseBody(TaskDocumentList @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class PostponeTaskRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PostponeTask", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public PostponeTaskRequestBody Body;
        
        public PostponeTaskRequest() {
        }
        
        public PostponeTaskRequest(PostponeTaskRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PostponeTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public string comment;
        
        public PostponeTaskRequestBody() {
        }
        
        public PostponeTaskRequestBody(int sessionId, int taskId, string comment) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.comment = comment;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class PostponeTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PostponeTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public PostponeTaskResponseBody Body;
        
        public PostponeTaskResponse() {
        }
        
        public PostponeTaskResponse(PostponeTaskResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PostponeTaskResponseBody {
        
        public PostponeTaskResponseBody() {
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetPostponedTasksRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetPostponedTasks", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetPostponedTasksRequestBody Body;

        public GetPostponedTasksRequest() {
        }

        public GetPostponedTasksRequest(GetPostponedTasksRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetPostponedTasksRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int processingStage;
        
        public GetPostponedTasksRequestBody() {
        }
        
        public GetPostponedTasksRequestBody(int sessionId, int projectId, int processingStage) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.processingStage = processingStage;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetPostponedTasksResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetPostponedTasksResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetPostponedTasksResponseBody Body;
        
        public GetPostponedTasksResponse() {
        }
        
        public GetPostponedTasksResponse(GetPostponedTasksResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetPostponedTasksResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskList @return;
        
        public GetPostponedTasksResponseBody() {
        }
        
        public GetPostponedTasksResponseBody(TaskList @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskToExceptionRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskToException", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskToExceptionRequestBody Body;
        
        public SendTaskToExceptionRequest() {
        }
        
        public SendTaskToExceptionRequest(SendTaskToExceptionRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SendTaskToExceptionRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public string comment;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool needPostprocessing;
        
        public SendTaskToExceptionRequestBody() {
        }
        
        public SendTaskToExceptionRequestBody(int sessionId, int taskId, string comment, bool needPostprocessing) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.comment = comment;
            this.needPostprocessing = needPostprocessing;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskToExceptionResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskToExceptionResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskToExceptionResponseBody Body;
        
        public SendTaskToExceptionResponse() {
        }
        
        public SendTaskToExceptionResponse(SendTaskToExceptionResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SendTaskToExceptionResponseBody {

        public SendTaskToExceptionResponseBody() {
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTask", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskRequestBody Body;
        
        public SendTaskRequest() {
        }
        
        public SendTaskRequest(SendTaskRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SendTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int stageId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string comment;
        
        public SendTaskRequestBody() {
        }
        
        public SendTaskRequestBody(int sessionId, int taskId, int stageId, string comment) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.stageId = stageId;
            this.comment = comment;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskResponseBody Body;
        
        public SendTaskResponse() {
        }
        
        public SendTaskResponse(SendTaskResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SendTaskResponseBody {

        public SendTaskResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TicketInfo", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TicketInfo : object, System.ComponentModel.INotifyPropertyChanged {
        private int TicketIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int TicketId {
            get {
                return this.TicketIdField;
            }
            set {
                if ((this.TicketIdField.Equals(value) != true)) {
                    this.TicketIdField = value;
                    this.RaisePropertyChanged("TicketId");
                }
            }
        }

        private string LicenseNumberField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string LicenseNumber {
            get {
                return this.LicenseNumberField;
            }
            set {
                if ((object.ReferenceEquals(this.LicenseNumberField, value) != true)) {
                    this.LicenseNumberField = value;
                    this.RaisePropertyChanged("LicenseNumber");
                }
            }
        }

        private int StationTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int StationType {
            get {
                return this.StationTypeField;
            }
            set {
                if ((this.StationTypeField.Equals(value) != true)) {
                    this.StationTypeField = value;
                    this.RaisePropertyChanged("StationType");
                }
            }
        }

        private long ExpirationDateField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public long ExpirationDate {
            get {
                return this.ExpirationDateField;
            }
            set {
                if ((this.ExpirationDateField.Equals(value) != true)) {
                    this.ExpirationDateField = value;
                    this.RaisePropertyChanged("ExpirationDate");
                }
            }
        }

        private long ExpirationPeriodField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public long ExpirationPeriod {
            get {
                return this.ExpirationPeriodField;
            }
            set {
                if ((this.ExpirationPeriodField.Equals(value) != true)) {
                    this.ExpirationPeriodField = value;
                    this.RaisePropertyChanged("ExpirationPeriod");
                }
            }
        }

        private uint AvailableModulesField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public uint AvailableModules {
            get {
                return this.AvailableModulesField;
            }
            set {
                if ((this.AvailableModulesField.Equals(value) != true)) {
                    this.AvailableModulesField = value;
                    this.RaisePropertyChanged("AvailableModules");
                }
            }
        }

        private int IssuedForSessionIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int IssuedForSessionId {
            get {
                return this.IssuedForSessionIdField;
            }
            set {
                if ((this.IssuedForSessionIdField.Equals(value) != true)) {
                    this.IssuedForSessionIdField = value;
                    this.RaisePropertyChanged("IssuedForSessionId");
                }
            }
        }

        private string SignatureField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=7)]
        public string Signature {
            get {
                return this.SignatureField;
            }
            set {
                if ((object.ReferenceEquals(this.SignatureField, value) != true)) {
                    this.SignatureField = value;
                    this.RaisePropertyChanged("Signature");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetNewTicketRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNewTicket", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetNewTicketRequestBody Body;
        
        public GetNewTicketRequest() {
        }
        
        public GetNewTicketRequest(GetNewTicketRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetNewTicketResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNewTicketResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetNewTicketResponseBody Body;
        
        public GetNewTicketResponse() {
        }
        
        public GetNewTicketResponse(GetNewTicketResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SetSettingValueRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetSettingValue", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SetSettingValueRequestBody Body;

        public SetSettingValueRequest() {
        }

        public SetSettingValueRequest(SetSettingValueRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class SetSettingValueResponseBody {

        public SetSettingValueResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="User", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class User : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private string FullNameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public string FullName {
            get {
                return this.FullNameField;
            }
            set {
                if ((object.ReferenceEquals(this.FullNameField, value) != true)) {
                    this.FullNameField = value;
                    this.RaisePropertyChanged("FullName");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetUserRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;

        public GetUserRequestBody() {
        }

        public GetUserRequestBody(int userId) {
            this.userId = userId;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="UserList", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UserList : object, System.ComponentModel.INotifyPropertyChanged {
        private UsersType UsersField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public UsersType Users {
            get {
                return this.UsersField;
            }
            set {
                if ((object.ReferenceEquals(this.UsersField, value) != true)) {
                    this.UsersField = value;
                    this.RaisePropertyChanged("Users");
                }
            }
        }

        private int UsersCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int UsersCount {
            get {
                return this.UsersCountField;
            }
            set {
                if ((this.UsersCountField.Equals(value) != true)) {
                    this.UsersCountField = value;
                    this.RaisePropertyChanged("UsersCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="UserList.UsersType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="User")]
        public class UsersType : System.Collections.ObjectModel.ObservableCollection<User> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute()]
    public class GetUsersRequestBody {

        public GetUsersRequestBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="ServerRequest", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ServerRequest : object, System.ComponentModel.INotifyPropertyChanged {
        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        private int BatchIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int BatchId {
            get {
                return this.BatchIdField;
            }
            set {
                if ((this.BatchIdField.Equals(value) != true)) {
                    this.BatchIdField = value;
                    this.RaisePropertyChanged("BatchId");
                }
            }
        }

        private int TaskIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int TaskId {
            get {
                return this.TaskIdField;
            }
            set {
                if ((this.TaskIdField.Equals(value) != true)) {
                    this.TaskIdField = value;
                    this.RaisePropertyChanged("TaskId");
                }
            }
        }

        private int SessionIdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int SessionId {
            get {
                return this.SessionIdField;
            }
            set {
                if ((this.SessionIdField.Equals(value) != true)) {
                    this.SessionIdField = value;
                    this.RaisePropertyChanged("SessionId");
                }
            }
        }

        private int StatusField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int Status {
            get {
                return this.StatusField;
            }
            set {
                if ((this.StatusField.Equals(value) != true)) {
                    this.StatusField = value;
                    this.RaisePropertyChanged("Status");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class CreateRequestRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateRequest", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateRequestRequestBody Body;

        public CreateRequestRequest() {
        }

        public CreateRequestRequest(CreateRequestRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class CreateRequestRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public ServerRequest request;

        public CreateRequestRequestBody() {
        }

        public CreateRequestRequestBody(ServerRequest request) {
            this.request = request;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Queue", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Queue : object, System.ComponentModel.INotifyPropertyChanged {
        private string NameField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }

        private int StageTypeField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int StageType {
            get {
                return this.StageTypeField;
            }
            set {
                if ((this.StageTypeField.Equals(value) != true)) {
                    this.StageTypeField = value;
                    this.RaisePropertyChanged("StageType");
                }
            }
        }

        private int TasksCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int TasksCount {
            get {
                return this.TasksCountField;
            }
            set {
                if ((this.TasksCountField.Equals(value) != true)) {
                    this.TasksCountField = value;
                    this.RaisePropertyChanged("TasksCount");
                }
            }
        }

        private int UserTasksCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int UserTasksCount {
            get {
                return this.UserTasksCountField;
            }
            set {
                if ((this.UserTasksCountField.Equals(value) != true)) {
                    this.UserTasksCountField = value;
                    this.RaisePropertyChanged("UserTasksCount");
                }
            }
        }

        private int PostponedTaskCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int PostponedTaskCount {
            get {
                return this.PostponedTaskCountField;
            }
            set {
                if ((this.PostponedTaskCountField.Equals(value) != true)) {
                    this.PostponedTaskCountField = value;
                    this.RaisePropertyChanged("PostponedTaskCount");
                }
            }
        }

        private bool IsEnabledField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=5)]
        public bool IsEnabled {
            get {
                return this.IsEnabledField;
            }
            set {
                if ((this.IsEnabledField.Equals(value) != true)) {
                    this.IsEnabledField = value;
                    this.RaisePropertyChanged("IsEnabled");
                }
            }
        }

        private int IdField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="TaskListExt", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class TaskListExt : object, System.ComponentModel.INotifyPropertyChanged {
        private TasksType TasksField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TasksType Tasks {
            get {
                return this.TasksField;
            }
            set {
                if ((object.ReferenceEquals(this.TasksField, value) != true)) {
                    this.TasksField = value;
                    this.RaisePropertyChanged("Tasks");
                }
            }
        }

        private int TasksCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int TasksCount {
            get {
                return this.TasksCountField;
            }
            set {
                if ((this.TasksCountField.Equals(value) != true)) {
                    this.TasksCountField = value;
                    this.RaisePropertyChanged("TasksCount");
                }
            }
        }

        [System.Runtime.Serialization.CollectionDataContractAttribute(Name="TaskListExt.TasksType", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="TaskExt")]
        public class TasksType : System.Collections.ObjectModel.ObservableCollection<TaskExt> {
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetAvailableTasksExtResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksExtResponseBody Body;

        public GetAvailableTasksExtResponse() {
        }

        public GetAvailableTasksExtResponse(GetAvailableTasksExtResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksExtResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TaskListExt @return;

        public GetAvailableTasksExtResponseBody() {
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableTasksByStageIdExtRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageIdExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdExtRequestBody Body;

        public GetAvailableTasksByStageIdExtRequest() {
        }

        public GetAvailableTasksByStageIdExtRequest(GetAvailableTasksByStageIdExtRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetAvailableTasksByStageIdExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public stageIds stageIds;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool onlyPrivateBatches;

        public GetAvailableTasksByStageIdExtRequestBody() {
        }

        public GetAvailableTasksByStageIdExtRequestBody(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.stageIds = stageIds;
            this.onlyPrivateBatches = onlyPrivateBatches;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableTasksByStageIdExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageIdExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdExtResponseBody Body;

        public GetAvailableTasksByStageIdExtResponse() {
        }

        public GetAvailableTasksByStageIdExtResponse(GetAvailableTasksByStageIdExtResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetAvailableTasksByStageIdExtResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public TaskListExt @return;

        public GetAvailableTasksByStageIdExtResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="UserStatistics", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class UserStatistics : object, System.ComponentModel.INotifyPropertyChanged {
        private int BatchesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int BatchesCount {
            get {
                return this.BatchesCountField;
            }
            set {
                if ((this.BatchesCountField.Equals(value) != true)) {
                    this.BatchesCountField = value;
                    this.RaisePropertyChanged("BatchesCount");
                }
            }
        }

        private int DocumentsCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int DocumentsCount {
            get {
                return this.DocumentsCountField;
            }
            set {
                if ((this.DocumentsCountField.Equals(value) != true)) {
                    this.DocumentsCountField = value;
                    this.RaisePropertyChanged("DocumentsCount");
                }
            }
        }

        private int PagesCountField;

        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int PagesCount {
            get {
                return this.PagesCountField;
            }
            set {
                if ((this.PagesCountField.Equals(value) != true)) {
                    this.PagesCountField = value;
                    this.RaisePropertyChanged("PagesCount");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetUserStatisticsRequest {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUserStatistics", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUserStatisticsRequestBody Body;

        public GetUserStatisticsRequest() {
        }

        public GetUserStatisticsRequest(GetUserStatisticsRequestBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetUserStatisticsRequestBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public long fromDate;
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public long toDate;

        public GetUserStatisticsRequestBody() {
        }

        public GetUserStatisticsRequestBody(int userId, long fromDate, long toDate) {
            this.userId = userId;
            this.fromDate = fromDate;
            this.toDate = toDate;
        }
    }

    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetUserStatisticsResponse {
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUserStatisticsResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUserStatisticsResponseBody Body;

        public GetUserStatisticsResponse() {
        }

        public GetUserStatisticsResponse(GetUserStatisticsResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class GetUserStatisticsResponseBody {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public UserStatistics userStat;

        public GetUserStatisticsResponseBody() {
        }
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="stagesExt", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="ProcessingStageExt")]
    public class stagesExt : System.Collections.ObjectModel.ObservableCollection<ProcessingStageExt> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="templates", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Template")]
    public class templates : System.Collections.ObjectModel.ObservableCollection<Template> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="templateIds", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="int")]
    public class templateIds : System.Collections.ObjectModel.ObservableCollection<int> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="batchTypes", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="BatchType")]
    public class batchTypes : System.Collections.ObjectModel.ObservableCollection<BatchType> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="documents", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Document")]
    public class documents : System.Collections.ObjectModel.ObservableCollection<Document> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="fileNames", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="string")]
    public class fileNames : System.Collections.ObjectModel.ObservableCollection<string> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="batches", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Batch")]
    public class batches : System.Collections.ObjectModel.ObservableCollection<Batch> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="detailedBatches", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="DetailedBatch")]
    public class detailedBatches : System.Collections.ObjectModel.ObservableCollection<DetailedBatch> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="properties", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="RegistrationProperty")]
    public class properties : System.Collections.ObjectModel.ObservableCollection<RegistrationProperty> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="records", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="LogRecord")]
    public class records : System.Collections.ObjectModel.ObservableCollection<LogRecord> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="stageIds", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="stageId")]
    public class stageIds : System.Collections.ObjectModel.ObservableCollection<int> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="docIds", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="DocId")]
    public class docIds : System.Collections.ObjectModel.ObservableCollection<int> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="requests", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="ServerRequest")]
    public class requests : System.Collections.ObjectModel.ObservableCollection<ServerRequest> {
    }

    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="queueInfo", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Queue")]
    public class queueInfo : System.Collections.ObjectModel.ObservableCollection<Queue> {
    }

    [System.Runtime.Serialization.DataContractAttribute(Name="Project", Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class Project : object, System.ComponentModel.INotifyPropertyChanged {
        
        private int IdField;
        
        private string NameField;
        
        private string GuidField;
        
        private bool IsTestProjectField;
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true)]
        public int Id {
            get {
                return this.IdField;
            }
            set {
                if ((this.IdField.Equals(value) != true)) {
                    this.IdField = value;
                    this.RaisePropertyChanged("Id");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false)]
        public string Name {
            get {
                return this.NameField;
            }
            set {
                if ((object.ReferenceEquals(this.NameField, value) != true)) {
                    this.NameField = value;
                    this.RaisePropertyChanged("Name");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, EmitDefaultValue=false, Order=2)]
        public string Guid {
            get {
                return this.GuidField;
            }
            set {
                if ((object.ReferenceEquals(this.GuidField, value) != true)) {
                    this.GuidField = value;
                    this.RaisePropertyChanged("Guid");
                }
            }
        }
        
        [System.Runtime.Serialization.DataMemberAttribute(IsRequired=true, Order=3)]
        public bool IsTestProject {
            get {
                return this.IsTestProjectField;
            }
            set {
                if ((this.IsTestProjectField.Equals(value) != true)) {
                    this.IsTestProjectField = value;
                    this.RaisePropertyChanged("IsTestProject");
                }
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="projects", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="Project")]
    public class projects : System.Collections.ObjectModel.ObservableCollection<Project> {
        
        public projects() {
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.Runtime.Serialization.CollectionDataContractAttribute(Name="stages", Namespace="urn:http://www.torlatix.com/WelleLia", ItemName="ProcessingStage")]
    public class stages : System.Collections.ObjectModel.ObservableCollection<ProcessingStage> {
        
        public stages() {
        }
    }

    public partial class AddNewBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewBatchExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewBatchExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewDocumentExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewDocumentExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewEmptyDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewEmptyDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewPageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewPageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddNewPageExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddNewPageExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class AddUserIfNotExistCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public AddUserIfNotExistCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class CreateRequestCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public CreateRequestCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class CreateTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public CreateTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class DeleteBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DeleteBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class DeleteDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DeleteDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class DeletePageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public DeletePageCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class FindUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public FindUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetAttachmentNamesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAttachmentNamesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public fileNames Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((fileNames)(this.results[0]));
            }
        }
    }

    public partial class GetAvailableQueuesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAvailableQueuesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public queueInfo Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((queueInfo)(this.results[0]));
            }
        }
    }

    public partial class GetAvailableTasksByStageIdCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAvailableTasksByStageIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList)(this.results[0]));
            }
        }
    }

    public partial class GetAvailableTasksByStageIdExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAvailableTasksByStageIdExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TaskListExt Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TaskListExt)(this.results[0]));
            }
        }
    }

    public partial class GetAvailableTasksCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAvailableTasksCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList)(this.results[0]));
            }
        }
    }

    public partial class GetAvailableTasksExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetAvailableTasksExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TaskListExt Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TaskListExt)(this.results[0]));
            }
        }
    }

    public partial class GetBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Batch Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Batch)(this.results[0]));
            }
        }
    }

    public partial class GetBatchPercentCompletedCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchPercentCompletedCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetBatchTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchTypeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public BatchType Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((BatchType)(this.results[0]));
            }
        }
    }

    public partial class GetBatchTypeTemplatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchTypeTemplatesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public templateIds Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((templateIds)(this.results[0]));
            }
        }
    }

    public partial class GetBatchTypesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchTypesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.batchTypes Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.batchTypes)(this.results[0]));
            }
        }
    }

    public partial class GetBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public batches Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((batches)(this.results[0]));
            }
        }
    }

    public partial class GetBatchesExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetBatchesExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public batches Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((batches)(this.results[0]));
            }
        }
    }

    public partial class GetCurrentTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetCurrentTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int taskId {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetCustomFileNamesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetCustomFileNamesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public fileNames Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((fileNames)(this.results[0]));
            }
        }
    }

    public partial class GetDetailedBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDetailedBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public DetailedBatch Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((DetailedBatch)(this.results[0]));
            }
        }
    }

    public partial class GetDetailedBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDetailedBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public detailedBatches Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((detailedBatches)(this.results[0]));
            }
        }
    }

    public partial class GetDocumentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDocumentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx)(this.results[0]));
            }
        }
    }

    public partial class GetDocumentResultsListCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDocumentResultsListCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public fileNames Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((fileNames)(this.results[0]));
            }
        }
    }

    public partial class GetDocumentsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDocumentsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public documents Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((documents)(this.results[0]));
            }
        }
    }

    public partial class GetNewTicketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetNewTicketCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TicketInfo ticketInfo {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TicketInfo)(this.results[0]));
            }
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[1]));
            }
        }
    }

    public partial class GetPostponedTasksCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetPostponedTasksCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TaskList Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TaskList)(this.results[0]));
            }
        }
    }

    public partial class GetProcessingStagesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetProcessingStagesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public stages Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((stages)(this.results[0]));
            }
        }
    }

    public partial class GetProcessingStagesExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetProcessingStagesExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public stagesExt Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((stagesExt)(this.results[0]));
            }
        }
    }

    public partial class GetProjectsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetProjectsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public projects Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((projects)(this.results[0]));
            }
        }
    }

    public partial class GetProjectsForUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetProjectsForUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public projects Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((projects)(this.results[0]));
            }
        }
    }

    public partial class GetRequestStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetRequestStatusCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetRequestsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetRequestsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public requests Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((requests)(this.results[0]));
            }
        }
    }

    public partial class GetSettingValueCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetSettingValueCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public string Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((string)(this.results[0]));
            }
        }
    }

    public partial class GetTaskByStageIdCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskByStageIdCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int taskId {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetTaskByStageIdExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskByStageIdExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetTaskDocumentsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskDocumentsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TaskDocumentList Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TaskDocumentList)(this.results[0]));
            }
        }
    }

    public partial class GetTaskExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class GetTaskInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskInfoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Task Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Task)(this.results[0]));
            }
        }
    }

    public partial class GetTaskInfoExtCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTaskInfoExtCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskExt Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskExt)(this.results[0]));
            }
        }
    }

    public partial class GetTemplatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetTemplatesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public templates Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((templates)(this.results[0]));
            }
        }
    }

    public partial class GetUserCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetUserCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public User user {
            get {
                base.RaiseExceptionIfNecessary();
                return ((User)(this.results[0]));
            }
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[1]));
            }
        }
    }

    public partial class GetUserStatisticsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetUserStatisticsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public UserStatistics Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((UserStatistics)(this.results[0]));
            }
        }
    }

    public partial class GetUsersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetUsersCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public UserList Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((UserList)(this.results[0]));
            }
        }
    }

    public partial class HasRightsForBatchTypeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public HasRightsForBatchTypeCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class IsSessionExistsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public IsSessionExistsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class LoadAttachmentCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public LoadAttachmentCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public File Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((File)(this.results[0]));
            }
        }
    }

    public partial class LoadCustomFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public LoadCustomFileCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public File Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((File)(this.results[0]));
            }
        }
    }

    public partial class LoadDocumentResultCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public LoadDocumentResultCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public File Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((File)(this.results[0]));
            }
        }
    }

    public partial class OpenBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public OpenBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class OpenProjectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public OpenProjectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class OpenSessionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public OpenSessionCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class OpenSessionExCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public OpenSessionExCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public int Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }

    public partial class OpenTaskCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public OpenTaskCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[0]));
            }
        }
    }

    public partial class UpdateTicketCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public UpdateTicketCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) :
                base(exception, cancelled, userState) {
            this.results = results;
        }

        public TicketInfo ticketInfo {
            get {
                base.RaiseExceptionIfNecessary();
                return ((TicketInfo)(this.results[0]));
            }
        }

        public bool Result {
            get {
                base.RaiseExceptionIfNecessary();
                return ((bool)(this.results[1]));
            }
        }
    }

    // Item of the stages collection (GetProcessingStages); its fields as the server's ProcessingStage record.
    [System.Runtime.Serialization.DataContractAttribute(Name="ProcessingStage", Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ProcessingStage {
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int Id { get; set; }
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ProjectId { get; set; }
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int BatchTypeId { get; set; }
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int Type { get; set; }
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public string Name { get; set; }
    }

}
