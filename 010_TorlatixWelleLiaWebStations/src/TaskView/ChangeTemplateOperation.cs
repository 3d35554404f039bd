/*
 * Wraps a change of a document's template id as an undoable page operation. Redo applies the new
 * id. Undo restores the old id and also the document's changed flag as it was before the change.
 * Both active-page properties report the document's first page, and no complete view update is
 * requested.
 */
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  public class ChangeTemplateOperation : IUndoablePageOperation
  {
    private DocumentControl _document;
    private int _oldTemplateId;
    private int _newTemplateId;
    private bool _documentIsChangedBeforeOperation;

    public ChangeTemplateOperation( DocumentControl document, int oldTemplateId, int newTemplateId, bool documentIsChangedBeforeOperation )
    {
      _oldTemplateId = oldTemplateId;
      _newTemplateId = newTemplateId;
      _documentIsChangedBeforeOperation = documentIsChangedBeforeOperation;
      WebStations.Verification.Assertions.ArgumentNotNull( document != null );
      _document = document;
    }

    #region IUndoablePageOperation Members

    public bool NeedCompleteViewUpdate
    {
      get
      {
        return false;
      }
    }

    public PageControl OldActivePage
    {
      get
      {
        return _document.FirstPage;
      }
    }

    public PageControl NewActivePage
    {
      get
      {
        return _document.FirstPage;
      }
    }

    public void Undo()
    {
      _document.ChangedTemplateId = _oldTemplateId;
      // Restoring the captured flag lets undoing the only edit return the document to unchanged,
      // while Redo leaves the flag alone.
      _document.IsChanged = _documentIsChangedBeforeOperation;
    }

    public void Redo()
    {
      _document.ChangedTemplateId = _newTemplateId;
    }

    #endregion
  }
}
