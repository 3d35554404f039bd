/*
 * Holds one node of a tree of processing stages: its children, optional pre- and post-processing
 * stages, routing exit ids, an external id, a stage type and enabled/hidden flags. All of these
 * are set once in the constructor and exposed only through getters. The parent link is the one
 * field the constructor writes on another object, and it is what connects a stage to the stage
 * that contains it.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A processing stage.
	/// </summary>
	[Serializable]
	public class ProcessingStage
	{
		#region Private fields

		/// <summary>
		/// Stays null until this stage is passed as a child to another stage's constructor, so root
		/// stages keep a null Parent.
		/// </summary>
		private ProcessingStage _parent;

		private ProcessingStage[] _children;

		private int[] _routingExitIds;

		private ProcessingStage _preProcessing;

		private ProcessingStage _postProcessing;

		private int _externalId;

		private ProcessingStageType _stageType;

		private bool _isEnabled;

		private bool _isHidden;

		#endregion

		#region Constructors

		public ProcessingStage(ProcessingStage[] children, ProcessingStage preProcessing, ProcessingStage postProcessing, int[] routingExitIds,
									  int externalId, ProcessingStageType stageType, bool isEnabled, bool isHidden)
		{
			// children is enumerated just below, so it must not be null; an empty array gives a
			// leaf stage.
			Tools.ArgumentAssert(children != null);

			_children = children;
			foreach (ProcessingStage child in _children)
			{
				// Only children get the back link; the pre- and post-processing stages do not. A
				// stage passed as a child to two constructors keeps the later one as its parent.
				child._parent = this;
			}

			_preProcessing = preProcessing;
			_postProcessing = postProcessing;
			_routingExitIds = routingExitIds;
			_externalId = externalId;
			_stageType = stageType;
			_isEnabled = isEnabled;
			_isHidden = isHidden;
		}

		#endregion

		#region Properties

		public ProcessingStage Parent
		{
			get { return _parent; }
		}

		public ICollection<ProcessingStage> Children
		{
			get { return _children; }
		}

		public IEnumerable<int> RoutingExitIds
		{
			get { return _routingExitIds; }
		}

		public ProcessingStage PreProcessing
		{
			get { return _preProcessing; }
		}

		public ProcessingStage PostProcessing
		{
			get { return _postProcessing; }
		}

		public int ExternalId
		{
			get { return _externalId; }
		}

		public ProcessingStageType StageType
		{
			get { return _stageType; }
		}

		public bool IsEnabled
		{
			get { return _isEnabled; }
		}

		public bool IsHidden
		{
			get { return _isHidden; }
		}

		#endregion
	}
}
