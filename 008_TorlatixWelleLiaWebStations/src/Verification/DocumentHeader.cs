/*
 * Read-only description of one document in a batch, built once from server data. Symbol counts are
 * kept as strings as received. Only Comment and the two training flags can change after
 * construction.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DocumentHeader
	{
		private int					_id;
		private int					_index;
		private string				_externalId;
		private string				_recognizedSymbolCount;
		private string				_symbolForVerificationCount;
		private int					_templateId;
		private int					_templateVersion;
		private string				_templateName;
		private string				_totalSymbolCount;
		private string				_uncertainSymbolCount;
		private string				_processingWarnings;
		private string				_processingErrors;
		private string				_title;
		private string				_comment;
		private bool				_useForTraining;
		/// <summary>
		/// Copy of the training flag given to the constructor; comparing it with UseForTraining
		/// shows whether the flag was changed since loading.
		/// </summary>
		private bool				_initUseForTraining;

		public DocumentHeader(
			int id,
			int index,
			string externalId,
			int templateId,
			int templateVersion,
			string templateName,
			string processingErrors,
			string processingWarnings,
			string recognizedSymbolCount,
			string uncertainSymbolCount,
			string totalSymbolCount,
			string symbolForVerificationCount,
			string title,
			string comment,
			bool useForTraining)
		{
			_id					= id;
			_index				= index;
			_templateId			= templateId;
			_templateVersion	= templateVersion;

			// Every string argument except comment must be non-null; each check is passed the
			// result of the comparison, not the value itself.
			Assertions.ArgumentNotNull( externalId != null );
			_externalId			= externalId;
			
			Assertions.ArgumentNotNull( templateName != null );
			_templateName = templateName;
			
			Assertions.ArgumentNotNull( processingErrors != null );
			_processingErrors	= processingErrors;
			
			Assertions.ArgumentNotNull( processingWarnings != null );
			_processingWarnings	= processingWarnings;
			
			Assertions.ArgumentNotNull( recognizedSymbolCount != null );
			_recognizedSymbolCount = recognizedSymbolCount;
			
			Assertions.ArgumentNotNull( uncertainSymbolCount != null );
			_uncertainSymbolCount = uncertainSymbolCount;
			
			Assertions.ArgumentNotNull( totalSymbolCount != null );
			_totalSymbolCount	= totalSymbolCount;
			
			Assertions.ArgumentNotNull( symbolForVerificationCount != null );
			_symbolForVerificationCount = symbolForVerificationCount;
			
			Assertions.ArgumentNotNull( title != null );
			_title = title;

			// Comment is not checked and may be null.
			_comment = comment;
			_useForTraining = useForTraining;
			_initUseForTraining = useForTraining;
		}

		public int Id
		{
			get { return _id; }
		}
		
		public int Index
		{
			get { return _index; }
		}
		
		public string ExternalId
		{
			get { return _externalId; }
		}
		
		public string RecognizedSymbolCount
		{
			get { return _recognizedSymbolCount; }
		}
		
		public string SymbolForVerificationCount
		{
			get { return _symbolForVerificationCount; }
		}

		public int TemplateId
		{
			get { return _templateId;}
		}

		public int TemplateVersion
		{
			get { return _templateVersion; }
		}

		public string TemplateName
		{
			get { return _templateName; }
		}
		
		public string TotalSymbolCount
		{
			get { return _totalSymbolCount; }
		}
		
		public string UncertainSymbolCount
		{
			get { return _uncertainSymbolCount; }
		}
		
		public string ProcessingWarnings
		{
			get { return _processingWarnings; }
		}
		
		public string ProcessingErrors
		{
			get { return _processingErrors; }
		}

		public string Title
		{
			get { return _title; }
		}

		public string Comment
		{
			get { return _comment; }
			// The setter stores any value, null included, with no check.
			set { _comment = value; }
		}

		public bool UseForTraining
		{
			get { return _useForTraining; }
			// Changing UseForTraining leaves InitUseForTraining as it was, so the two can differ
			// until the setter below is used.
			set { _useForTraining = value; }
		}

		public bool InitUseForTraining
		{
			get { return _initUseForTraining; }
			set { _initUseForTraining = value; }
		}
	}
}
