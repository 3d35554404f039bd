using System;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Event args for the event <see cref="DataEntryForm.ActiveFieldChange"/>.
	/// </summary>
	public class ActiveFieldChangeEventArgs : EventArgs
	{
		private DocumentField _oldField;
		private DocumentField _newField;

		/// <summary>
		/// Initializes a new instance of the <see cref="ActiveFieldChangeEventArgs"/> class.
		/// </summary>
		/// <param name="oldField">The old field.</param>
		/// <param name="newField">The new field.</param>
		public ActiveFieldChangeEventArgs(DocumentField oldField, DocumentField newField)
		{
			// Either field may be null; the constructor does not check them.
			_oldField = oldField;
			_newField = newField;
		}

		/// <summary>
		/// Gets the old field.
		/// </summary>
		public DocumentField OldField
		{
			get { return _oldField; }
		}

		/// <summary>
		/// Gets the new field.
		/// </summary>
		public DocumentField NewField
		{
			get { return _newField; }
		}
	}
}
