using System;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Batch type properties.
	/// </summary>
	public class BatchTypeProperties
	{
		private int _id;
		private string _name;
		private TaskPriority _defaultPriority;
		private ProcessingStage[] _processingStages;
		private Dictionary<string, bool> _registrationProperties = new Dictionary<string, bool>();
		private Dictionary<int, string> _selectedDefinitions = new Dictionary<int, string>();
		private DocumentPageRotation _imageRotation;
		private ImagePreprocessingSettings _imagePreprocessing;
		private bool _deleteProcessedBatchesImmediately;
		private TimeSpan _deleteProcessedBatchesDelay;

		/// <summary>
		/// Initializes a new instance of the <see cref="BatchTypeProperties"/> class.
		/// </summary>
		/// <param name="id">The id.</param>
		/// <param name="name">The name.</param>
		/// <param name="defaultPriority">The default priority.</param>
		/// <param name="processingStages">The processing stages.</param>
		/// <param name="registrationProperties">The registration properties.</param>
		/// <param name="selectedDefinitions">The selected definitions.</param>
		/// <param name="imageRotation">The image rotation.</param>
		/// <param name="imagePreprocessing">The image preprocessing.</param>
		/// <param name="deleteProcessedBatchesImmediately">if set to <c>true</c> [delete processed batches immediately].</param>
		/// <param name="deleteProcessedBatchesDelay">The delete processed batches delay.</param>
		public BatchTypeProperties(int id, string name, TaskPriority defaultPriority, ProcessingStage[] processingStages,
			Dictionary<string, bool> registrationProperties, Dictionary<int, string> selectedDefinitions,
			DocumentPageRotation imageRotation, ImagePreprocessingSettings imagePreprocessing,
			bool deleteProcessedBatchesImmediately, int deleteProcessedBatchesDelay)
		{
			_id = id;
			// A null name is stored as an empty string so Name never returns null.
			_name = (name == null ? string.Empty : name);
			_defaultPriority = defaultPriority;

			// At least one processing stage is required; an empty array fails the assertion.
			Assertions.ArgumentValid((processingStages != null && processingStages.Length > 0));
			_processingStages = processingStages;

			// The dictionaries are stored by reference, not copied, so later changes by the caller
			// show through the properties.
			Assertions.ArgumentNotNull((registrationProperties != null));
			_registrationProperties = registrationProperties;
			Assertions.ArgumentNotNull((selectedDefinitions != null));
			_selectedDefinitions = selectedDefinitions;

			_imageRotation = imageRotation;
			_imagePreprocessing = imagePreprocessing;

			_deleteProcessedBatchesImmediately = deleteProcessedBatchesImmediately;
			// The integer delay is treated as hours, e.g. 48 becomes a TimeSpan of two days.
			_deleteProcessedBatchesDelay = TimeSpan.FromHours(deleteProcessedBatchesDelay);
		}

		/// <summary>
		/// Gets the ID.
		/// </summary>
		/// <value>The ID.</value>
		public int Id
		{
			get { return _id; }
		}

		/// <summary>
		/// Gets the name.
		/// </summary>
		/// <value>The name.</value>
		public string Name
		{
			get { return _name; }
		}

		/// <summary>
		/// Gets the default priority.
		/// </summary>
		/// <value>The default priority.</value>
		public TaskPriority DefaultPriority
		{
			get { return _defaultPriority; }
		}

		/// <summary>
		/// Gets the processing stages.
		/// </summary>
		/// <value>The processing stages.</value>
		public ProcessingStage[] ProcessingStages
		{
			get { return _processingStages; }
		}

		/// <summary>
		/// Gets the registration properties.
		/// Key is property name, value - whether property is required or not.
		/// </summary>
		/// <value>The registration properties.</value>
		public IDictionary<string, bool> RegistrationProperties
		{
			get { return _registrationProperties; }
		}

		/// <summary>
		/// Gets the selected definitions in the batch.
		/// Key is id, value is name.
		/// </summary>
		/// <value>The processing definitions.</value>
		public IDictionary<int, string> SelectedDefinitions
		{
			get { return _selectedDefinitions; }
		}

		/// <summary>
		/// Gets the image rotation.
		/// </summary>
		/// <value>The image rotation.</value>
		public DocumentPageRotation ImageRotation
		{
			get { return _imageRotation; }
		}

		/// <summary>
		/// Gets the image preprocessing.
		/// </summary>
		/// <value>The image preprocessing.</value>
		public ImagePreprocessingSettings ImagePreprocessing
		{
			get { return _imagePreprocessing; }
		}

		/// <summary>
		/// Gets a value indicating whether [delete processed batches immediately].
		/// </summary>
		/// <value>
		///   <c>true</c> if [delete processed batches immediately]; otherwise, <c>false</c>.
		/// </value>
		public bool DeleteProcessedBatchesImmediately
		{
			get { return _deleteProcessedBatchesImmediately; }
		}

		/// <summary>
		/// Gets the delete processed batches delay.
		/// </summary>
		/// <value>The delete processed batches delay.</value>
		public TimeSpan DeleteProcessedBatchesDelay
		{
			get { return _deleteProcessedBatchesDelay; }
		}

		/// <summary>
		/// Returns processing stage by external id.
		/// </summary>
		/// <param name="externalId">The external id.</param>
		/// <returns>
		/// Processing stage with defined external id or <c>null</c> if not found.
		/// </returns>
		public ProcessingStage FindProcessingStage(int externalId)
		{
			// Only top-level stages are searched; child, pre- and post-process stages are not
			// visited.
			foreach (ProcessingStage processingStage in _processingStages)
			{
				if (processingStage.ExternalId == externalId)
				{
					// The first match is returned if several stages share an external id.
					return processingStage;
				}
			}

			return null;
		}
	}
}
