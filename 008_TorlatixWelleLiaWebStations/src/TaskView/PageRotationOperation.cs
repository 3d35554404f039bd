using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
  /// <summary>
  /// Undoable page rotation; the rotated page is active both before and after.
  /// </summary>
  public class PageRotationOperation : IUndoablePageOperation
  {
    private PageControl _rotatedPage;
    private DocumentPageRotation _rotation;
    private bool _pageIsChangedBeforeRotation;
    private bool _documentIsChangedBeforeRotation;

    /// <summary>
    /// Gets the value indicating whether complete update of the view is required.
    /// </summary>
    public bool NeedCompleteViewUpdate
    {
      get { return false; }
    }

    /// <summary>
    /// Gets the page that was active before the operation.
    /// </summary>
    public PageControl OldActivePage
    {
      get { return _rotatedPage; }
    }

    /// <summary>
    /// Gets the page that becomes active after the operation.
    /// </summary>
    /// <remarks>
    /// If this is null, the previous active page should remain active after the operation.
    /// </remarks>
    public PageControl NewActivePage
    {
      get { return _rotatedPage; }
    }

    public PageRotationOperation(
      PageControl rotatedPage, DocumentPageRotation rotation, bool pageIsChangedBeforeRotation, bool documentIsChangedBeforeRotation)
    {
      _rotation = rotation;
      _pageIsChangedBeforeRotation = pageIsChangedBeforeRotation;
      _documentIsChangedBeforeRotation = documentIsChangedBeforeRotation;

      Assertions.ArgumentNotNull(rotatedPage != null);
      _rotatedPage = rotatedPage;
    }

    public void Undo()
    {
      // Undo applies the inverse turn: 90 is undone counterclockwise, 270 clockwise, 180 by
      // another 180.
      switch (_rotation)
      {
        case DocumentPageRotation.Degree90:
          _rotatedPage.RotateCounterclockwise();
          break;
        case DocumentPageRotation.Degree270:
          _rotatedPage.RotateClockwise();
          break;
        case DocumentPageRotation.Degree180:
          _rotatedPage.Rotate180();
          break;
        default:
          Assertions.OperationValid(false);
          break;
      }
      // Restores the change flags captured before rotation, so undoing the only edit leaves the
      // page and document unchanged.
      _rotatedPage.IsChanged = _pageIsChangedBeforeRotation;
      _rotatedPage.Document.IsChanged = _documentIsChangedBeforeRotation;
    }

    public void Redo()
    {
      switch (_rotation)
      {
        case DocumentPageRotation.Degree90:
          _rotatedPage.RotateClockwise();
          break;
        case DocumentPageRotation.Degree270:
          _rotatedPage.RotateCounterclockwise();
          break;
        case DocumentPageRotation.Degree180:
          _rotatedPage.Rotate180();
          break;
        default:
          Assertions.OperationValid(false);
          break;
      }
      // A rotation always marks both page and document changed, whatever they were before.
      _rotatedPage.IsChanged = true;
      _rotatedPage.Document.IsChanged = true;
    }
  }
}
