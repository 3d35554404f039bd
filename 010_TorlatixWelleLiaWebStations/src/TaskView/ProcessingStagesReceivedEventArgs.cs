/*
 * Holds the outcome of a processing-stages request: the error goes to the base class, and the
 * stage-id-to-stage-type map is stored exactly as passed, even when an error is present.
 */
using System;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ProcessingStagesReceivedEventArgs : RequestCompletedEventArgs
    {
        private Dictionary<int, int> _stageIdStageTypeMapping;

        public ProcessingStagesReceivedEventArgs(Exception error, Dictionary<int, int> stageIdStageTypeMapping)
            : base(error)
        {
            _stageIdStageTypeMapping = stageIdStageTypeMapping;
        }

        public Dictionary<int, int> StageIdStageTypeMapping
        {
            get
            {
                return _stageIdStageTypeMapping;
            }
        }
    }
}
