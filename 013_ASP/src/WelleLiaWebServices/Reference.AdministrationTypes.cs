namespace WelleLiaWebServices {
    using System.Diagnostics;
    using System.Xml.Serialization;

    #pragma warning disable 1591

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class RoleInfo {
        
        private int idField;
        
        private int typeField;
        
        private string nameField;
        
        private int projectIdField;
        
        private int attributesField;
        
        private int[] workstationTypesField;
        
        private int workstationTypesCountField;
        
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
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        public int Attributes {
            get {
                return this.attributesField;
            }
            set {
                this.attributesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute("WorkstationType", IsNullable=false)]
        public int[] WorkstationTypes {
            get {
                return this.workstationTypesField;
            }
            set {
                this.workstationTypesField = value;
            }
        }
        
        /// <remarks/>
        public int WorkstationTypesCount {
            get {
                return this.workstationTypesCountField;
            }
            set {
                this.workstationTypesCountField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class WorkstationTypeInfo {
        
        private int idField;
        
        private int typeField;
        
        private string nameField;
        
        private int projectIdField;
        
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
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class MethodStatistics {
        
        private string methodNameField;
        
        private int hitCountField;
        
        private long totalTimeField;
        
        /// <remarks/>
        public string MethodName {
            get {
                return this.methodNameField;
            }
            set {
                this.methodNameField = value;
            }
        }
        
        /// <remarks/>
        public int HitCount {
            get {
                return this.hitCountField;
            }
            set {
                this.hitCountField = value;
            }
        }
        
        /// <remarks/>
        public long TotalTime {
            get {
                return this.totalTimeField;
            }
            set {
                this.totalTimeField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class TicketInfo {
        
        private int ticketIdField;
        
        private string licenseNumberField;
        
        private int stationTypeField;
        
        private long expirationDateField;
        
        private long expirationPeriodField;
        
        private uint availableModulesField;
        
        private int issuedForSessionIdField;
        
        private string signatureField;
        
        private string userNameField;
        
        private string workstationField;
        
        /// <remarks/>
        public int TicketId {
            get {
                return this.ticketIdField;
            }
            set {
                this.ticketIdField = value;
            }
        }
        
        /// <remarks/>
        public string LicenseNumber {
            get {
                return this.licenseNumberField;
            }
            set {
                this.licenseNumberField = value;
            }
        }
        
        /// <remarks/>
        public int StationType {
            get {
                return this.stationTypeField;
            }
            set {
                this.stationTypeField = value;
            }
        }
        
        /// <remarks/>
        public long ExpirationDate {
            get {
                return this.expirationDateField;
            }
            set {
                this.expirationDateField = value;
            }
        }
        
        /// <remarks/>
        public long ExpirationPeriod {
            get {
                return this.expirationPeriodField;
            }
            set {
                this.expirationPeriodField = value;
            }
        }
        
        /// <remarks/>
        public uint AvailableModules {
            get {
                return this.availableModulesField;
            }
            set {
                this.availableModulesField = value;
            }
        }
        
        /// <remarks/>
        public int IssuedForSessionId {
            get {
                return this.issuedForSessionIdField;
            }
            set {
                this.issuedForSessionIdField = value;
            }
        }
        
        /// <remarks/>
        public string Signature {
            get {
                return this.signatureField;
            }
            set {
                this.signatureField = value;
            }
        }
        
        /// <remarks/>
        public string UserName {
            get {
                return this.userNameField;
            }
            set {
                this.userNameField = value;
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
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class LicenseCustomFeature {
        
        private string nameField;
        
        private string valueField;
        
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
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class LicenseStationInfo {
        
        private int stationTypeField;
        
        private int totalAvailableField;
        
        /// <remarks/>
        public int StationType {
            get {
                return this.stationTypeField;
            }
            set {
                this.stationTypeField = value;
            }
        }
        
        /// <remarks/>
        public int TotalAvailable {
            get {
                return this.totalAvailableField;
            }
            set {
                this.totalAvailableField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class LicenseInfo {
        
        private string licenseNumberField;
        
        private long expirationDateField;
        
        private uint availableModulesField;
        
        private LicenseStationInfo[] stationInfoField;
        
        private int stationInfoCountField;
        
        private LicenseCustomFeature[] customFeaturesField;
        
        private int customFeatureCountField;
        
        private string issuedForField;
        
        private int pagesLimitField;
        
        private long pagesLimitRenewDateField;
        
        private string signatureField;
        
        /// <remarks/>
        public string LicenseNumber {
            get {
                return this.licenseNumberField;
            }
            set {
                this.licenseNumberField = value;
            }
        }
        
        /// <remarks/>
        public long ExpirationDate {
            get {
                return this.expirationDateField;
            }
            set {
                this.expirationDateField = value;
            }
        }
        
        /// <remarks/>
        public uint AvailableModules {
            get {
                return this.availableModulesField;
            }
            set {
                this.availableModulesField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public LicenseStationInfo[] StationInfo {
            get {
                return this.stationInfoField;
            }
            set {
                this.stationInfoField = value;
            }
        }
        
        /// <remarks/>
        public int StationInfoCount {
            get {
                return this.stationInfoCountField;
            }
            set {
                this.stationInfoCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public LicenseCustomFeature[] CustomFeatures {
            get {
                return this.customFeaturesField;
            }
            set {
                this.customFeaturesField = value;
            }
        }
        
        /// <remarks/>
        public int CustomFeatureCount {
            get {
                return this.customFeatureCountField;
            }
            set {
                this.customFeatureCountField = value;
            }
        }
        
        /// <remarks/>
        public string IssuedFor {
            get {
                return this.issuedForField;
            }
            set {
                this.issuedForField = value;
            }
        }
        
        /// <remarks/>
        public int PagesLimit {
            get {
                return this.pagesLimitField;
            }
            set {
                this.pagesLimitField = value;
            }
        }
        
        /// <remarks/>
        public long PagesLimitRenewDate {
            get {
                return this.pagesLimitRenewDateField;
            }
            set {
                this.pagesLimitRenewDateField = value;
            }
        }
        
        /// <remarks/>
        public string Signature {
            get {
                return this.signatureField;
            }
            set {
                this.signatureField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class DriveInfo {
        
        private string pathField;
        
        private long sizeField;
        
        private long freeSizeField;
        
        /// <remarks/>
        public string Path {
            get {
                return this.pathField;
            }
            set {
                this.pathField = value;
            }
        }
        
        /// <remarks/>
        public long Size {
            get {
                return this.sizeField;
            }
            set {
                this.sizeField = value;
            }
        }
        
        /// <remarks/>
        public long FreeSize {
            get {
                return this.freeSizeField;
            }
            set {
                this.freeSizeField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class LogRecord {
        
        private int typeField;
        
        private int sessionIdField;
        
        private string machineIdField;
        
        private int roleIdField;
        
        private int taskIdField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int documentIdField;
        
        private int pageIdField;
        
        private string errorTextField;
        
        private string errorDetailsField;
        
        private long timeField;
        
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
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        /// <remarks/>
        public string MachineId {
            get {
                return this.machineIdField;
            }
            set {
                this.machineIdField = value;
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
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        /// <remarks/>
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentId {
            get {
                return this.documentIdField;
            }
            set {
                this.documentIdField = value;
            }
        }
        
        /// <remarks/>
        public int PageId {
            get {
                return this.pageIdField;
            }
            set {
                this.pageIdField = value;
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
        public string ErrorDetails {
            get {
                return this.errorDetailsField;
            }
            set {
                this.errorDetailsField = value;
            }
        }
        
        /// <remarks/>
        public long Time {
            get {
                return this.timeField;
            }
            set {
                this.timeField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class UserInfo {
        
        private int idField;
        
        private string nameField;
        
        private string fullNameField;
        
        private string emailField;
        
        private bool isGroupField;
        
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
        public string FullName {
            get {
                return this.fullNameField;
            }
            set {
                this.fullNameField = value;
            }
        }
        
        /// <remarks/>
        public string Email {
            get {
                return this.emailField;
            }
            set {
                this.emailField = value;
            }
        }
        
        /// <remarks/>
        public bool IsGroup {
            get {
                return this.isGroupField;
            }
            set {
                this.isGroupField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class TaskItemInfo {
        
        private int idField;
        
        private int batchIdField;
        
        private int taskIdField;
        
        private int processingStageField;
        
        private int batchTypeField;
        
        private uint statusField;
        
        private int hasAssemblyErrorsField;
        
        private int verificationSymbolsField;
        
        private int dataVerificationSymbolsField;
        
        private int forcedVerificationSymbolsField;
        
        private int recognizedSymbolsField;
        
        private int nextProcessingStageField;
        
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
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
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
        public int BatchType {
            get {
                return this.batchTypeField;
            }
            set {
                this.batchTypeField = value;
            }
        }
        
        /// <remarks/>
        public uint Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        /// <remarks/>
        public int HasAssemblyErrors {
            get {
                return this.hasAssemblyErrorsField;
            }
            set {
                this.hasAssemblyErrorsField = value;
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
        public int RecognizedSymbols {
            get {
                return this.recognizedSymbolsField;
            }
            set {
                this.recognizedSymbolsField = value;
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
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class RoutingNode {
        
        private int idField;
        
        private string nameField;
        
        private int typeField;
        
        private uint flagsField;
        
        private int documentsPerTaskField;
        
        private bool waitForAllBatchDocsField;

        private int customDataReferenceField;

        private int stageOrderField;

        private int externalIdField;

        private int predefinedTypeField;

        private int parentIdField;

        private bool isExceptionStageField;

        private int[] roleTypesField;
        
        private int roleTypesCountField;
        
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
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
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
        public int DocumentsPerTask {
            get {
                return this.documentsPerTaskField;
            }
            set {
                this.documentsPerTaskField = value;
            }
        }
        
        /// <remarks/>
        public bool WaitForAllBatchDocs {
            get {
                return this.waitForAllBatchDocsField;
            }
            set {
                this.waitForAllBatchDocsField = value;
            }
        }
        
        /// <remarks/>
        public int CustomDataReference {
            get {
                return this.customDataReferenceField;
            }
            set {
                this.customDataReferenceField = value;
            }
        }
        
        /// <remarks/>
        public int StageOrder {
            get {
                return this.stageOrderField;
            }
            set {
                this.stageOrderField = value;
            }
        }
        
        /// <remarks/>
        public int ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
            }
        }
        
        /// <remarks/>
        public int PredefinedType {
            get {
                return this.predefinedTypeField;
            }
            set {
                this.predefinedTypeField = value;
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
        public bool IsExceptionStage {
            get {
                return this.isExceptionStageField;
            }
            set {
                this.isExceptionStageField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute("RoleId", IsNullable=false)]
        public int[] RoleTypes {
            get {
                return this.roleTypesField;
            }
            set {
                this.roleTypesField = value;
            }
        }
        
        /// <remarks/>
        public int RoleTypesCount {
            get {
                return this.roleTypesCountField;
            }
            set {
                this.roleTypesCountField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class QueueInfo {
        
        private int idField;
        
        private string nameField;
        
        private int processingStageField;
        
        private int tasksCountField;
        
        private int maxPriorityField;
        
        private int userTasksCountField;
        
        private int postponedTaskCountField;
        
        private bool isEnabledField;

        private int batchTypeIdField;

        private int externalIdField;

        private int parentIdField;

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
        public int ProcessingStage {
            get {
                return this.processingStageField;
            }
            set {
                this.processingStageField = value;
            }
        }
        
        /// <remarks/>
        public int TasksCount {
            get {
                return this.tasksCountField;
            }
            set {
                this.tasksCountField = value;
            }
        }
        
        /// <remarks/>
        public int MaxPriority {
            get {
                return this.maxPriorityField;
            }
            set {
                this.maxPriorityField = value;
            }
        }
        
        /// <remarks/>
        public int UserTasksCount {
            get {
                return this.userTasksCountField;
            }
            set {
                this.userTasksCountField = value;
            }
        }
        
        /// <remarks/>
        public int PostponedTaskCount {
            get {
                return this.postponedTaskCountField;
            }
            set {
                this.postponedTaskCountField = value;
            }
        }
        
        /// <remarks/>
        public bool IsEnabled {
            get {
                return this.isEnabledField;
            }
            set {
                this.isEnabledField = value;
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
        public int ExternalId {
            get {
                return this.externalIdField;
            }
            set {
                this.externalIdField = value;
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
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class TaskQuery {
        
        private int taskIdField;
        
        private int projectIdField;
        
        private int[] processingStageIdsField;
        
        private int processingStageIdsCountField;
        
        private int[] predefinedTypesField;
        
        private int predefinedTypesCountField;
        
        private int processingStageTypeField;

        private int expandToPagesField;

        private bool getAllBatchDocsField;
        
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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Id", IsNullable=false)]
        public int[] ProcessingStageIds {
            get {
                return this.processingStageIdsField;
            }
            set {
                this.processingStageIdsField = value;
            }
        }
        
        /// <remarks/>
        public int ProcessingStageIdsCount {
            get {
                return this.processingStageIdsCountField;
            }
            set {
                this.processingStageIdsCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute("Type", IsNullable=false)]
        public int[] PredefinedTypes {
            get {
                return this.predefinedTypesField;
            }
            set {
                this.predefinedTypesField = value;
            }
        }
        
        /// <remarks/>
        public int PredefinedTypesCount {
            get {
                return this.predefinedTypesCountField;
            }
            set {
                this.predefinedTypesCountField = value;
            }
        }
        
        /// <remarks/>
        public int ProcessingStageType {
            get {
                return this.processingStageTypeField;
            }
            set {
                this.processingStageTypeField = value;
            }
        }
        
        /// <remarks/>
        public int ExpandToPages {
            get {
                return this.expandToPagesField;
            }
            set {
                this.expandToPagesField = value;
            }
        }
        
        /// <remarks/>
        public bool GetAllBatchDocs {
            get {
                return this.getAllBatchDocsField;
            }
            set {
                this.getAllBatchDocsField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class BatchItemReference {
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int documentIdField;
        
        private int pageIdField;
        
        private int processingStageField;
        
        private int nextProcessingStageField;
        
        private uint statusField;
        
        private uint pageStatusField;
        
        /// <remarks/>
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        /// <remarks/>
        public int DocumentId {
            get {
                return this.documentIdField;
            }
            set {
                this.documentIdField = value;
            }
        }
        
        /// <remarks/>
        public int PageId {
            get {
                return this.pageIdField;
            }
            set {
                this.pageIdField = value;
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
        public int NextProcessingStage {
            get {
                return this.nextProcessingStageField;
            }
            set {
                this.nextProcessingStageField = value;
            }
        }
        
        /// <remarks/>
        public uint Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        /// <remarks/>
        public uint PageStatus {
            get {
                return this.pageStatusField;
            }
            set {
                this.pageStatusField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class Task {
        
        private int taskIdField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int processingStageField;
        
        private int processingStageTypeField;
        
        private string processingStageNameField;
        
        private int priorityField;
        
        private int userField;
        
        private uint flagsField;
        
        private BatchItemReference[] itemsField;
        
        private int itemsCountField;
        
        private string descriptionField;
        
        private long creationTimeField;
        
        private long modificationTimeField;
        
        private uint attributesField;
        
        private int creatorIdField;

        private string batchNameField;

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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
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
        public int ProcessingStageType {
            get {
                return this.processingStageTypeField;
            }
            set {
                this.processingStageTypeField = value;
            }
        }
        
        /// <remarks/>
        public string ProcessingStageName {
            get {
                return this.processingStageNameField;
            }
            set {
                this.processingStageNameField = value;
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
        public int User {
            get {
                return this.userField;
            }
            set {
                this.userField = value;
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
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchItemReference[] Items {
            get {
                return this.itemsField;
            }
            set {
                this.itemsField = value;
            }
        }
        
        /// <remarks/>
        public int ItemsCount {
            get {
                return this.itemsCountField;
            }
            set {
                this.itemsCountField = value;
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
        public long CreationTime {
            get {
                return this.creationTimeField;
            }
            set {
                this.creationTimeField = value;
            }
        }
        
        /// <remarks/>
        public long ModificationTime {
            get {
                return this.modificationTimeField;
            }
            set {
                this.modificationTimeField = value;
            }
        }
        
        /// <remarks/>
        public uint Attributes {
            get {
                return this.attributesField;
            }
            set {
                this.attributesField = value;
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
        public string BatchName {
            get {
                return this.batchNameField;
            }
            set {
                this.batchNameField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class LoginInfo {
        
        private string machineIdField;
        
        private int instanceIdField;
        
        private int stationTypeField;

        private int roleField;

        /// <remarks/>
        public string MachineId {
            get {
                return this.machineIdField;
            }
            set {
                this.machineIdField = value;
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
        public int StationType {
            get {
                return this.stationTypeField;
            }
            set {
                this.stationTypeField = value;
            }
        }
        
        /// <remarks/>
        public int Role {
            get {
                return this.roleField;
            }
            set {
                this.roleField = value;
            }
        }
    }

    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class RegistrationPropertyDef {
        
        private int idField;
        
        private string nameField;
        
        private bool isRequiredField;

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
        public bool IsRequired {
            get {
                return this.isRequiredField;
            }
            set {
                this.isRequiredField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class BatchTypeInfo {
        
        private int idField;
        
        private int projectIdField;
        
        private string nameField;
        
        private string descriptionField;
        
        private int modificationField;
        
        private uint flagsField;
        
        private int[] selectedTemplatesField;
        
        private int selectedTemplatesCountField;
        
        private RegistrationPropertyDef[] propertyDefsField;
        
        private int propertyDefsCountField;
        
        private byte[] bodyField;
        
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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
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
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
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
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public int[] SelectedTemplates {
            get {
                return this.selectedTemplatesField;
            }
            set {
                this.selectedTemplatesField = value;
            }
        }
        
        /// <remarks/>
        public int SelectedTemplatesCount {
            get {
                return this.selectedTemplatesCountField;
            }
            set {
                this.selectedTemplatesCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public RegistrationPropertyDef[] PropertyDefs {
            get {
                return this.propertyDefsField;
            }
            set {
                this.propertyDefsField = value;
            }
        }
        
        /// <remarks/>
        public int PropertyDefsCount {
            get {
                return this.propertyDefsCountField;
            }
            set {
                this.propertyDefsCountField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Body {
            get {
                return this.bodyField;
            }
            set {
                this.bodyField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class TemplateInfo {
        
        private int idField;
        
        private int projectIdField;
        
        private int indexField;
        
        private string guidField;
        
        private string nameField;
        
        private int versionField;
        
        private int modificationField;
        
        private int fileModificationField;
        
        private uint flagsField;
        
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
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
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
        public string Guid {
            get {
                return this.guidField;
            }
            set {
                this.guidField = value;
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
        public int Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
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
        public int FileModification {
            get {
                return this.fileModificationField;
            }
            set {
                this.fileModificationField = value;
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
    }
}

#pragma warning restore 1591
