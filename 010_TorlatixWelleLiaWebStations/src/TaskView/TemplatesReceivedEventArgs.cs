/*
 * Builds the project's template collection from the template data and id lists of a completed
 * request. On error that step is skipped and Templates stays null, so callers must check the error
 * before reading it.
 */
using System;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class TemplatesReceivedEventArgs : RequestCompletedEventArgs
    {
        private ProjectTemplates _templates;

        public TemplatesReceivedEventArgs(Exception error, templates templates, templateIds templateIds)
            : base(error)
        {
            if (error != null)
            {
                return;
            }
            _templates = new ProjectTemplates(templates, templateIds);
        }

        public ProjectTemplates Templates
        {
            get
            {
                return _templates;
            }
        }
    }
}
