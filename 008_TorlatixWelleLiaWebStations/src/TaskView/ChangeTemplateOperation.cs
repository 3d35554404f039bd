/*
 * Records a change of a document's template so it can be undone and redone. The constructor
 * captures the old and new template ids and whether the document was already changed. Undo
 * restores the old id and that changed flag, while Redo only sets the new id again. Both
 * active-page properties report the document's first page, and no complete view update is
 * requested.
 */
using Torlatix.WelleLia.WebStations.Verification;
namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ChangeTemplateOperation : IUndoablePageOperation
    {
        private DocumentControl _document;
        private int _oldTemplateId;
        private int _newTemplateId;
        private bool _documentIsChangedBeforeOperation;

        public ChangeTemplateOperation(DocumentControl document, int oldTemplateId, int newTemplateId, bool documentIsChangedBeforeOperation)
        {
            _oldTemplateId = oldTemplateId;
            _newTemplateId = newTemplateId;
            _documentIsChangedBeforeOperation = documentIsChangedBeforeOperation;

            Assertions.ArgumentNotNull(document != null);
            _document = document;
        }

        public bool NeedCompleteViewUpdate
        {
            get { return false; }
        }

        public PageControl OldActivePage
        {
            get { return _document.FirstPage; }
        }

        public PageControl NewActivePage
        {
            get { return _document.FirstPage; }
        }

        public void Undo()
        {
            _document.ChangedTemplateId = _oldTemplateId;
            _document.IsChanged = _documentIsChangedBeforeOperation;
        }

        public void Redo()
        {
            _document.ChangedTemplateId = _newTemplateId;
        }
    }
}
