namespace WelleLiaWebServices {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class ChangesAuthorInfo {
        
        private int sessionIdField;
        
        private int userIdField;
        
        private int roleIdField;
        
        private string workstationField;
        
        private long eventDateField;
        
        private int taskIdField;
        
        /// <remarks/>
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        /// <remarks/>
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        /// <remarks/>
        public int RoleId {
            get {
                return this.roleIdField;
            }
            set {
                this.roleIdField = value;
            }
        }
        
        /// <remarks/>
        public string Workstation {
            get {
                return this.workstationField;
            }
            set {
                this.workstationField = value;
            }
        }
        
        /// <remarks/>
        public long EventDate {
            get {
                return this.eventDateField;
            }
            set {
                this.eventDateField = value;
            }
        }
        
        /// <remarks/>
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class DocumentStatistics {
        
        private int fieldErrorsInField;
        
        private int documentErrorsInField;
        
        private int assemblingErrorsInField;
        
        private int fieldsForVerificationInField;
        
        private int verifiedFieldsInField;
        
        private int symbolsForVerificationInField;
        
        private int fieldErrorsOutField;
        
        private int documentErrorsOutField;
        
        private int assemblingErrorsOutField;
        
        private int fieldsForVerificationOutField;
        
        private int verifiedFieldsOutField;
        
        private int symbolsForVerificationOutField;
        
        private int symbolEditsCountField;
        
        private int editedFieldsCountField;
        
        private int secondsCountField;
        
        private int stageField;
        
        private int flagsField;
        
        /// <remarks/>
        public int FieldErrorsIn {
            get {
                return this.fieldErrorsInField;
            }
            set {
                this.fieldErrorsInField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentErrorsIn {
            get {
                return this.documentErrorsInField;
            }
            set {
                this.documentErrorsInField = value;
            }
        }
        
        /// <remarks/>
        public int AssemblingErrorsIn {
            get {
                return this.assemblingErrorsInField;
            }
            set {
                this.assemblingErrorsInField = value;
            }
        }
        
        /// <remarks/>
        public int FieldsForVerificationIn {
            get {
                return this.fieldsForVerificationInField;
            }
            set {
                this.fieldsForVerificationInField = value;
            }
        }
        
        /// <remarks/>
        public int VerifiedFieldsIn {
            get {
                return this.verifiedFieldsInField;
            }
            set {
                this.verifiedFieldsInField = value;
            }
        }
        
        /// <remarks/>
        public int SymbolsForVerificationIn {
            get {
                return this.symbolsForVerificationInField;
            }
            set {
                this.symbolsForVerificationInField = value;
            }
        }
        
        /// <remarks/>
        public int FieldErrorsOut {
            get {
                return this.fieldErrorsOutField;
            }
            set {
                this.fieldErrorsOutField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentErrorsOut {
            get {
                return this.documentErrorsOutField;
            }
            set {
                this.documentErrorsOutField = value;
            }
        }
        
        /// <remarks/>
        public int AssemblingErrorsOut {
            get {
                return this.assemblingErrorsOutField;
            }
            set {
                this.assemblingErrorsOutField = value;
            }
        }
        
        /// <remarks/>
        public int FieldsForVerificationOut {
            get {
                return this.fieldsForVerificationOutField;
            }
            set {
                this.fieldsForVerificationOutField = value;
            }
        }
        
        /// <remarks/>
        public int VerifiedFieldsOut {
            get {
                return this.verifiedFieldsOutField;
            }
            set {
                this.verifiedFieldsOutField = value;
            }
        }
        
        /// <remarks/>
        public int SymbolsForVerificationOut {
            get {
                return this.symbolsForVerificationOutField;
            }
            set {
                this.symbolsForVerificationOutField = value;
            }
        }
        
        /// <remarks/>
        public int SymbolEditsCount {
            get {
                return this.symbolEditsCountField;
            }
            set {
                this.symbolEditsCountField = value;
            }
        }
        
        /// <remarks/>
        public int EditedFieldsCount {
            get {
                return this.editedFieldsCountField;
            }
            set {
                this.editedFieldsCountField = value;
            }
        }
        
        /// <remarks/>
        public int SecondsCount {
            get {
                return this.secondsCountField;
            }
            set {
                this.secondsCountField = value;
            }
        }
        
        /// <remarks/>
        public int Stage {
            get {
                return this.stageField;
            }
            set {
                this.stageField = value;
            }
        }
        
        /// <remarks/>
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class DocumentInfoWithStatistics {
        
        private DocumentInfo docInfoField;
        
        private DocumentStatistics statisticsField;
        
        private ChangesAuthorInfo[] authorInfoField;
        
        private int authorInfoCountField;
        
        /// <remarks/>
        public DocumentInfo DocInfo {
            get {
                return this.docInfoField;
            }
            set {
                this.docInfoField = value;
            }
        }
        
        /// <remarks/>
        public DocumentStatistics Statistics {
            get {
                return this.statisticsField;
            }
            set {
                this.statisticsField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("AuthorRecord", IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public ChangesAuthorInfo[] AuthorInfo {
            get {
                return this.authorInfoField;
            }
            set {
                this.authorInfoField = value;
            }
        }
        
        /// <remarks/>
        public int AuthorInfoCount {
            get {
                return this.authorInfoCountField;
            }
            set {
                this.authorInfoCountField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class DocumentInfo {
        
        private BatchItemInfo baseField;
        
        private int indexField;
        
        private int documentTemplateIdField;
        
        private int documentTemplateVersionField;
        
        private int documentTemplateModificationField;
        
        private int taskIdField;
        
        private int processingStageField;
        
        private int priorityField;
        
        private int versionField;
        
        private int nextProcessingStageField;
        
        private int userIdField;
        
        private int prohibitedUserIdField;
        
        private int previousStageIdField;
        
        private AssemblingErrorInfo[] assemblingErrorsField;
        
        private int assemblingErrorsCountField;
        
        private IndexedFieldInfo[] indexedFieldsField;
        
        private int indexedFieldsCountField;
        
        private PageInfo[] pagesField;
        
        private int pageCountField;
        
        private RegistrationPropertyInfo[] propertiesField;
        
        private int registrationPropertiesCountField;
        
        private string eventCommentField;
        
        /// <remarks/>
        public BatchItemInfo Base {
            get {
                return this.baseField;
            }
            set {
                this.baseField = value;
            }
        }
        
        /// <remarks/>
        public int Index {
            get {
                return this.indexField;
            }
            set {
                this.indexField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentTemplateId {
            get {
                return this.documentTemplateIdField;
            }
            set {
                this.documentTemplateIdField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentTemplateVersion {
            get {
                return this.documentTemplateVersionField;
            }
            set {
                this.documentTemplateVersionField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentTemplateModification {
            get {
                return this.documentTemplateModificationField;
            }
            set {
                this.documentTemplateModificationField = value;
            }
        }
        
        /// <remarks/>
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        /// <remarks/>
        public int ProcessingStage {
            get {
                return this.processingStageField;
            }
            set {
                this.processingStageField = value;
            }
        }
        
        /// <remarks/>
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        /// <remarks/>
        public int Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }
        
        /// <remarks/>
        public int NextProcessingStage {
            get {
                return this.nextProcessingStageField;
            }
            set {
                this.nextProcessingStageField = value;
            }
        }
        
        /// <remarks/>
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        /// <remarks/>
        public int ProhibitedUserId {
            get {
                return this.prohibitedUserIdField;
            }
            set {
                this.prohibitedUserIdField = value;
            }
        }
        
        /// <remarks/>
        public int PreviousStageId {
            get {
                return this.previousStageIdField;
            }
            set {
                this.previousStageIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public AssemblingErrorInfo[] AssemblingErrors {
            get {
                return this.assemblingErrorsField;
            }
            set {
                this.assemblingErrorsField = value;
            }
        }
        
        /// <remarks/>
        public int AssemblingErrorsCount {
            get {
                return this.assemblingErrorsCountField;
            }
            set {
                this.assemblingErrorsCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public IndexedFieldInfo[] IndexedFields {
            get {
                return this.indexedFieldsField;
            }
            set {
                this.indexedFieldsField = value;
            }
        }
        
        /// <remarks/>
        public int IndexedFieldsCount {
            get {
                return this.indexedFieldsCountField;
            }
            set {
                this.indexedFieldsCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public PageInfo[] Pages {
            get {
                return this.pagesField;
            }
            set {
                this.pagesField = value;
            }
        }
        
        /// <remarks/>
        public int PageCount {
            get {
                return this.pageCountField;
            }
            set {
                this.pageCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public RegistrationPropertyInfo[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        /// <remarks/>
        public int RegistrationPropertiesCount {
            get {
                return this.registrationPropertiesCountField;
            }
            set {
                this.registrationPropertiesCountField = value;
            }
        }
        
        /// <remarks/>
        public string EventComment {
            get {
                return this.eventCommentField;
            }
            set {
                this.eventCommentField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class BatchItemInfo {
        
        private int idField;
        
        private int parentIdField;
        
        private string commentField;
        
        private string externalIdField;
        
        private string errorTextField;
        
        private string warningTextField;
        
        private int modificationField;
        
        private uint flagsField;
        
        private int recognizedSymbolsField;
        
        private int uncertainSymbolsField;
        
        private int totalSymbolsField;
        
        private int editedSymbolsField;
        
        private int verificationSymbolsField;
        
        private int dataVerificationSymbolsField;
        
        private int forcedVerificationSymbolsField;
        
        private int doubleVerificationSymbolsField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public int ParentId {
            get {
                return this.parentIdField;
            }
            set {
                this.parentIdField = value;
            }
        }
        
        /// <remarks/>
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        /// <remarks/>
        public string ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        /// <remarks/>
        public string ErrorText {
            get {
                return this.errorTextField;
            }
            set {
                this.errorTextField = value;
            }
        }
        
        /// <remarks/>
        public string WarningText {
            get {
                return this.warningTextField;
            }
            set {
                this.warningTextField = value;
            }
        }
        
        /// <remarks/>
        public int Modification {
            get {
                return this.modificationField;
            }
            set {
                this.modificationField = value;
            }
        }
        
        /// <remarks/>
        public uint Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        /// <remarks/>
        public int RecognizedSymbols {
            get {
                return this.recognizedSymbolsField;
            }
            set {
                this.recognizedSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int UncertainSymbols {
            get {
                return this.uncertainSymbolsField;
            }
            set {
                this.uncertainSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int TotalSymbols {
            get {
                return this.totalSymbolsField;
            }
            set {
                this.totalSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int EditedSymbols {
            get {
                return this.editedSymbolsField;
            }
            set {
                this.editedSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int VerificationSymbols {
            get {
                return this.verificationSymbolsField;
            }
            set {
                this.verificationSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int DataVerificationSymbols {
            get {
                return this.dataVerificationSymbolsField;
            }
            set {
                this.dataVerificationSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int ForcedVerificationSymbols {
            get {
                return this.forcedVerificationSymbolsField;
            }
            set {
                this.forcedVerificationSymbolsField = value;
            }
        }
        
        /// <remarks/>
        public int DoubleVerificationSymbols {
            get {
                return this.doubleVerificationSymbolsField;
            }
            set {
                this.doubleVerificationSymbolsField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class AssemblingErrorInfo {
        
        private int typeField;
        
        private int pageIndexField;
        
        private int expectedTemplateIdField;
        
        private string descriptionField;
        
        private int weightField;
        
        /// <remarks/>
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        /// <remarks/>
        public int PageIndex {
            get {
                return this.pageIndexField;
            }
            set {
                this.pageIndexField = value;
            }
        }
        
        /// <remarks/>
        public int ExpectedTemplateId {
            get {
                return this.expectedTemplateIdField;
            }
            set {
                this.expectedTemplateIdField = value;
            }
        }
        
        /// <remarks/>
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        /// <remarks/>
        public int Weight {
            get {
                return this.weightField;
            }
            set {
                this.weightField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class IndexedFieldInfo {
        
        private int typeField;
        
        private string valueField;
        
        private string pathField;
        
        /// <remarks/>
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        /// <remarks/>
        public string Value {
            get {
                return this.valueField;
            }
            set {
                this.valueField = value;
            }
        }
        
        /// <remarks/>
        public string Path {
            get {
                return this.pathField;
            }
            set {
                this.pathField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class PageInfo {
        
        private int indexField;
        
        private BatchItemInfo baseField;
        
        private int pageTypeField;
        
        private int documentTemplateIdField;
        
        private int documentTemplateVersionField;
        
        private int sectionTemplateIdField;
        
        private int sectionTemplateModificationField;
        
        private int pageTemplateIdField;
        
        private int instanceIdField;
        
        private int imageSourceTypeField;
        
        private string imageSourceDetailsField;
        
        private string imageSourceFileNameField;
        
        private int imageSourcePageNumberField;
        
        private string keyValueField;
        
        private int versionField;
        
        private bool isModifiedField;
        
        private int matchedSpecializedTemplateVersionField;
        
        /// <remarks/>
        public int Index {
            get {
                return this.indexField;
            }
            set {
                this.indexField = value;
            }
        }
        
        /// <remarks/>
        public BatchItemInfo Base {
            get {
                return this.baseField;
            }
            set {
                this.baseField = value;
            }
        }
        
        /// <remarks/>
        public int PageType {
            get {
                return this.pageTypeField;
            }
            set {
                this.pageTypeField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentTemplateId {
            get {
                return this.documentTemplateIdField;
            }
            set {
                this.documentTemplateIdField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentTemplateVersion {
            get {
                return this.documentTemplateVersionField;
            }
            set {
                this.documentTemplateVersionField = value;
            }
        }
        
        /// <remarks/>
        public int SectionTemplateId {
            get {
                return this.sectionTemplateIdField;
            }
            set {
                this.sectionTemplateIdField = value;
            }
        }
        
        /// <remarks/>
        public int SectionTemplateModification {
            get {
                return this.sectionTemplateModificationField;
            }
            set {
                this.sectionTemplateModificationField = value;
            }
        }
        
        /// <remarks/>
        public int PageTemplateId {
            get {
                return this.pageTemplateIdField;
            }
            set {
                this.pageTemplateIdField = value;
            }
        }
        
        /// <remarks/>
        public int InstanceId {
            get {
                return this.instanceIdField;
            }
            set {
                this.instanceIdField = value;
            }
        }
        
        /// <remarks/>
        public int ImageSourceType {
            get {
                return this.imageSourceTypeField;
            }
            set {
                this.imageSourceTypeField = value;
            }
        }
        
        /// <remarks/>
        public string ImageSourceDetails {
            get {
                return this.imageSourceDetailsField;
            }
            set {
                this.imageSourceDetailsField = value;
            }
        }
        
        /// <remarks/>
        public string ImageSourceFileName {
            get {
                return this.imageSourceFileNameField;
            }
            set {
                this.imageSourceFileNameField = value;
            }
        }
        
        /// <remarks/>
        public int ImageSourcePageNumber {
            get {
                return this.imageSourcePageNumberField;
            }
            set {
                this.imageSourcePageNumberField = value;
            }
        }
        
        /// <remarks/>
        public string KeyValue {
            get {
                return this.keyValueField;
            }
            set {
                this.keyValueField = value;
            }
        }
        
        /// <remarks/>
        public int Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }
        
        /// <remarks/>
        public bool IsModified {
            get {
                return this.isModifiedField;
            }
            set {
                this.isModifiedField = value;
            }
        }
        
        /// <remarks/>
        public int MatchedSpecializedTemplateVersion {
            get {
                return this.matchedSpecializedTemplateVersionField;
            }
            set {
                this.matchedSpecializedTemplateVersionField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class RegistrationPropertyInfo {
        
        private int idField;
        
        private string nameField;
        
        private string valueField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        /// <remarks/>
        public string Value {
            get {
                return this.valueField;
            }
            set {
                this.valueField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class LockInfo {
        
        private int idField;
        
        private int sessionIdField;
        
        private int userIdField;
        
        private int resourceTypeField;
        
        private int resourceIdField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        /// <remarks/>
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        /// <remarks/>
        public int ResourceType {
            get {
                return this.resourceTypeField;
            }
            set {
                this.resourceTypeField = value;
            }
        }
        
        /// <remarks/>
        public int ResourceId {
            get {
                return this.resourceIdField;
            }
            set {
                this.resourceIdField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    [System.SerializableAttribute()]
    public partial class BatchInfo {
        
        private BatchItemInfo baseField;
        
        private string nameField;
        
        private int batchTypeIdField;
        
        private int priorityField;
        
        private int pagesCountField;
        
        private int documentsCountField;
        
        private int recognizedDocumentsCountField;
        
        private int analyzedDocumentsCountField;
        
        private int assembledDocumentsCountField;
        
        private int verifiedDocumentsCountField;
        
        private int exportedDocumentsCountField;
        
        private long creationDateField;
        
        private int creatorIdField;
        
        private int stageExternalIdField;
        
        private int ownerIdField;
        
        private bool isTrainingBatchField;
        
        private RegistrationPropertyInfo[] propertiesField;
        
        private int registrationPropertiesCountField;
        
        /// <remarks/>
        public BatchItemInfo Base {
            get {
                return this.baseField;
            }
            set {
                this.baseField = value;
            }
        }
        
        /// <remarks/>
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        /// <remarks/>
        public int BatchTypeId {
            get {
                return this.batchTypeIdField;
            }
            set {
                this.batchTypeIdField = value;
            }
        }
        
        /// <remarks/>
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        /// <remarks/>
        public int PagesCount {
            get {
                return this.pagesCountField;
            }
            set {
                this.pagesCountField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentsCount {
            get {
                return this.documentsCountField;
            }
            set {
                this.documentsCountField = value;
            }
        }
        
        /// <remarks/>
        public int RecognizedDocumentsCount {
            get {
                return this.recognizedDocumentsCountField;
            }
            set {
                this.recognizedDocumentsCountField = value;
            }
        }
        
        /// <remarks/>
        public int AnalyzedDocumentsCount {
            get {
                return this.analyzedDocumentsCountField;
            }
            set {
                this.analyzedDocumentsCountField = value;
            }
        }
        
        /// <remarks/>
        public int AssembledDocumentsCount {
            get {
                return this.assembledDocumentsCountField;
            }
            set {
                this.assembledDocumentsCountField = value;
            }
        }
        
        /// <remarks/>
        public int VerifiedDocumentsCount {
            get {
                return this.verifiedDocumentsCountField;
            }
            set {
                this.verifiedDocumentsCountField = value;
            }
        }
        
        /// <remarks/>
        public int ExportedDocumentsCount {
            get {
                return this.exportedDocumentsCountField;
            }
            set {
                this.exportedDocumentsCountField = value;
            }
        }
        
        /// <remarks/>
        public long CreationDate {
            get {
                return this.creationDateField;
            }
            set {
                this.creationDateField = value;
            }
        }
        
        /// <remarks/>
        public int CreatorId {
            get {
                return this.creatorIdField;
            }
            set {
                this.creatorIdField = value;
            }
        }
        
        /// <remarks/>
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
        
        /// <remarks/>
        public int OwnerId {
            get {
                return this.ownerIdField;
            }
            set {
                this.ownerIdField = value;
            }
        }
        
        /// <remarks/>
        public bool IsTrainingBatch {
            get {
                return this.isTrainingBatchField;
            }
            set {
                this.isTrainingBatchField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public RegistrationPropertyInfo[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        /// <remarks/>
        public int RegistrationPropertiesCount {
            get {
                return this.registrationPropertiesCountField;
            }
            set {
                this.registrationPropertiesCountField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProjectsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetProjectsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public ProjectInfo[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((ProjectInfo[])(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetProjectInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetProjectInfoCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public ProjectInfo Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((ProjectInfo)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class FindProjectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal FindProjectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewProjectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AddNewProjectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class LoadProjectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal LoadProjectCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public ProjectInfo Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((ProjectInfo)(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BatchInfo[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BatchInfo[])(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetUpdatedBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetUpdatedBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BatchInfo[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BatchInfo[])(this.results[0]));
            }
        }
        
        /// <remarks/>
        public long timeStamp {
            get {
                this.RaiseExceptionIfNecessary();
                return ((long)(this.results[1]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class FindBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal FindBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public BatchInfo[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BatchInfo[])(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetFilteredBatchesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetFilteredBatchesCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
        
        /// <remarks/>
        public BatchInfo[] batches {
            get {
                this.RaiseExceptionIfNecessary();
                return ((BatchInfo[])(this.results[1]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetBatchesForDelayedRemoveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetBatchesForDelayedRemoveCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int[])(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class GetExpiredSessionsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal GetExpiredSessionsCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int[] Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int[])(this.results[0]));
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public partial class AddNewBatchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        internal AddNewBatchCompletedEventArgs(object[] results, System.Exception exception, bool cancelled, object userState) : 
                base(exception, cancelled, userState) {
            this.results = results;
        }
        
        /// <remarks/>
        public int Result {
            get {
                this.RaiseExceptionIfNecessary();
                return ((int)(this.results[0]));
            }
        }
    }
}
