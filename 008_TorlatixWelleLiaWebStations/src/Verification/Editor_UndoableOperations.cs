/*
 * Undo/redo records for three kinds of editor change: a text region's text, a data field's
 * re-recognition flag, and a text field's text with its uncertainty flags and verification state.
 * Each record keeps the values passed at creation and writes the old or the new ones back on Undo
 * or Redo. ChangedFields and ChangedBorders report what an operation touched. Only the text-field
 * change ever reports anything, and only when it was created with shouldActivate set.
 */
using System.Collections;
using System.Windows.Controls.Primitives;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Enables undo/redo changing <see cref="TextRegionBorder.RegionText"/> value.
    /// </summary>
    public class ChangeRegionTextOperation : IUndoableOperation
    {
        /// <summary>
        /// Not written to directly: Undo and Redo pass it to FindCurrentFieldRegion and change the
        /// border that call returns.
        /// </summary>
        private TextRegionBorder _region;
        private string _oldText;
        private string _newText;

        public IEnumerable<DocumentField> ChangedFields
        {
            // Returns a new empty array each time, so this operation reports no changed fields or
            // borders.
            get { return new DocumentField[] { }; }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get { return new IRegionBorder[] { }; }
        }

        public ChangeRegionTextOperation(TextRegionBorder region, string oldText, string newText)
        {
            Assertions.ArgumentNotNull(region != null);

            _region = region;
            _oldText = oldText;
            _newText = newText;
        }

        public void Undo()
        {
            // The cast throws InvalidCastException if the returned region is not a
            // TextRegionBorder.
            TextRegionBorder border = (TextRegionBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_region);
            border.RegionText = _oldText;
        }

        public void Redo()
        {
            TextRegionBorder border = (TextRegionBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_region);
            border.RegionText = _newText;
        }
    }

    /// <summary>
    /// Enables undo/redo changing <see cref="DocumentDataField.RerecognizeRegions"/> value.
    /// </summary>
    public class ChangeRecognizeRegionsOperation : IUndoableOperation
    {
        private DocumentDataField _dataField;
        /// <summary>
        /// Only the new value is stored, and Undo assumes the old value was its negation. For
        /// example, a newValue of true makes Undo set false.
        /// </summary>
        private bool _newValue;

        public IEnumerable<DocumentField> ChangedFields
        {
            get { return new DocumentField[] { }; }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get { return new IRegionBorder[] { }; }
        }

        public ChangeRecognizeRegionsOperation(DocumentDataField dataField, bool newValue)
        {
            _newValue = newValue;

            Assertions.ArgumentNotNull(dataField != null);

            _dataField = dataField;
        }

        public void Undo()
        {
            _dataField.RerecognizeRegions = !_newValue;
        }

        public void Redo()
        {
            _dataField.RerecognizeRegions = _newValue;
        }
    }

    /// <summary>
    /// Enables undo/redo changing <see cref="DocumentTextField.Text"/> value.
    /// </summary>
    public class ChangeFieldTextOperation : IUndoableOperation
    {
        private DocumentTextField _textField;
        private string _oldText;
        private bool[] _oldUncertainties;
        private string _newText;
        private bool[] _newUncertainties;
        private bool _oldIsVerified;
        private bool _newIsVerified;
        /// <summary>
        /// Decides whether ChangedFields lists the text field; when false, the operation reports no
        /// fields.
        /// </summary>
        private bool _shouldActivate;

        public IEnumerable<DocumentField> ChangedFields
        {
            get 
            {
                if(!_shouldActivate)
                    return new DocumentField[] { };
                else
                    return new DocumentField[] { _textField };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get { return new IRegionBorder[] { }; }
        }

        public ChangeFieldTextOperation(DocumentTextField textField, bool shouldActivate, string oldText, bool[] oldUncertainties, string newText, bool[] newUncertainties,
            bool oldIsVerified, bool newIsVerified)
        {
            Assertions.ArgumentNotNull(textField != null);

            _textField = textField;
            _oldText = oldText;
            // The uncertainty arrays are stored as given, not copied, so changing them later from
            // outside alters what Undo and Redo restore.
            _oldUncertainties = oldUncertainties;
            _newText = newText;
            _newUncertainties = newUncertainties;
            _oldIsVerified = oldIsVerified;
            _newIsVerified = newIsVerified;
            _shouldActivate = shouldActivate;
        }

        public void Undo()
        {
            // Restores the verification flag and then the text together with its uncertainty
            // flags, all as captured at construction.
            _textField.IsVerified = _oldIsVerified;
            _textField.SetTextNoUndo(_oldText, _oldUncertainties);
        }

        public void Redo()
        {
            _textField.IsVerified = _newIsVerified;
            _textField.SetTextNoUndo(_newText, _newUncertainties);
        }
    }
}
