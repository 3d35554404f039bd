namespace Torlatix.WelleLia.WebStations.Verification.Resources {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    internal class DocumentXmlSchema {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal DocumentXmlSchema() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Torlatix.WelleLia.WebStations.Verification.Resources.DocumentXmlSchema", typeof(DocumentXmlSchema).Assembly);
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

        /// <summary>
        ///   Looks up a localized string similar to Annex.
        /// </summary>
        internal static string AnnexNode {
            get {
                return ResourceManager.GetString("AnnexNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to AssemblingError.
        /// </summary>
        internal static string AssemblingErrorNode {
            get {
                return ResourceManager.GetString("AssemblingErrorNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to AssemblingErrors.
        /// </summary>
        internal static string AssemblingErrorsNode {
            get {
                return ResourceManager.GetString("AssemblingErrorsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to AssemblingRuleError.
        /// </summary>
        internal static string AssemblingRuleErrorValue {
            get {
                return ResourceManager.GetString("AssemblingRuleErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to BatchAssembling.
        /// </summary>
        internal static string BatchAssemblingValue {
            get {
                return ResourceManager.GetString("BatchAssemblingValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/BatchItem.
        /// </summary>
        internal static string BatchItemNamespace {
            get {
                return ResourceManager.GetString("BatchItemNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to bi.
        /// </summary>
        internal static string BatchItemNamespacePrefix {
            get {
                return ResourceManager.GetString("BatchItemNamespacePrefix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to BatchItem.
        /// </summary>
        internal static string BatchItemNode {
            get {
                return ResourceManager.GetString("BatchItemNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/BatchType.
        /// </summary>
        internal static string BatchTypeNamespace {
            get {
                return ResourceManager.GetString("BatchTypeNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to BatchType.
        /// </summary>
        internal static string BatchTypeNode {
            get {
                return ResourceManager.GetString("BatchTypeNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to BatchValidation.
        /// </summary>
        internal static string BatchValidationValue {
            get {
                return ResourceManager.GetString("BatchValidationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to BoolValue.
        /// </summary>
        internal static string BoolValueNode {
            get {
                return ResourceManager.GetString("BoolValueNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Boolean.
        /// </summary>
        internal static string BooleanValue {
            get {
                return ResourceManager.GetString("BooleanValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to canBeEmpty.
        /// </summary>
        internal static string CanBeEmptyKey {
            get {
                return ResourceManager.GetString("CanBeEmptyKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to caption.
        /// </summary>
        internal static string CaptionKey {
            get {
                return ResourceManager.GetString("CaptionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Cell.
        /// </summary>
        internal static string CellNode {
            get {
                return ResourceManager.GetString("CellNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to 0.
        /// </summary>
        internal static string CertainSymbolValue {
            get {
                return ResourceManager.GetString("CertainSymbolValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to CheckmarkGroup.
        /// </summary>
        internal static string CheckmarkGroupValue {
            get {
                return ResourceManager.GetString("CheckmarkGroupValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Children.
        /// </summary>
        internal static string ChildrenNode {
            get {
                return ResourceManager.GetString("ChildrenNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ChoiceValue.
        /// </summary>
        internal static string ChoiceValueNode {
            get {
                return ResourceManager.GetString("ChoiceValueNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to circumscribedRectangle.
        /// </summary>
        internal static string CircumscribedRectangleKey {
            get {
                return ResourceManager.GetString("CircumscribedRectangleKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Column.
        /// </summary>
        internal static string ColumnNode {
            get {
                return ResourceManager.GetString("ColumnNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to comment.
        /// </summary>
        internal static string CommentKey {
            get {
                return ResourceManager.GetString("CommentKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to CommitDataVerificaion.
        /// </summary>
        internal static string CommitDataVerificaionValue {
            get {
                return ResourceManager.GetString("CommitDataVerificaionValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to CommitVerificaion.
        /// </summary>
        internal static string CommitVerificaionValue {
            get {
                return ResourceManager.GetString("CommitVerificaionValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to computerName.
        /// </summary>
        internal static string ComputerNameKey {
            get {
                return ResourceManager.GetString("ComputerNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to containsBinaryData.
        /// </summary>
        internal static string ContainsBinaryDataKey {
            get {
                return ResourceManager.GetString("ContainsBinaryDataKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to contextFieldPath.
        /// </summary>
        internal static string ContextFieldPathKey {
            get {
                return ResourceManager.GetString("ContextFieldPathKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to correctSkewByBlackSeparators.
        /// </summary>
        internal static string CorrectSkewByBlackSeparatorsKey {
            get {
                return ResourceManager.GetString("CorrectSkewByBlackSeparatorsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to correctSkewByBlackSquares.
        /// </summary>
        internal static string CorrectSkewByBlackSquaresKey {
            get {
                return ResourceManager.GetString("CorrectSkewByBlackSquaresKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to correctSkewByText.
        /// </summary>
        internal static string CorrectSkewByTextKey {
            get {
                return ResourceManager.GetString("CorrectSkewByTextKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to createTask.
        /// </summary>
        internal static string CreateTaskKey {
            get {
                return ResourceManager.GetString("CreateTaskKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to CreationAction.
        /// </summary>
        internal static string CreationActionNode {
            get {
                return ResourceManager.GetString("CreationActionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to currency.
        /// </summary>
        internal static string CurrencyKey {
            get {
                return ResourceManager.GetString("CurrencyKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Currency.
        /// </summary>
        internal static string CurrencyValue {
            get {
                return ResourceManager.GetString("CurrencyValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to dataSourceName.
        /// </summary>
        internal static string DataSourceNameKey {
            get {
                return ResourceManager.GetString("DataSourceNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DataVerification.
        /// </summary>
        internal static string DataVerificationValue {
            get {
                return ResourceManager.GetString("DataVerificationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to databaseAlias.
        /// </summary>
        internal static string DatabaseAliasKey {
            get {
                return ResourceManager.GetString("DatabaseAliasKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DatabaseCheckRuleField.
        /// </summary>
        internal static string DatabaseCheckRuleFieldNode {
            get {
                return ResourceManager.GetString("DatabaseCheckRuleFieldNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DatabaseCheckRule.
        /// </summary>
        internal static string DatabaseCheckRuleNode {
            get {
                return ResourceManager.GetString("DatabaseCheckRuleNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DatabaseCheckRulePrimaryField.
        /// </summary>
        internal static string DatabaseCheckRulePrimaryFieldNode {
            get {
                return ResourceManager.GetString("DatabaseCheckRulePrimaryFieldNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to dateComponentOrder.
        /// </summary>
        internal static string DateComponentOrderKey {
            get {
                return ResourceManager.GetString("DateComponentOrderKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to dateSeparator.
        /// </summary>
        internal static string DateSeparatorKey {
            get {
                return ResourceManager.GetString("DateSeparatorKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to {0:0000}-{1:00}-{2:00}T{3:00}:{4:00}:{5:00}.
        /// </summary>
        internal static string DateTimeFormat {
            get {
                return ResourceManager.GetString("DateTimeFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to dateTime.
        /// </summary>
        internal static string DateTimeKey {
            get {
                return ResourceManager.GetString("DateTimeKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DateTime.
        /// </summary>
        internal static string DateTimeValue {
            get {
                return ResourceManager.GetString("DateTimeValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DayMonthYear.
        /// </summary>
        internal static string DayMonthYearValue {
            get {
                return ResourceManager.GetString("DayMonthYearValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to defaultPriority.
        /// </summary>
        internal static string DefaultPriorityKey {
            get {
                return ResourceManager.GetString("DefaultPriorityKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Definition.
        /// </summary>
        internal static string DefinitionNode {
            get {
                return ResourceManager.GetString("DefinitionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotate180.
        /// </summary>
        internal static string Degree180Value {
            get {
                return ResourceManager.GetString("Degree180Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotate270.
        /// </summary>
        internal static string Degree270Value {
            get {
                return ResourceManager.GetString("Degree270Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotate90.
        /// </summary>
        internal static string Degree90Value {
            get {
                return ResourceManager.GetString("Degree90Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to deleteExportedDocumentsDelay.
        /// </summary>
        internal static string DeleteExportedDocumentsDelayKey {
            get {
                return ResourceManager.GetString("DeleteExportedDocumentsDelayKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to deleteExportedDocumentsImmediately.
        /// </summary>
        internal static string DeleteExportedDocumentsImmediatelyKey {
            get {
                return ResourceManager.GetString("DeleteExportedDocumentsImmediatelyKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to description.
        /// </summary>
        internal static string DescriptionKey {
            get {
                return ResourceManager.GetString("DescriptionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to destination.
        /// </summary>
        internal static string DestinationKey {
            get {
                return ResourceManager.GetString("DestinationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to documentDefinitionField.
        /// </summary>
        internal static string DocumentDefinitionFieldKey {
            get {
                return ResourceManager.GetString("DocumentDefinitionFieldKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to documentId.
        /// </summary>
        internal static string DocumentIdKey {
            get {
                return ResourceManager.GetString("DocumentIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/Document.
        /// </summary>
        internal static string DocumentNamespace {
            get {
                return ResourceManager.GetString("DocumentNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to doc.
        /// </summary>
        internal static string DocumentNamespacePrefix {
            get {
                return ResourceManager.GetString("DocumentNamespacePrefix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Document.
        /// </summary>
        internal static string DocumentNode {
            get {
                return ResourceManager.GetString("DocumentNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DocumentTemplate.
        /// </summary>
        internal static string DocumentTemplateNode {
            get {
                return ResourceManager.GetString("DocumentTemplateNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to DoubleVerificationMerge.
        /// </summary>
        internal static string DoubleVerificationMergeValue {
            get {
                return ResourceManager.GetString("DoubleVerificationMergeValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Edge.
        /// </summary>
        internal static string EdgeNode {
            get {
                return ResourceManager.GetString("EdgeNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Edges.
        /// </summary>
        internal static string EdgesNode {
            get {
                return ResourceManager.GetString("EdgesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Error.
        /// </summary>
        internal static string ErrorNode {
            get {
                return ResourceManager.GetString("ErrorNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Error.
        /// </summary>
        internal static string ErrorValue {
            get {
                return ResourceManager.GetString("ErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Errors.
        /// </summary>
        internal static string ErrorsNode {
            get {
                return ResourceManager.GetString("ErrorsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Exceptions.
        /// </summary>
        internal static string ExceptionsValue {
            get {
                return ResourceManager.GetString("ExceptionsValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ExportAction.
        /// </summary>
        internal static string ExportActionNode {
            get {
                return ResourceManager.GetString("ExportActionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ExportConfirmation.
        /// </summary>
        internal static string ExportConfirmationValue {
            get {
                return ResourceManager.GetString("ExportConfirmationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Export.
        /// </summary>
        internal static string ExportValue {
            get {
                return ResourceManager.GetString("ExportValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to externalId.
        /// </summary>
        internal static string ExternalIdKey {
            get {
                return ResourceManager.GetString("ExternalIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Field.
        /// </summary>
        internal static string FieldNode {
            get {
                return ResourceManager.GetString("FieldNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to FieldPath.
        /// </summary>
        internal static string FieldPathNode {
            get {
                return ResourceManager.GetString("FieldPathNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to flags.
        /// </summary>
        internal static string FlagsKey {
            get {
                return ResourceManager.GetString("FlagsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to focusedFieldPath.
        /// </summary>
        internal static string FocusedFieldPathKey {
            get {
                return ResourceManager.GetString("FocusedFieldPathKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to FormatError.
        /// </summary>
        internal static string FormatErrorValue {
            get {
                return ResourceManager.GetString("FormatErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Group.
        /// </summary>
        internal static string GroupValue {
            get {
                return ResourceManager.GetString("GroupValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to hasColorImage.
        /// </summary>
        internal static string HasColorImageKey {
            get {
                return ResourceManager.GetString("HasColorImageKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to hasServerFormatChecks.
        /// </summary>
        internal static string HasServerFormatChecksKey {
            get {
                return ResourceManager.GetString("HasServerFormatChecksKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to hasServerRules.
        /// </summary>
        internal static string HasServerRulesKey {
            get {
                return ResourceManager.GetString("HasServerRulesKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to High.
        /// </summary>
        internal static string HighValue {
            get {
                return ResourceManager.GetString("HighValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Highest.
        /// </summary>
        internal static string HighestValue {
            get {
                return ResourceManager.GetString("HighestValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to HorizontalSeparator.
        /// </summary>
        internal static string HorizontalSeparatorNode {
            get {
                return ResourceManager.GetString("HorizontalSeparatorNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to id.
        /// </summary>
        internal static string IdKey {
            get {
                return ResourceManager.GetString("IdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ImageProcessingOptions.
        /// </summary>
        internal static string ImageProcessingOptionsNode {
            get {
                return ResourceManager.GetString("ImageProcessingOptionsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Import.
        /// </summary>
        internal static string ImportValue {
            get {
                return ResourceManager.GetString("ImportValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to includeDate.
        /// </summary>
        internal static string IncludeDateKey {
            get {
                return ResourceManager.GetString("IncludeDateKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to includeTime.
        /// </summary>
        internal static string IncludeTimeKey {
            get {
                return ResourceManager.GetString("IncludeTimeKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to index.
        /// </summary>
        internal static string IndexKey {
            get {
                return ResourceManager.GetString("IndexKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Instances.
        /// </summary>
        internal static string InstancesNode {
            get {
                return ResourceManager.GetString("InstancesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to invert.
        /// </summary>
        internal static string InvertKey {
            get {
                return ResourceManager.GetString("InvertKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isDeleted.
        /// </summary>
        internal static string IsDeletedKey {
            get {
                return ResourceManager.GetString("IsDeletedKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isEnabled.
        /// </summary>
        internal static string IsEnabledKey {
            get {
                return ResourceManager.GetString("IsEnabledKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isHidden.
        /// </summary>
        internal static string IsHiddenKey {
            get {
                return ResourceManager.GetString("IsHiddenKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isInteger.
        /// </summary>
        internal static string IsIntegerKey {
            get {
                return ResourceManager.GetString("IsIntegerKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isInvoice.
        /// </summary>
        internal static string IsInvoiceKey {
            get {
                return ResourceManager.GetString("IsInvoiceKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isMerged.
        /// </summary>
        internal static string IsMergedKey {
            get {
                return ResourceManager.GetString("IsMergedKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isReadOnly.
        /// </summary>
        internal static string IsReadOnlyKey {
            get {
                return ResourceManager.GetString("IsReadOnlyKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isRepetetive.
        /// </summary>
        internal static string IsRepetetiveKey {
            get {
                return ResourceManager.GetString("IsRepetetiveKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isRequired.
        /// </summary>
        internal static string IsRequiredKey {
            get {
                return ResourceManager.GetString("IsRequiredKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isSummary.
        /// </summary>
        internal static string IsSummaryKey {
            get {
                return ResourceManager.GetString("IsSummaryKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isVerified.
        /// </summary>
        internal static string IsVerifiedKey {
            get {
                return ResourceManager.GetString("IsVerifiedKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to isVisible.
        /// </summary>
        internal static string IsVisibleKey {
            get {
                return ResourceManager.GetString("IsVisibleKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to KeyFieldMismatch.
        /// </summary>
        internal static string KeyFieldMismatchValue {
            get {
                return ResourceManager.GetString("KeyFieldMismatchValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to leftPos.
        /// </summary>
        internal static string LeftPosKey {
            get {
                return ResourceManager.GetString("LeftPosKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to lineIndex.
        /// </summary>
        internal static string LineIndexKey {
            get {
                return ResourceManager.GetString("LineIndexKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to localization.
        /// </summary>
        internal static string LocalizationKey {
            get {
                return ResourceManager.GetString("LocalizationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Low.
        /// </summary>
        internal static string LowValue {
            get {
                return ResourceManager.GetString("LowValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Lowest.
        /// </summary>
        internal static string LowestValue {
            get {
                return ResourceManager.GetString("LowestValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to makeAnnex.
        /// </summary>
        internal static string MakeAnnexKey {
            get {
                return ResourceManager.GetString("MakeAnnexKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Matched.
        /// </summary>
        internal static string MatchedStatusValue {
            get {
                return ResourceManager.GetString("MatchedStatusValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to maxAnnexCount.
        /// </summary>
        internal static string MaxAnnexCountKey {
            get {
                return ResourceManager.GetString("MaxAnnexCountKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to maxLength.
        /// </summary>
        internal static string MaxLengthKey {
            get {
                return ResourceManager.GetString("MaxLengthKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to maxRegions.
        /// </summary>
        internal static string MaxRegionsKey {
            get {
                return ResourceManager.GetString("MaxRegionsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to maxValue.
        /// </summary>
        internal static string MaxValueKey {
            get {
                return ResourceManager.GetString("MaxValueKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to MergeError.
        /// </summary>
        internal static string MergeErrorValue {
            get {
                return ResourceManager.GetString("MergeErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to message.
        /// </summary>
        internal static string MessageKey {
            get {
                return ResourceManager.GetString("MessageKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to minAnnexCount.
        /// </summary>
        internal static string MinAnnexCountKey {
            get {
                return ResourceManager.GetString("MinAnnexCountKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to minValue.
        /// </summary>
        internal static string MinValueKey {
            get {
                return ResourceManager.GetString("MinValueKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to mirror.
        /// </summary>
        internal static string MirrorKey {
            get {
                return ResourceManager.GetString("MirrorKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ModificationAction.
        /// </summary>
        internal static string ModificationActionNode {
            get {
                return ResourceManager.GetString("ModificationActionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to modification.
        /// </summary>
        internal static string ModificationKey {
            get {
                return ResourceManager.GetString("ModificationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to MonthDayYear.
        /// </summary>
        internal static string MonthDayYearValue {
            get {
                return ResourceManager.GetString("MonthDayYearValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to name.
        /// </summary>
        internal static string NameKey {
            get {
                return ResourceManager.GetString("NameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to needDoubleVerification.
        /// </summary>
        internal static string NeedDoubleVerificationKey {
            get {
                return ResourceManager.GetString("NeedDoubleVerificationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to needVerification.
        /// </summary>
        internal static string NeedVerificationKey {
            get {
                return ResourceManager.GetString("NeedVerificationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Normal.
        /// </summary>
        internal static string NormalValue {
            get {
                return ResourceManager.GetString("NormalValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Number.
        /// </summary>
        internal static string NumberValue {
            get {
                return ResourceManager.GetString("NumberValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to numeric.
        /// </summary>
        internal static string NumericKey {
            get {
                return ResourceManager.GetString("NumericKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to OperatorInformation.
        /// </summary>
        internal static string OperatorInformation {
            get {
                return ResourceManager.GetString("OperatorInformation", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to pageId.
        /// </summary>
        internal static string PageIdKey {
            get {
                return ResourceManager.GetString("PageIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to pageImageResolution.
        /// </summary>
        internal static string PageImageResolutionKey {
            get {
                return ResourceManager.GetString("PageImageResolutionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to pageKeyFieldValue.
        /// </summary>
        internal static string PageKeyFieldValueKey {
            get {
                return ResourceManager.GetString("PageKeyFieldValueKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Page.
        /// </summary>
        internal static string PageNode {
            get {
                return ResourceManager.GetString("PageNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/PageText.
        /// </summary>
        internal static string PageTextNamespace {
            get {
                return ResourceManager.GetString("PageTextNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PageText.
        /// </summary>
        internal static string PageTextNode {
            get {
                return ResourceManager.GetString("PageTextNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Pages.
        /// </summary>
        internal static string PagesNode {
            get {
                return ResourceManager.GetString("PagesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Picture.
        /// </summary>
        internal static string PictureValue {
            get {
                return ResourceManager.GetString("PictureValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PictureValue.
        /// </summary>
        internal static string PictureValueNode {
            get {
                return ResourceManager.GetString("PictureValueNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to position.
        /// </summary>
        internal static string PositionKey {
            get {
                return ResourceManager.GetString("PositionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PostProcessStage.
        /// </summary>
        internal static string PostProcessStageNode {
            get {
                return ResourceManager.GetString("PostProcessStageNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PreProcessStage.
        /// </summary>
        internal static string PreProcessStageNode {
            get {
                return ResourceManager.GetString("PreProcessStageNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PrepareDataVerification.
        /// </summary>
        internal static string PrepareDataVerificationValue {
            get {
                return ResourceManager.GetString("PrepareDataVerificationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PrepareExport.
        /// </summary>
        internal static string PrepareExportValue {
            get {
                return ResourceManager.GetString("PrepareExportValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to PrepareVerification.
        /// </summary>
        internal static string PrepareVerificationValue {
            get {
                return ResourceManager.GetString("PrepareVerificationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Processed.
        /// </summary>
        internal static string ProcessedValue {
            get {
                return ResourceManager.GetString("ProcessedValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to processingErrors.
        /// </summary>
        internal static string ProcessingErrorsKey {
            get {
                return ResourceManager.GetString("ProcessingErrorsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to processingWarnings.
        /// </summary>
        internal static string ProcessingWarningsKey {
            get {
                return ResourceManager.GetString("ProcessingWarningsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Properties.
        /// </summary>
        internal static string PropertiesNode {
            get {
                return ResourceManager.GetString("PropertiesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Property.
        /// </summary>
        internal static string PropertyNode {
            get {
                return ResourceManager.GetString("PropertyNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to recheckBatchIntegrity.
        /// </summary>
        internal static string RecheckBatchIntegrityKey {
            get {
                return ResourceManager.GetString("RecheckBatchIntegrityKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RecognitionAction.
        /// </summary>
        internal static string RecognitionActionNode {
            get {
                return ResourceManager.GetString("RecognitionActionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Recognition.
        /// </summary>
        internal static string RecognitionValue {
            get {
                return ResourceManager.GetString("RecognitionValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to recognizedSymbolsCount.
        /// </summary>
        internal static string RecognizedSymbolsCountKey {
            get {
                return ResourceManager.GetString("RecognizedSymbolsCountKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rect.
        /// </summary>
        internal static string RectNode {
            get {
                return ResourceManager.GetString("RectNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to  ,.
        /// </summary>
        internal static string RectangleStringDelimiters {
            get {
                return ResourceManager.GetString("RectangleStringDelimiters", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to {0} {1} {2} {3}.
        /// </summary>
        internal static string RectangleStringFormat {
            get {
                return ResourceManager.GetString("RectangleStringFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Region.
        /// </summary>
        internal static string RegionNode {
            get {
                return ResourceManager.GetString("RegionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Regions.
        /// </summary>
        internal static string RegionsNode {
            get {
                return ResourceManager.GetString("RegionsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RegistrationProperties.
        /// </summary>
        internal static string RegistrationPropertiesNode {
            get {
                return ResourceManager.GetString("RegistrationPropertiesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RegistrationProperty.
        /// </summary>
        internal static string RegistrationPropertyNode {
            get {
                return ResourceManager.GetString("RegistrationPropertyNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to removeGarbage.
        /// </summary>
        internal static string RemoveGarbageKey {
            get {
                return ResourceManager.GetString("RemoveGarbageKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RemoveSuperfluousSpaces.
        /// </summary>
        internal static string RemoveSuperfluousSpacesValue {
            get {
                return ResourceManager.GetString("RemoveSuperfluousSpacesValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RequiredItemNotFound.
        /// </summary>
        internal static string RequiredItemNotFoundValue {
            get {
                return ResourceManager.GetString("RequiredItemNotFoundValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to rerecognizeRegions.
        /// </summary>
        internal static string RerecognizeRegionsKey {
            get {
                return ResourceManager.GetString("RerecognizeRegionsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rescan.
        /// </summary>
        internal static string RescanValue {
            get {
                return ResourceManager.GetString("RescanValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to rightPos.
        /// </summary>
        internal static string RightPosKey {
            get {
                return ResourceManager.GetString("RightPosKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to roleId.
        /// </summary>
        internal static string RoleIdKey {
            get {
                return ResourceManager.GetString("RoleIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to rotate.
        /// </summary>
        internal static string RotateKey {
            get {
                return ResourceManager.GetString("RotateKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotation180.
        /// </summary>
        internal static string Rotation180Value {
            get {
                return ResourceManager.GetString("Rotation180Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotation270.
        /// </summary>
        internal static string Rotation270Value {
            get {
                return ResourceManager.GetString("Rotation270Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Rotation90.
        /// </summary>
        internal static string Rotation90Value {
            get {
                return ResourceManager.GetString("Rotation90Value", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RouteToStage.
        /// </summary>
        internal static string RouteToStageNode {
            get {
                return ResourceManager.GetString("RouteToStageNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/RoutingInformation.
        /// </summary>
        internal static string RoutingInformationNamespace {
            get {
                return ResourceManager.GetString("RoutingInformationNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ri.
        /// </summary>
        internal static string RoutingInformationNamespacePrefix {
            get {
                return ResourceManager.GetString("RoutingInformationNamespacePrefix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RoutingInformation.
        /// </summary>
        internal static string RoutingInformationNode {
            get {
                return ResourceManager.GetString("RoutingInformationNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RoutingSchema.
        /// </summary>
        internal static string RoutingSchemaNode {
            get {
                return ResourceManager.GetString("RoutingSchemaNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/RowExtrapolate.
        /// </summary>
        internal static string RowExtrapolateNamespace {
            get {
                return ResourceManager.GetString("RowExtrapolateNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to re.
        /// </summary>
        internal static string RowExtrapolateNamespacePrefix {
            get {
                return ResourceManager.GetString("RowExtrapolateNamespacePrefix", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RowExtrapolateRequest.
        /// </summary>
        internal static string RowExtrapolateRequestNode {
            get {
                return ResourceManager.GetString("RowExtrapolateRequestNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Row.
        /// </summary>
        internal static string RowNode {
            get {
                return ResourceManager.GetString("RowNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to rowNumber.
        /// </summary>
        internal static string RowNumberKey {
            get {
                return ResourceManager.GetString("RowNumberKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RubbishItemFound.
        /// </summary>
        internal static string RubbishItemFoundValue {
            get {
                return ResourceManager.GetString("RubbishItemFoundValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to RuleError.
        /// </summary>
        internal static string RuleErrorValue {
            get {
                return ResourceManager.GetString("RuleErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ruleName.
        /// </summary>
        internal static string RuleNameKey {
            get {
                return ResourceManager.GetString("RuleNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Script.
        /// </summary>
        internal static string ScriptValue {
            get {
                return ResourceManager.GetString("ScriptValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to section.
        /// </summary>
        internal static string SectionKey {
            get {
                return ResourceManager.GetString("SectionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to sectionName.
        /// </summary>
        internal static string SectionNameKey {
            get {
                return ResourceManager.GetString("SectionNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Section.
        /// </summary>
        internal static string SectionNode {
            get {
                return ResourceManager.GetString("SectionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to sectionTemplateId.
        /// </summary>
        internal static string SectionTemplateId {
            get {
                return ResourceManager.GetString("SectionTemplateId", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to sectionTemplateName.
        /// </summary>
        internal static string SectionTemplateName {
            get {
                return ResourceManager.GetString("SectionTemplateName", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Section.
        /// </summary>
        internal static string SectionValue {
            get {
                return ResourceManager.GetString("SectionValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Sections.
        /// </summary>
        internal static string SectionsNode {
            get {
                return ResourceManager.GetString("SectionsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to SelectedDefinitions.
        /// </summary>
        internal static string SelectedDefinitionsNode {
            get {
                return ResourceManager.GetString("SelectedDefinitionsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to sessionId.
        /// </summary>
        internal static string SessionIdKey {
            get {
                return ResourceManager.GetString("SessionIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to severity.
        /// </summary>
        internal static string SeverityKey {
            get {
                return ResourceManager.GetString("SeverityKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to showAsTable.
        /// </summary>
        internal static string ShowAsTableKey {
            get {
                return ResourceManager.GetString("ShowAsTableKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to stageId.
        /// </summary>
        internal static string StageIdKey {
            get {
                return ResourceManager.GetString("StageIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Stage.
        /// </summary>
        internal static string StageNode {
            get {
                return ResourceManager.GetString("StageNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Stages.
        /// </summary>
        internal static string StagesNode {
            get {
                return ResourceManager.GetString("StagesNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to status.
        /// </summary>
        internal static string StatusKey {
            get {
                return ResourceManager.GetString("StatusKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to storeOnlyBW.
        /// </summary>
        internal static string StoreOnlyBWKey {
            get {
                return ResourceManager.GetString("StoreOnlyBWKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to strict.
        /// </summary>
        internal static string StrictKey {
            get {
                return ResourceManager.GetString("StrictKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Suggest.
        /// </summary>
        internal static string SuggestNode {
            get {
                return ResourceManager.GetString("SuggestNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Suggests.
        /// </summary>
        internal static string SuggestsNode {
            get {
                return ResourceManager.GetString("SuggestsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to symbolsForVerification.
        /// </summary>
        internal static string SymbolsForVerificationKey {
            get {
                return ResourceManager.GetString("SymbolsForVerificationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to tableBlockId.
        /// </summary>
        internal static string TableBlockIdKey {
            get {
                return ResourceManager.GetString("TableBlockIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Table.
        /// </summary>
        internal static string TableNode {
            get {
                return ResourceManager.GetString("TableNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Table.
        /// </summary>
        internal static string TableValue {
            get {
                return ResourceManager.GetString("TableValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to taskComment.
        /// </summary>
        internal static string TaskCommentKey {
            get {
                return ResourceManager.GetString("TaskCommentKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to taskId.
        /// </summary>
        internal static string TaskIdKey {
            get {
                return ResourceManager.GetString("TaskIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to taskPriority.
        /// </summary>
        internal static string TaskPriorityKey {
            get {
                return ResourceManager.GetString("TaskPriorityKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to taskUserId.
        /// </summary>
        internal static string TaskUserIdKey {
            get {
                return ResourceManager.GetString("TaskUserIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateChoice.
        /// </summary>
        internal static string TemplateChoiceNode {
            get {
                return ResourceManager.GetString("TemplateChoiceNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateCurrency.
        /// </summary>
        internal static string TemplateCurrencyNode {
            get {
                return ResourceManager.GetString("TemplateCurrencyNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateDateTimeFormat.
        /// </summary>
        internal static string TemplateDateTimeFormatNode {
            get {
                return ResourceManager.GetString("TemplateDateTimeFormatNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateDateTime.
        /// </summary>
        internal static string TemplateDateTimeNode {
            get {
                return ResourceManager.GetString("TemplateDateTimeNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to templateId.
        /// </summary>
        internal static string TemplateIdKey {
            get {
                return ResourceManager.GetString("TemplateIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to template.
        /// </summary>
        internal static string TemplateKey {
            get {
                return ResourceManager.GetString("TemplateKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to templateMaxSelected.
        /// </summary>
        internal static string TemplateMaxSelectedKey {
            get {
                return ResourceManager.GetString("TemplateMaxSelectedKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to templateMinSelected.
        /// </summary>
        internal static string TemplateMinSelectedKey {
            get {
                return ResourceManager.GetString("TemplateMinSelectedKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to templateName.
        /// </summary>
        internal static string TemplateNameKey {
            get {
                return ResourceManager.GetString("TemplateNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to http://www.torlatix.com/WelleLia/Template.
        /// </summary>
        internal static string TemplateNamespace {
            get {
                return ResourceManager.GetString("TemplateNamespace", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateNumeric.
        /// </summary>
        internal static string TemplateNumericNode {
            get {
                return ResourceManager.GetString("TemplateNumericNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateText.
        /// </summary>
        internal static string TemplateTextNode {
            get {
                return ResourceManager.GetString("TemplateTextNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateValueBase.
        /// </summary>
        internal static string TemplateValueBaseNode {
            get {
                return ResourceManager.GetString("TemplateValueBaseNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TemplateValue.
        /// </summary>
        internal static string TemplateValueNode {
            get {
                return ResourceManager.GetString("TemplateValueNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to templateVersion.
        /// </summary>
        internal static string TemplateVersionKey {
            get {
                return ResourceManager.GetString("TemplateVersionKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TextConversions.
        /// </summary>
        internal static string TextConversionsNode {
            get {
                return ResourceManager.GetString("TextConversionsNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to text.
        /// </summary>
        internal static string TextKey {
            get {
                return ResourceManager.GetString("TextKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TextRegion.
        /// </summary>
        internal static string TextRegionNode {
            get {
                return ResourceManager.GetString("TextRegionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Text.
        /// </summary>
        internal static string TextValue {
            get {
                return ResourceManager.GetString("TextValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to TextValue.
        /// </summary>
        internal static string TextValueNode {
            get {
                return ResourceManager.GetString("TextValueNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to time.
        /// </summary>
        internal static string TimeKey {
            get {
                return ResourceManager.GetString("TimeKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to timeSeparator.
        /// </summary>
        internal static string TimeSeparatorKey {
            get {
                return ResourceManager.GetString("TimeSeparatorKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to title.
        /// </summary>
        internal static string TitleKey {
            get {
                return ResourceManager.GetString("TitleKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ToLowerCase.
        /// </summary>
        internal static string ToLowerCaseValue {
            get {
                return ResourceManager.GetString("ToLowerCaseValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to ToUpperCase.
        /// </summary>
        internal static string ToUpperCaseValue {
            get {
                return ResourceManager.GetString("ToUpperCaseValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to totalSymbolsCount.
        /// </summary>
        internal static string TotalSymbolsCountKey {
            get {
                return ResourceManager.GetString("TotalSymbolsCountKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to transformImage.
        /// </summary>
        internal static string TransformImageKey {
            get {
                return ResourceManager.GetString("TransformImageKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to treatErrorsAsWarnings.
        /// </summary>
        internal static string TreatErrorsAsWarningsKey {
            get {
                return ResourceManager.GetString("TreatErrorsAsWarningsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to treatImageAsPhoto.
        /// </summary>
        internal static string TreatImageAsPhotoKey {
            get {
                return ResourceManager.GetString("TreatImageAsPhotoKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to type.
        /// </summary>
        internal static string TypeKey {
            get {
                return ResourceManager.GetString("TypeKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unattended.
        /// </summary>
        internal static string UnattendedValue {
            get {
                return ResourceManager.GetString("UnattendedValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to 1.
        /// </summary>
        internal static string UncertainSymbolValue {
            get {
                return ResourceManager.GetString("UncertainSymbolValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to uncertainSymbolsCount.
        /// </summary>
        internal static string UncertainSymbolsCountKey {
            get {
                return ResourceManager.GetString("UncertainSymbolsCountKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to UnmatchedRegionError.
        /// </summary>
        internal static string UnmatchedRegionErrorValue {
            get {
                return ResourceManager.GetString("UnmatchedRegionErrorValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unmatched.
        /// </summary>
        internal static string UnmatchedStatusValue {
            get {
                return ResourceManager.GetString("UnmatchedStatusValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Unrecognized.
        /// </summary>
        internal static string UnrecognizedStatusValue {
            get {
                return ResourceManager.GetString("UnrecognizedStatusValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to useExistingRows.
        /// </summary>
        internal static string UseExistingRowsKey {
            get {
                return ResourceManager.GetString("UseExistingRowsKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to useForTraining.
        /// </summary>
        internal static string UseForTrainingKey {
            get {
                return ResourceManager.GetString("UseForTrainingKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to UserDefined.
        /// </summary>
        internal static string UserDefinedValue {
            get {
                return ResourceManager.GetString("UserDefinedValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to userId.
        /// </summary>
        internal static string UserIdKey {
            get {
                return ResourceManager.GetString("UserIdKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to userName.
        /// </summary>
        internal static string UserNameKey {
            get {
                return ResourceManager.GetString("UserNameKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to value.
        /// </summary>
        internal static string ValueKey {
            get {
                return ResourceManager.GetString("ValueKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to VerificationAction.
        /// </summary>
        internal static string VerificationActionNode {
            get {
                return ResourceManager.GetString("VerificationActionNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Verification.
        /// </summary>
        internal static string VerificationValue {
            get {
                return ResourceManager.GetString("VerificationValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Warning.
        /// </summary>
        internal static string WarningValue {
            get {
                return ResourceManager.GetString("WarningValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to weight.
        /// </summary>
        internal static string WeightKey {
            get {
                return ResourceManager.GetString("WeightKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to Word.
        /// </summary>
        internal static string WordNode {
            get {
                return ResourceManager.GetString("WordNode", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to wordText.
        /// </summary>
        internal static string WordTextKey {
            get {
                return ResourceManager.GetString("WordTextKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to workstation.
        /// </summary>
        internal static string WorkstationKey {
            get {
                return ResourceManager.GetString("WorkstationKey", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to yyyy-MM-ddTHH:mm:ss.
        /// </summary>
        internal static string XmlDateTimeFormat {
            get {
                return ResourceManager.GetString("XmlDateTimeFormat", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to YearDayMonth.
        /// </summary>
        internal static string YearDayMonthValue {
            get {
                return ResourceManager.GetString("YearDayMonthValue", resourceCulture);
            }
        }

        /// <summary>
        ///   Looks up a localized string similar to YearMonthDay.
        /// </summary>
        internal static string YearMonthDayValue {
            get {
                return ResourceManager.GetString("YearMonthDayValue", resourceCulture);
            }
        }
    }
}
