#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System;
    using System.Web.Services;
    using System.Diagnostics;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    using System.ComponentModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskDocument {
        
        private int batchIdField;
        
        private int documentIdField;
        
        private string templateNameField;
        
        private int processingStageTypeField;
        
        private int uncertainSymbolsField;
        
        private int verificationSymbolsField;
        
        private int totalSymbolsField;
        
        private string commentField;
        
        private string externalIdField;
        
        private int priorityField;
        
        private bool hasErrorsField;
        
        private bool hasWarningsField;
        
        private bool hasAssemblingErrorsField;
        
        private int flagsField;
        
        private TaskPage[] pagesField;
        
        private int pagesCountField;
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int DocumentId {
            get {
                return this.documentIdField;
            }
            set {
                this.documentIdField = value;
            }
        }
        
        public string TemplateName {
            get {
                return this.templateNameField;
            }
            set {
                this.templateNameField = value;
            }
        }
        
        public int ProcessingStageType {
            get {
                return this.processingStageTypeField;
            }
            set {
                this.processingStageTypeField = value;
            }
        }
        
        public int UncertainSymbols {
            get {
                return this.uncertainSymbolsField;
            }
            set {
                this.uncertainSymbolsField = value;
            }
        }
        
        public int VerificationSymbols {
            get {
                return this.verificationSymbolsField;
            }
            set {
                this.verificationSymbolsField = value;
            }
        }
        
        public int TotalSymbols {
            get {
                return this.totalSymbolsField;
            }
            set {
                this.totalSymbolsField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public bool HasErrors {
            get {
                return this.hasErrorsField;
            }
            set {
                this.hasErrorsField = value;
            }
        }
        
        public bool HasWarnings {
            get {
                return this.hasWarningsField;
            }
            set {
                this.hasWarningsField = value;
            }
        }
        
        public bool HasAssemblingErrors {
            get {
                return this.hasAssemblingErrorsField;
            }
            set {
                this.hasAssemblingErrorsField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TaskPage[] Pages {
            get {
                return this.pagesField;
            }
            set {
                this.pagesField = value;
            }
        }
        
        public int PagesCount {
            get {
                return this.pagesCountField;
            }
            set {
                this.pagesCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskDocumentList {
        
        private TaskDocument[] documentsField;
        
        private int documentsCountField;
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TaskDocument[] Documents {
            get {
                return this.documentsField;
            }
            set {
                this.documentsField = value;
            }
        }
        
        public int DocumentsCount {
            get {
                return this.documentsCountField;
            }
            set {
                this.documentsCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Task {
        
        private int idField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int priorityField;
        
        private uint statusField;
        
        private long creationTimeField;
        
        private long modificationTimeField;
        
        private string commentField;
        
        private int stageTypeField;
        
        private int userIdField;
        
        private int flagsField;
        
        private int creatorIdField;
        
        private string batchNameField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public uint Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        public long CreationTime {
            get {
                return this.creationTimeField;
            }
            set {
                this.creationTimeField = value;
            }
        }
        
        public long ModificationTime {
            get {
                return this.modificationTimeField;
            }
            set {
                this.modificationTimeField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public int StageType {
            get {
                return this.stageTypeField;
            }
            set {
                this.stageTypeField = value;
            }
        }
        
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        public int CreatorId {
            get {
                return this.creatorIdField;
            }
            set {
                this.creatorIdField = value;
            }
        }
        
        public string BatchName {
            get {
                return this.batchNameField;
            }
            set {
                this.batchNameField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskList {
        
        private Task[] tasksField;
        
        private int tasksCountField;
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Task[] Tasks {
            get {
                return this.tasksField;
            }
            set {
                this.tasksField = value;
            }
        }
        
        public int TasksCount {
            get {
                return this.tasksCountField;
            }
            set {
                this.tasksCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class LogRecord {
        
        private int typeField;
        
        private int sessionIdField;
        
        private string machineIdField;
        
        private int roleIdField;
        
        private int taskIdField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int documentIdField;
        
        private int pageIdField;
        
        private string commentField;
        
        private string detailsField;
        
        private long timeField;
        
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        public string MachineId {
            get {
                return this.machineIdField;
            }
            set {
                this.machineIdField = value;
            }
        }
        
        public int RoleId {
            get {
                return this.roleIdField;
            }
            set {
                this.roleIdField = value;
            }
        }
        
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int DocumentId {
            get {
                return this.documentIdField;
            }
            set {
                this.documentIdField = value;
            }
        }
        
        public int PageId {
            get {
                return this.pageIdField;
            }
            set {
                this.pageIdField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public string Details {
            get {
                return this.detailsField;
            }
            set {
                this.detailsField = value;
            }
        }
        
        public long Time {
            get {
                return this.timeField;
            }
            set {
                this.timeField = value;
            }
        }
    }

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class PageEx {
        
        private int idField;
        
        private string sourceFileNameField;
        
        private int sourcePageNumberField;
        
        private string errorTextField;
        
        private string externalIdField;
        
        private string sourceDetailsField;
        
        private int previousPageIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string SourceFileName {
            get {
                return this.sourceFileNameField;
            }
            set {
                this.sourceFileNameField = value;
            }
        }
        
        public int SourcePageNumber {
            get {
                return this.sourcePageNumberField;
            }
            set {
                this.sourcePageNumberField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        public string SourceDetails {
            get {
                return this.sourceDetailsField;
            }
            set {
                this.sourceDetailsField = value;
            }
        }
        
        public int PreviousPageId {
            get {
                return this.previousPageIdField;
            }
            set {
                this.previousPageIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class DocumentEx {
        
        private int idField;
        
        private Page[] pagesField;
        
        private int pageCountField;
        
        private bool isProcessedField;
        
        private bool hasProcessingErrorsField;
        
        private bool hasDocumentErrorsField;
        
        private string errorTextField;
        
        private string externalIdField;
        
        private RegistrationProperty[] propertiesField;
        
        private int propertiesCountField;
        
        private int priorityField;
        
        private int fileVersionField;
        
        private int ownerIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Page[] Pages {
            get {
                return this.pagesField;
            }
            set {
                this.pagesField = value;
            }
        }
        
        public int PageCount {
            get {
                return this.pageCountField;
            }
            set {
                this.pageCountField = value;
            }
        }
        
        public bool IsProcessed {
            get {
                return this.isProcessedField;
            }
            set {
                this.isProcessedField = value;
            }
        }
        
        public bool HasProcessingErrors {
            get {
                return this.hasProcessingErrorsField;
            }
            set {
                this.hasProcessingErrorsField = value;
            }
        }
        
        public bool HasDocumentErrors {
            get {
                return this.hasDocumentErrorsField;
            }
            set {
                this.hasDocumentErrorsField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public RegistrationProperty[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        public int PropertiesCount {
            get {
                return this.propertiesCountField;
            }
            set {
                this.propertiesCountField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public int FileVersion {
            get {
                return this.fileVersionField;
            }
            set {
                this.fileVersionField = value;
            }
        }
        
        public int OwnerId {
            get {
                return this.ownerIdField;
            }
            set {
                this.ownerIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Page {
        
        private int idField;
        
        private string sourceFileNameField;
        
        private int sourcePageNumberField;
        
        private string errorTextField;
        
        private int fileVersionField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string SourceFileName {
            get {
                return this.sourceFileNameField;
            }
            set {
                this.sourceFileNameField = value;
            }
        }
        
        public int SourcePageNumber {
            get {
                return this.sourcePageNumberField;
            }
            set {
                this.sourcePageNumberField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public int FileVersion {
            get {
                return this.fileVersionField;
            }
            set {
                this.fileVersionField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class RegistrationProperty {
        
        private string nameField;
        
        private string valueField;
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public string Value {
            get {
                return this.valueField;
            }
            set {
                this.valueField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class DetailedBatch2 {
        
        private int idField;
        
        private string nameField;
        
        private int batchTypeIdField;
        
        private int priorityField;
        
        private string descriptionField;
        
        private bool hasAttachmentsField;
        
        private RegistrationProperty[] propertiesField;
        
        private int propertiesCountField;
        
        private long creationDateField;
        
        private int documentsCountField;
        
        private int pagesCountField;
        
        private int recognizedSymbolsCountField;
        
        private int verificationSymbolsCountField;
        
        private int uncertainSymbolsCountField;
        
        private int assembledDocumentsCountField;
        
        private int recognizedDocumentsCountField;
        
        private int verifiedDocumentsCountField;
        
        private int exportedDocumentsCountField;
        
        private int stageExternalIdField;
        
        private string errorTextField;
        
        private int ownerIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public int BatchTypeId {
            get {
                return this.batchTypeIdField;
            }
            set {
                this.batchTypeIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        public bool HasAttachments {
            get {
                return this.hasAttachmentsField;
            }
            set {
                this.hasAttachmentsField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public RegistrationProperty[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        public int PropertiesCount {
            get {
                return this.propertiesCountField;
            }
            set {
                this.propertiesCountField = value;
            }
        }
        
        public long CreationDate {
            get {
                return this.creationDateField;
            }
            set {
                this.creationDateField = value;
            }
        }
        
        public int DocumentsCount {
            get {
                return this.documentsCountField;
            }
            set {
                this.documentsCountField = value;
            }
        }
        
        public int PagesCount {
            get {
                return this.pagesCountField;
            }
            set {
                this.pagesCountField = value;
            }
        }
        
        public int RecognizedSymbolsCount {
            get {
                return this.recognizedSymbolsCountField;
            }
            set {
                this.recognizedSymbolsCountField = value;
            }
        }
        
        public int VerificationSymbolsCount {
            get {
                return this.verificationSymbolsCountField;
            }
            set {
                this.verificationSymbolsCountField = value;
            }
        }
        
        public int UncertainSymbolsCount {
            get {
                return this.uncertainSymbolsCountField;
            }
            set {
                this.uncertainSymbolsCountField = value;
            }
        }
        
        public int AssembledDocumentsCount {
            get {
                return this.assembledDocumentsCountField;
            }
            set {
                this.assembledDocumentsCountField = value;
            }
        }
        
        public int RecognizedDocumentsCount {
            get {
                return this.recognizedDocumentsCountField;
            }
            set {
                this.recognizedDocumentsCountField = value;
            }
        }
        
        public int VerifiedDocumentsCount {
            get {
                return this.verifiedDocumentsCountField;
            }
            set {
                this.verifiedDocumentsCountField = value;
            }
        }
        
        public int ExportedDocumentsCount {
            get {
                return this.exportedDocumentsCountField;
            }
            set {
                this.exportedDocumentsCountField = value;
            }
        }
        
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public int OwnerId {
            get {
                return this.ownerIdField;
            }
            set {
                this.ownerIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class DetailedBatch {
        
        private int idField;
        
        private string nameField;
        
        private int batchTypeIdField;
        
        private int priorityField;
        
        private string descriptionField;
        
        private RegistrationProperty[] propertiesField;
        
        private int propertiesCountField;
        
        private long creationDateField;
        
        private int documentsCountField;
        
        private int pagesCountField;
        
        private int recognizedSymbolsCountField;
        
        private int verificationSymbolsCountField;
        
        private int uncertainSymbolsCountField;
        
        private int assembledDocumentsCountField;
        
        private int recognizedDocumentsCountField;
        
        private int verifiedDocumentsCountField;
        
        private int exportedDocumentsCountField;
        
        private int stageExternalIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public int BatchTypeId {
            get {
                return this.batchTypeIdField;
            }
            set {
                this.batchTypeIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public RegistrationProperty[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        public int PropertiesCount {
            get {
                return this.propertiesCountField;
            }
            set {
                this.propertiesCountField = value;
            }
        }
        
        public long CreationDate {
            get {
                return this.creationDateField;
            }
            set {
                this.creationDateField = value;
            }
        }
        
        public int DocumentsCount {
            get {
                return this.documentsCountField;
            }
            set {
                this.documentsCountField = value;
            }
        }
        
        public int PagesCount {
            get {
                return this.pagesCountField;
            }
            set {
                this.pagesCountField = value;
            }
        }
        
        public int RecognizedSymbolsCount {
            get {
                return this.recognizedSymbolsCountField;
            }
            set {
                this.recognizedSymbolsCountField = value;
            }
        }
        
        public int VerificationSymbolsCount {
            get {
                return this.verificationSymbolsCountField;
            }
            set {
                this.verificationSymbolsCountField = value;
            }
        }
        
        public int UncertainSymbolsCount {
            get {
                return this.uncertainSymbolsCountField;
            }
            set {
                this.uncertainSymbolsCountField = value;
            }
        }
        
        public int AssembledDocumentsCount {
            get {
                return this.assembledDocumentsCountField;
            }
            set {
                this.assembledDocumentsCountField = value;
            }
        }
        
        public int RecognizedDocumentsCount {
            get {
                return this.recognizedDocumentsCountField;
            }
            set {
                this.recognizedDocumentsCountField = value;
            }
        }
        
        public int VerifiedDocumentsCount {
            get {
                return this.verifiedDocumentsCountField;
            }
            set {
                this.verifiedDocumentsCountField = value;
            }
        }
        
        public int ExportedDocumentsCount {
            get {
                return this.exportedDocumentsCountField;
            }
            set {
                this.exportedDocumentsCountField = value;
            }
        }
        
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Page2 {
        
        private int idField;
        
        private int pageIndexField;
        
        private string sourceFileNameField;
        
        private int sourcePageNumberField;
        
        private int sourceTypeField;
        
        private string sourceDetailsField;
        
        private string commentField;
        
        private string errorTextField;
        
        private string externalIdField;
        
        private bool hasAttachmentsField;
        
        private int uncertainSymbolsField;
        
        private int verificationSymbolsField;
        
        private int totalSymbolsField;
        
        private int fileVersionField;
        
        private int flagsField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int PageIndex {
            get {
                return this.pageIndexField;
            }
            set {
                this.pageIndexField = value;
            }
        }
        
        public string SourceFileName {
            get {
                return this.sourceFileNameField;
            }
            set {
                this.sourceFileNameField = value;
            }
        }
        
        public int SourcePageNumber {
            get {
                return this.sourcePageNumberField;
            }
            set {
                this.sourcePageNumberField = value;
            }
        }
        
        public int SourceType {
            get {
                return this.sourceTypeField;
            }
            set {
                this.sourceTypeField = value;
            }
        }
        
        public string SourceDetails {
            get {
                return this.sourceDetailsField;
            }
            set {
                this.sourceDetailsField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        public bool HasAttachments {
            get {
                return this.hasAttachmentsField;
            }
            set {
                this.hasAttachmentsField = value;
            }
        }
        
        public int UncertainSymbols {
            get {
                return this.uncertainSymbolsField;
            }
            set {
                this.uncertainSymbolsField = value;
            }
        }
        
        public int VerificationSymbols {
            get {
                return this.verificationSymbolsField;
            }
            set {
                this.verificationSymbolsField = value;
            }
        }
        
        public int TotalSymbols {
            get {
                return this.totalSymbolsField;
            }
            set {
                this.totalSymbolsField = value;
            }
        }
        
        public int FileVersion {
            get {
                return this.fileVersionField;
            }
            set {
                this.fileVersionField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
    }

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Document2 {
        
        private int idField;
        
        private int batchIdField;
        
        private int docIndexField;
        
        private Page2[] pagesField;
        
        private int pageCountField;
        
        private bool isProcessedField;
        
        private bool hasProcessingErrorsField;
        
        private bool hasDocumentErrorsField;
        
        private string errorTextField;
        
        private string externalIdField;
        
        private RegistrationProperty[] propertiesField;
        
        private int propertiesCountField;
        
        private int priorityField;
        
        private int fileVersionField;
        
        private int ownerIdField;
        
        private int stageExternalIdField;
        
        private int taskIdField;
        
        private int uncertainSymbolsField;
        
        private int verificationSymbolsField;
        
        private int totalSymbolsField;
        
        private bool hasErrorsField;
        
        private bool hasWarningsField;
        
        private bool hasAssemblingErrorsField;
        
        private bool hasAttachmentsField;
        
        private int flagsField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int DocIndex {
            get {
                return this.docIndexField;
            }
            set {
                this.docIndexField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Page2[] Pages {
            get {
                return this.pagesField;
            }
            set {
                this.pagesField = value;
            }
        }
        
        public int PageCount {
            get {
                return this.pageCountField;
            }
            set {
                this.pageCountField = value;
            }
        }
        
        public bool IsProcessed {
            get {
                return this.isProcessedField;
            }
            set {
                this.isProcessedField = value;
            }
        }
        
        public bool HasProcessingErrors {
            get {
                return this.hasProcessingErrorsField;
            }
            set {
                this.hasProcessingErrorsField = value;
            }
        }
        
        public bool HasDocumentErrors {
            get {
                return this.hasDocumentErrorsField;
            }
            set {
                this.hasDocumentErrorsField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public RegistrationProperty[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        public int PropertiesCount {
            get {
                return this.propertiesCountField;
            }
            set {
                this.propertiesCountField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public int FileVersion {
            get {
                return this.fileVersionField;
            }
            set {
                this.fileVersionField = value;
            }
        }
        
        public int OwnerId {
            get {
                return this.ownerIdField;
            }
            set {
                this.ownerIdField = value;
            }
        }
        
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
        
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        public int UncertainSymbols {
            get {
                return this.uncertainSymbolsField;
            }
            set {
                this.uncertainSymbolsField = value;
            }
        }
        
        public int VerificationSymbols {
            get {
                return this.verificationSymbolsField;
            }
            set {
                this.verificationSymbolsField = value;
            }
        }
        
        public int TotalSymbols {
            get {
                return this.totalSymbolsField;
            }
            set {
                this.totalSymbolsField = value;
            }
        }
        
        public bool HasErrors {
            get {
                return this.hasErrorsField;
            }
            set {
                this.hasErrorsField = value;
            }
        }
        
        public bool HasWarnings {
            get {
                return this.hasWarningsField;
            }
            set {
                this.hasWarningsField = value;
            }
        }
        
        public bool HasAssemblingErrors {
            get {
                return this.hasAssemblingErrorsField;
            }
            set {
                this.hasAssemblingErrorsField = value;
            }
        }
        
        public bool HasAttachments {
            get {
                return this.hasAttachmentsField;
            }
            set {
                this.hasAttachmentsField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
    }

    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Document {
        
        private int idField;
        
        private Page[] pagesField;
        
        private int pageCountField;
        
        private bool isProcessedField;
        
        private bool hasProcessingErrorsField;
        
        private bool hasDocumentErrorsField;
        
        private string errorTextField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public Page[] Pages {
            get {
                return this.pagesField;
            }
            set {
                this.pagesField = value;
            }
        }
        
        public int PageCount {
            get {
                return this.pageCountField;
            }
            set {
                this.pageCountField = value;
            }
        }
        
        public bool IsProcessed {
            get {
                return this.isProcessedField;
            }
            set {
                this.isProcessedField = value;
            }
        }
        
        public bool HasProcessingErrors {
            get {
                return this.hasProcessingErrorsField;
            }
            set {
                this.hasProcessingErrorsField = value;
            }
        }
        
        public bool HasDocumentErrors {
            get {
                return this.hasDocumentErrorsField;
            }
            set {
                this.hasDocumentErrorsField = value;
            }
        }
        
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class File {
        
        private string nameField;
        
        private byte[] bytesField;
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Bytes {
            get {
                return this.bytesField;
            }
            set {
                this.bytesField = value;
            }
        }
    }
}
    #pragma warning restore 1591
