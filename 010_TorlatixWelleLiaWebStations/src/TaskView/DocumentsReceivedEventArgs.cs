/*
 * Holds the outcome of a task-documents request: any error goes to the base class, and on success
 * the document list is taken from the completed call's arguments.
 */
using System;
using System.ComponentModel;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class DocumentsReceivedEventArgs : RequestCompletedEventArgs
    {
        private TaskDocumentList _documents;

        public DocumentsReceivedEventArgs(Exception error, AsyncCompletedEventArgs e)
            : base(error)
        {
            // On error the list is not read and stays null, so callers must check the error before
            // using Documents.
            if (error != null)
            {
                return;
            }

            // The cast throws if e is any other kind of completed-event arguments.
            GetTaskDocumentsCompletedEventArgs args = (GetTaskDocumentsCompletedEventArgs)e;
            _documents = args.Result;
        }

        public TaskDocumentList Documents
        {
            get
            {
                return _documents;
            }
        }
    }
}
