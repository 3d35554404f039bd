using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Класс операции перемещения/ресайза изображения чекбокса. Применяется в том
	/// случае, если изображение было создано при открытии верификации существующих данных
	/// и тип данных для чекбокса - дискретный.
	/// Введены отдельные операции для перемещения/ресайза областей чекбоксов, поскольку
	/// нужная логика перемещения/ресайза чекбоксов заметно отличается от перемещения/ресайза
	/// остальных регионов изображений.
	/// </summary>
	public class ChangeCheckmarkRegionOperation : IUndoableOperation
	{
		/// <summary>
		/// Coordinates and the earlier modification flag are stored, but Undo and Redo do nothing
		/// with them.
		/// </summary>
		public ChangeCheckmarkRegionOperation(DocumentCheckmark checkmark, DocumentField parentGroup, Rect oldCoordinates, Rect newCoordinates, bool isRegionModifiedBeforeOperation)
		{
			_isRegionModifiedBeforeOperation = isRegionModifiedBeforeOperation;
			Assertions.ArgumentNotNull(checkmark != null);
			_checkmark = checkmark;
			Assertions.ArgumentNotNull(parentGroup != null);
			_parentGroup = parentGroup;
			// Rect is a struct, so these two null assertions always pass.
			Assertions.ArgumentNotNull(oldCoordinates != null);
			_oldCoordinates = oldCoordinates;
			Assertions.ArgumentNotNull(newCoordinates != null);
			_newCoordinates = newCoordinates;
		}

		/// <summary>
		/// Reports only the parent group as changed, never the checkmark itself.
		/// </summary>
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { _parentGroup }; }
		}

		/// <summary>
		/// Checkmark moves change no region borders.
		/// </summary>
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return Enumerable.Empty<IRegionBorder>(); }
		}

		public void Undo()
		{
			// now don't undo anything
		}

		public void Redo()
		{
			// now don't redo anything
		}

		private DocumentCheckmark _checkmark;
		private DocumentField _parentGroup;
		private Rect _oldCoordinates;
		private Rect _newCoordinates;
		private bool _isRegionModifiedBeforeOperation;
	}
}
