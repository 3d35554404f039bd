/*
 * Describes one node in a tree of processing stages. Each stage holds its child stages, optional
 * pre- and post-processing stages, routing exit ids and a few flags, and none of these can be
 * changed after construction. The constructor links every child back to the new stage as its
 * parent. Trees are therefore built from the leaves up, and the top stage's Parent stays null.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class ProcessingStage
    {
        private ProcessingStage _parent;
        private ProcessingStage[] _children;
        private int[] _routingExitIds;
        private ProcessingStage _preProcessing;
        private ProcessingStage _postProcessing;
        private int _externalId;
        private ProcessingStageType _stageType;
        private bool _isEnabled;
        private bool _canUseRoutingExitsOnly;
        private bool _isHidden;

        public ProcessingStage(ProcessingStage[] children, ProcessingStage preProcessing, ProcessingStage postProcessing,
            int[] routingExitIds, int externalId, ProcessingStageType stageType, bool isEnabled,
            bool canUseRoutingExitsOnly, bool isHidden)
        {
            Assertions.ArgumentNotNull(children != null);
            _children = children;
            // A stage passed as a child to two constructors ends up with the later one as its
            // Parent. Stages passed as pre- or post-processing get no parent here.
            foreach (var child in _children)
                child._parent = this;
            _preProcessing = preProcessing;
            _postProcessing = postProcessing;
            // Not checked, so RoutingExitIds may be null.
            _routingExitIds = routingExitIds;
            _externalId = externalId;
            _stageType = stageType;
            _isEnabled = isEnabled;
            _canUseRoutingExitsOnly = canUseRoutingExitsOnly;
            _isHidden = isHidden;
        }

        public ProcessingStage Parent
        {
            get { return _parent; }
        }

        public System.Collections.Generic.ICollection<ProcessingStage> Children
        {
            // The array is exposed as an ICollection, and Add and Remove on an array throw
            // NotSupportedException, so callers cannot change the children through it.
            get { return _children; }
        }

        public System.Collections.Generic.IEnumerable<int> RoutingExitIds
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

        public bool CanUseRoutingExitsOnly
        {
            get { return _canUseRoutingExitsOnly; }
        }

        public bool IsHidden
        {
            get { return _isHidden; }
        }
    }
}
