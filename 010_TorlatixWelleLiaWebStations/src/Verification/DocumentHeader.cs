namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Document metadata for one document; the symbol counts are kept as strings exactly as given.
    /// </summary>
    public class DocumentHeader {
        private int _id;
        private int _index;
        private string _externalId;
        private int _templateId;
        private int _templateVersion;
        private string _templateName;
        private string _processingErrors;
        private string _processingWarnings;
        private string _recognizedSymbolCount;
        private string _uncertainSymbolCount;
        private string _totalSymbolCount;
        private string _symbolForVerificationCount;
        private string _title;
        private string _comment;
        private bool _useForTraining;
        private bool _initUseForTraining;

        public DocumentHeader(int id, int index, string externalId, int templateId, int templateVersion, string templateName,
            string processingErrors, string processingWarnings, string recognizedSymbolCount, string uncertainSymbolCount,
            string totalSymbolCount, string symbolForVerificationCount, string title, string comment, bool useForTraining) {
            // Id, index and template numbers are taken as given, with no range check.
            _id = id;
            _index = index;
            _templateId = templateId;
            _templateVersion = templateVersion;

            Assertions.ArgumentNotNull(externalId != null);
            _externalId = externalId;

            Assertions.ArgumentNotNull(templateName != null);
            _templateName = templateName;

            Assertions.ArgumentNotNull(processingErrors != null);
            _processingErrors = processingErrors;

            Assertions.ArgumentNotNull(processingWarnings != null);
            _processingWarnings = processingWarnings;

            Assertions.ArgumentNotNull(recognizedSymbolCount != null);
            _recognizedSymbolCount = recognizedSymbolCount;

            Assertions.ArgumentNotNull(uncertainSymbolCount != null);
            _uncertainSymbolCount = uncertainSymbolCount;

            Assertions.ArgumentNotNull(totalSymbolCount != null);
            _totalSymbolCount = totalSymbolCount;

            Assertions.ArgumentNotNull(symbolForVerificationCount != null);
            _symbolForVerificationCount = symbolForVerificationCount;
            
            Assertions.ArgumentNotNull(title != null);
            _title = title;
            
            // Comment may be null, unlike the other string fields, which are all asserted
            // non-null.
            _comment = comment;
            _useForTraining = useForTraining;
            // Keeps the starting training flag so a later change of UseForTraining can be detected
            // by comparing the two.
            _initUseForTraining = useForTraining;
        }

        /// <summary>
        /// Returns Id of document header
        /// </summary>
        public int Id { get { return _id; } }

        /// <summary>
        /// Returns Index of document header in documents collection
        /// </summary>
        public int Index { get { return _index; } }

        /// <summary>
        /// Returns ExternalId of document header
        /// </summary>
        public string ExternalId { get { return _externalId; } }

        /// <summary>
        /// Returns RecognizedSymbolCount value of document header
        /// </summary>
        public string RecognizedSymbolCount { get { return _recognizedSymbolCount; } }

        /// <summary>
        /// Returns SymbolForVerificationCount value of document header
        /// </summary>
        public string SymbolForVerificationCount { get { return _symbolForVerificationCount; } }

        /// <summary>
        /// Returns TemplateId of document header
        /// </summary>
        public int TemplateId { get { return _templateId; } }

        /// <summary>
        /// Returns TemplateVersion of document header
        /// </summary>
        public int TemplateVersion { get { return _templateVersion; } }

        /// <summary>
        /// Returns TemplateName of document header
        /// </summary>
        public string TemplateName { get { return _templateName; } }

        /// <summary>
        /// Returns TotalSymbolCount of document header
        /// </summary>
        public string TotalSymbolCount { get { return _totalSymbolCount; } }
        
        /// <summary>
        /// Returns UncertainSymbolCount of document header
        /// </summary>
        public string UncertainSymbolCount { get { return _uncertainSymbolCount; } }

        /// <summary>
        /// Returns ProcessingWarnings of document header
        /// </summary>
        public string ProcessingWarnings { get { return _processingWarnings; } }

        /// <summary>
        /// Returns ProcessingErrors of document header
        /// </summary>
        public string ProcessingErrors { get { return _processingErrors; } }

        /// <summary>
        /// Returns Title of document header
        /// </summary>
        public string Title { get { return _title; } }

        /// <summary>
        /// Returns Comment of document header
        /// </summary>
        public string Comment {
            // Writable, unlike the other header values, so the operator can edit the comment
            // during verification.
            get { return _comment; }
            set { _comment = value; }
        }

        /// <summary>
        /// Returns whether a document is used for training.
        /// </summary>
        public bool UseForTraining {
            get { return _useForTraining; }
            // Changing this does not update InitUseForTraining; that has its own setter.
            set { _useForTraining = value; }
        }

        /// <summary>
        /// initial value of UseForTraining
        /// </summary>
        public bool InitUseForTraining {
            get { return _initUseForTraining; }
            // Writable so the initial value can be reset to the current flag.
            set { _initUseForTraining = value; }
        }
    }
}
