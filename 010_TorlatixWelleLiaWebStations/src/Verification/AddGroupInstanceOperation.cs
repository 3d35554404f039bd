/*
 * Records the insertion of one instance into a document group so it can be reversed. Redo inserts
 * the stored instance at the stored index, and Undo removes whatever sits at that index, so both
 * rely on the group being unchanged between them. Only the group is reported as changed, with no
 * borders.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System.Collections.Generic;

	public class AddGroupInstanceOperation : IUndoableOperation {
		private DocumentGroup _group;
		private DocumentField _instance;
		private int _index;

		public IEnumerable<DocumentField> ChangedFields {
			get { return new DocumentField[] { _group }; }
		}

		public IEnumerable<IRegionBorder> ChangedBorders {
			get { return new IRegionBorder[0]; }
		}

		public AddGroupInstanceOperation(DocumentGroup group, DocumentField instance, int index) {
			Assertions.ArgumentNotNull(group != null);
			_group = group;

			Assertions.ArgumentNotNull(instance != null);
			_instance = instance;

			Assertions.ArgumentNotNull(index >= 0);
			_index = index;
		}

		public void Undo() {
			_group.RemoveInstance(_index);
		}

		public void Redo() {
			_group.AddInstance(_index, _instance);
		}
	}
}
