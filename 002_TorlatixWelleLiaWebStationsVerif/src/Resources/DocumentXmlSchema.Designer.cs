namespace Resources {
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Web.Application.StronglyTypedResourceProxyBuilder", "10.0.0.0")]
    internal class DocumentXmlSchema {
        private static global::System.Resources.ResourceManager resourceMan;
        private static global::System.Globalization.CultureInfo resourceCulture;
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal DocumentXmlSchema() {
        }
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Resources.DocumentXmlSchema", global::System.Reflection.Assembly.Load("App_GlobalResources"));
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        internal static string BatchAssemblingValue {
            get {
                return ResourceManager.GetString("BatchAssemblingValue", resourceCulture);
            }
        }
        
        internal static string BatchTypeNamespace {
            get {
                return ResourceManager.GetString("BatchTypeNamespace", resourceCulture);
            }
        }
        
        internal static string BatchTypeNamespacePrefix {
            get {
                return ResourceManager.GetString("BatchTypeNamespacePrefix", resourceCulture);
            }
        }
        
        internal static string BatchTypeNode {
            get {
                return ResourceManager.GetString("BatchTypeNode", resourceCulture);
            }
        }

        internal static string BatchValidationValue {
            get {
                return ResourceManager.GetString("BatchValidationValue", resourceCulture);
            }
        }
        
        internal static string ChildrenNode {
            get {
                return ResourceManager.GetString("ChildrenNode", resourceCulture);
            }
        }
        
        internal static string CommitDataVerificaionValue {
            get {
                return ResourceManager.GetString("CommitDataVerificaionValue", resourceCulture);
            }
        }
        
        internal static string CommitVerificaionValue {
            get {
                return ResourceManager.GetString("CommitVerificaionValue", resourceCulture);
            }
        }
        
        internal static string CorrectSkewByBlackSeparatorsKey {
            get {
                return ResourceManager.GetString("CorrectSkewByBlackSeparatorsKey", resourceCulture);
            }
        }
        
        internal static string CorrectSkewByBlackSquaresKey {
            get {
                return ResourceManager.GetString("CorrectSkewByBlackSquaresKey", resourceCulture);
            }
        }
        
        internal static string CorrectSkewByTextKey {
            get {
                return ResourceManager.GetString("CorrectSkewByTextKey", resourceCulture);
            }
        }
        
        internal static string DataVerificationValue {
            get {
                return ResourceManager.GetString("DataVerificationValue", resourceCulture);
            }
        }
        
        internal static string DefaultPriorityKey {
            get {
                return ResourceManager.GetString("DefaultPriorityKey", resourceCulture);
            }
        }
        
        internal static string DefinitionNode {
            get {
                return ResourceManager.GetString("DefinitionNode", resourceCulture);
            }
        }
        
        internal static string Degree180Value {
            get {
                return ResourceManager.GetString("Degree180Value", resourceCulture);
            }
        }
        
        internal static string Degree270Value {
            get {
                return ResourceManager.GetString("Degree270Value", resourceCulture);
            }
        }
        
        internal static string Degree90Value {
            get {
                return ResourceManager.GetString("Degree90Value", resourceCulture);
            }
        }
        
        internal static string DeleteExportedDocumentsDelayKey {
            get {
                return ResourceManager.GetString("DeleteExportedDocumentsDelayKey", resourceCulture);
            }
        }
        
        internal static string DeleteExportedDocumentsImmediatelyKey {
            get {
                return ResourceManager.GetString("DeleteExportedDocumentsImmediatelyKey", resourceCulture);
            }
        }
        
        internal static string DestinationKey {
            get {
                return ResourceManager.GetString("DestinationKey", resourceCulture);
            }
        }
        
        internal static string DoubleVerificationMergeValue {
            get {
                return ResourceManager.GetString("DoubleVerificationMergeValue", resourceCulture);
            }
        }
        
        internal static string EdgeNode {
            get {
                return ResourceManager.GetString("EdgeNode", resourceCulture);
            }
        }
        
        internal static string EdgesNode {
            get {
                return ResourceManager.GetString("EdgesNode", resourceCulture);
            }
        }
        
        internal static string ExceptionsValue {
            get {
                return ResourceManager.GetString("ExceptionsValue", resourceCulture);
            }
        }
        
        internal static string ExportConfirmationValue {
            get {
                return ResourceManager.GetString("ExportConfirmationValue", resourceCulture);
            }
        }
        
        internal static string ExportValue {
            get {
                return ResourceManager.GetString("ExportValue", resourceCulture);
            }
        }

        internal static string HighestValue {
            get {
                return ResourceManager.GetString("HighestValue", resourceCulture);
            }
        }
        
        internal static string HighValue {
            get {
                return ResourceManager.GetString("HighValue", resourceCulture);
            }
        }
        
        internal static string IdKey {
            get {
                return ResourceManager.GetString("IdKey", resourceCulture);
            }
        }
        
        internal static string ImageProcessingOptionsNode {
            get {
                return ResourceManager.GetString("ImageProcessingOptionsNode", resourceCulture);
            }
        }
        
        internal static string ImportValue {
            get {
                return ResourceManager.GetString("ImportValue", resourceCulture);
            }
        }
        
        internal static string InvertKey {
            get {
                return ResourceManager.GetString("InvertKey", resourceCulture);
            }
        }
        
        internal static string IsEnabledKey {
            get {
                return ResourceManager.GetString("IsEnabledKey", resourceCulture);
            }
        }
        
        internal static string IsHiddenKey {
            get {
                return ResourceManager.GetString("IsHiddenKey", resourceCulture);
            }
        }
        
        internal static string IsRequiredKey {
            get {
                return ResourceManager.GetString("IsRequiredKey", resourceCulture);
            }
        }

        internal static string LowestValue {
            get {
                return ResourceManager.GetString("LowestValue", resourceCulture);
            }
        }
        
        internal static string LowValue {
            get {
                return ResourceManager.GetString("LowValue", resourceCulture);
            }
        }
        
        internal static string MirrorKey {
            get {
                return ResourceManager.GetString("MirrorKey", resourceCulture);
            }
        }
        
        internal static string NameKey {
            get {
                return ResourceManager.GetString("NameKey", resourceCulture);
            }
        }
        
        internal static string NormalValue {
            get {
                return ResourceManager.GetString("NormalValue", resourceCulture);
            }
        }
        
        internal static string NoRotationValue {
            get {
                return ResourceManager.GetString("NoRotationValue", resourceCulture);
            }
        }
        
        internal static string PostProcessStageNode {
            get {
                return ResourceManager.GetString("PostProcessStageNode", resourceCulture);
            }
        }
        
        internal static string PrepareDataVerificationValue {
            get {
                return ResourceManager.GetString("PrepareDataVerificationValue", resourceCulture);
            }
        }
        
        internal static string PrepareExportValue {
            get {
                return ResourceManager.GetString("PrepareExportValue", resourceCulture);
            }
        }
        
        internal static string PrepareVerificationValue {
            get {
                return ResourceManager.GetString("PrepareVerificationValue", resourceCulture);
            }
        }
        
        internal static string PreProcessStageNode {
            get {
                return ResourceManager.GetString("PreProcessStageNode", resourceCulture);
            }
        }
        
        internal static string ProcessedValue {
            get {
                return ResourceManager.GetString("ProcessedValue", resourceCulture);
            }
        }
        
        internal static string PropertyNode {
            get {
                return ResourceManager.GetString("PropertyNode", resourceCulture);
            }
        }
        
        internal static string RecognitionValue {
            get {
                return ResourceManager.GetString("RecognitionValue", resourceCulture);
            }
        }
        
        internal static string RegistrationPropertiesNode {
            get {
                return ResourceManager.GetString("RegistrationPropertiesNode", resourceCulture);
            }
        }
        
        internal static string RemoveGarbageKey {
            get {
                return ResourceManager.GetString("RemoveGarbageKey", resourceCulture);
            }
        }
        
        internal static string RescanValue {
            get {
                return ResourceManager.GetString("RescanValue", resourceCulture);
            }
        }
        
        internal static string RotateKey {
            get {
                return ResourceManager.GetString("RotateKey", resourceCulture);
            }
        }
        
        internal static string RoutingSchemaNode {
            get {
                return ResourceManager.GetString("RoutingSchemaNode", resourceCulture);
            }
        }
        
        internal static string ScriptValue {
            get {
                return ResourceManager.GetString("ScriptValue", resourceCulture);
            }
        }
        
        internal static string SelectedDefinitionsNode {
            get {
                return ResourceManager.GetString("SelectedDefinitionsNode", resourceCulture);
            }
        }
        
        internal static string StageNode {
            get {
                return ResourceManager.GetString("StageNode", resourceCulture);
            }
        }
        
        internal static string StagesNode {
            get {
                return ResourceManager.GetString("StagesNode", resourceCulture);
            }
        }
        
        internal static string StoreOnlyBWKey {
            get {
                return ResourceManager.GetString("StoreOnlyBWKey", resourceCulture);
            }
        }
        
        internal static string TreatImageAsPhotoKey {
            get {
                return ResourceManager.GetString("TreatImageAsPhotoKey", resourceCulture);
            }
        }
        
        internal static string TypeKey {
            get {
                return ResourceManager.GetString("TypeKey", resourceCulture);
            }
        }
        
        internal static string UnattendedValue {
            get {
                return ResourceManager.GetString("UnattendedValue", resourceCulture);
            }
        }
        
        internal static string UserDefinedValue {
            get {
                return ResourceManager.GetString("UserDefinedValue", resourceCulture);
            }
        }
        
        internal static string VerificationValue {
            get {
                return ResourceManager.GetString("VerificationValue", resourceCulture);
            }
        }
    }
}
