/*
 * Holds one batch type's settings: the constructor checks and stores the values, getter-only
 * properties expose them, and FindProcessingStage looks up a stage by its external id. Because the
 * class is marked serializable, each field's type must also be serializable for instances to be
 * serialized.
 */
using System;
using System.Collections.Generic;
using System.Web.UI.WebControls;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// Properties of a batch type
	[Serializable]
	public class BatchTypeProperties
	{
		private int _id;
		private string _name;
		private TaskPriority _defaultPriority;
		private ProcessingStage[] _processingStages;
		private PageRotation _imageRotation;
		private ImagePreprocessingSettings _imagePreprocessing;
		private bool _deleteProcessedBatchesImmediately;
		private TimeSpan _deleteProcessedBatchesDelay;
		/// <summary>
		/// The constructor replaces these initializers with its arguments, and it stores the passed
		/// dictionaries by reference rather than copying them.
		/// </summary>
		private Dictionary<string, bool> _registrationProperties = new Dictionary<string, bool>();
		private Dictionary<int, string> _selectedDefinitions = new Dictionary<int, string>();

		public BatchTypeProperties(int id, string name, TaskPriority defaultPriority,
			ProcessingStage[] processingStages,
			Dictionary<string, bool> registrationProperties,
			Dictionary<int, string> selectedDefinitions,
			PageRotation imageRotation, ImagePreprocessingSettings imagePreprocessing,
			bool deleteProcessedBatchesImmediately, int deleteProcessedBatchesDelay)
		{
			_id = id;
			_name = name ?? string.Empty;
			_defaultPriority = defaultPriority;
			// At least one processing stage is required, so a null or empty array fails the
			// assertion; it is the only array FindProcessingStage scans.
			Tools.ArgumentAssert(processingStages != null && processingStages.Length > 0);
			_processingStages = processingStages;
			Tools.ArgumentAssert(registrationProperties != null);
			_registrationProperties = registrationProperties;
			Tools.ArgumentAssert(selectedDefinitions != null);
			_selectedDefinitions = selectedDefinitions;
			_imageRotation = imageRotation;
			_imagePreprocessing = imagePreprocessing;
			_deleteProcessedBatchesImmediately = deleteProcessedBatchesImmediately;
			// The delay argument counts whole hours, so for example 48 becomes a TimeSpan of two
			// days.
			_deleteProcessedBatchesDelay = TimeSpan.FromHours(deleteProcessedBatchesDelay);
		}

		public int Id { get { return _id; } }
		public string Name { get { return _name; } }
		public TaskPriority DefaultPriority { get { return _defaultPriority; } }
		public ProcessingStage[] ProcessingStages { get { return _processingStages; } }
		public IDictionary<string, bool> RegistrationProperties { get { return _registrationProperties; } }
		public IDictionary<int, string> SelectedDefinitions { get { return _selectedDefinitions; } }
		public PageRotation ImageRotation { get { return _imageRotation; } }
		public ImagePreprocessingSettings ImagePreprocessing { get { return _imagePreprocessing; } }
		public bool DeleteProcessedBatchesImmediately { get { return _deleteProcessedBatchesImmediately; } }
		public TimeSpan DeleteProcessedBatchesDelay { get { return _deleteProcessedBatchesDelay; } }

		/// <summary>
		/// Scans the stages in order and returns the first whose ExternalId matches, or null when
		/// none does, so callers must check for null.
		/// </summary>
		public ProcessingStage FindProcessingStage(int externalId)
		{
			foreach (ProcessingStage stage in _processingStages)
			{
				if (stage.ExternalId == externalId)
					return stage;
			}

			return null;
		}
	}
}
