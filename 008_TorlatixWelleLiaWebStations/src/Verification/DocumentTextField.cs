using System;
using System.Xml.Linq;
using System.Collections.ObjectModel;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class DocumentTextField : DocumentDataField
    {
        /// <summary>
        /// A private-use character marks region boundaries inside the text, and U+2028 marks line
        /// breaks; the editor maps both to its own markers.
        /// </summary>
        public const char RegionSeparator = '\uE019';
        public const char LineSeparator = '\u2028';

        private string _text;
        private bool[] _symbolUncertainties;
        private List<FieldRegion> _textRegions;
        private bool _hasUncertainSymbols;
        private bool _containsBinaryData;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="id">Field identifier</param>
        /// <param name="name">Field name</param>
        /// <param name="isVisible">Flag whether this field is visible to operator</param>
        /// <param name="regions">Collection of regions containing this field</param>
        /// <param name="isVerified">Flag whether this field is verified by operator</param>
        /// <param name="needVerification">Flag whether this field is marked as uncertain</param>        
        /// <param name="needDoubleVerification">Whether this field requires double verification or not</param>
        /// <param name="isMerged">It indicated if the field is merged or not</param>
        /// <param name="suggests">Collection of strings suggested for this field</param>
        /// <param name="text">Text of this field</param>
        /// <param name="symbolUncertainties">List of flags for symbol uncertainties</param>
        /// <param name="textRegions">Collection of regions this field is recognized in</param>
        /// <param name="templateField">Reference to field in document definition</param>
        public DocumentTextField(int id, string name, bool isVisible, 
            IEnumerable<FieldRegion> regions, bool isVerified,
            bool needVerification, bool needDoubleVerification, bool isMerged,
            IEnumerable<string> suggests, bool containsBinaryData, 
            string text, IEnumerable<bool> symbolUncertainties, 
            IEnumerable<FieldRegion> textRegions, TemplateFieldBase templateField)
            : base(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification, isMerged, suggests, templateField)
        {
            Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Text ||
                TemplateField.Type == TemplateFieldType.Currency ||
                TemplateField.Type == TemplateFieldType.DateTime ||
                TemplateField.Type == TemplateFieldType.Numeric ||
                TemplateField.Type == TemplateFieldType.Text);

            Assertions.ArgumentNotNull(text != null);
            _text = text;

            Assertions.ArgumentNotNull(symbolUncertainties != null);
            _symbolUncertainties = symbolUncertainties.ToArray();
            // Cached so IsUncertain need not scan the flags each time; every assignment of the
            // flags recomputes it.
            _hasUncertainSymbols = Array.IndexOf( _symbolUncertainties, true ) != -1;

            Assertions.ArgumentNotNull(textRegions != null);
            _textRegions = new List<FieldRegion>(textRegions);

            _containsBinaryData = containsBinaryData;
        }

        public override bool IsUncertain
        {
            get
            {
                // A field counts as uncertain if any character is uncertain, even when the base
                // flags say otherwise.
                return _hasUncertainSymbols || base.IsUncertain;
            }
        }

        /// <summary>
        /// Text of this field
        /// </summary>
        public string Text
        {
            get { return _text; }
        }

        /// <summary>
        /// List of flags for symbol uncertainties
        /// </summary>
        public bool[] SymbolUncertainties
        {
            get { return _symbolUncertainties; }
        }

        /// <summary>
        /// Flag whether text of this field contaains binary data
        /// </summary>
        public bool ContainsBinaryData
        {
            get { return _containsBinaryData; }
        }

        public event EventHandler TextChanged;

// public members
#region public members

        public override XElement CreateFieldValueElement()
        {
            return DocumentXmlSaver.CreateTextValue(this);
        }
        
        /// <summary>
        /// Requires one flag per character. Records no undo operation and does not change the
        /// verified state. With no TextChanged subscriber, the editor refreshes the table cell
        /// directly.
        /// </summary>
        public void SetTextNoUndo(string newText, bool[] newUncertainties)
        {
            Assertions.ArgumentNotNull(newText != null);
            Assertions.ArgumentNotNull(newUncertainties != null);
            Assertions.ArgumentValid(newText.Length == newUncertainties.Length);

            _text = newText;
            _symbolUncertainties = newUncertainties;
            _hasUncertainSymbols = Array.IndexOf(_symbolUncertainties, true) != -1;

            if (TextChanged != null)
                TextChanged(this, EventArgs.Empty);
            else if (App.DocumentEditor != null)
                App.DocumentEditor.FieldViewControl.UpdateCellControl(this);
        }

        public IUndoableOperation SetText( string newText, bool[] newUncertainties, bool newIsVerified, bool shouldActivate )
        {
            return setText(newText, newUncertainties, newIsVerified, shouldActivate);
        }

        /// <summary>
        /// Confirming marks every character certain and the field verified. Example: "123" gives
        /// flags false, false, false.
        /// </summary>
        public IUndoableOperation ConfirmField(string newText)
        {
            return setText(newText,
                Enumerable.Repeat<bool>(false, newText.Length).ToArray<bool>(), true, true);
        }

#endregion

// private members
#region private members

        /// <summary>
        /// Sets text of this field
        /// </summary>
        /// <remarks>
        /// <para><b>Note:</b> Either newText or newUncertainties should not be null</para>
        /// </remarks>
        private IUndoableOperation setText(string newText, bool[] newUncertainties, bool newIsVerified, bool shouldActivate)
        {
            // The call is ignored only when the field became read-only after it was loaded.
            if (TemplateField.IsReadOnly && TemplateField.IsReadOnly != TemplateField.IsInitialReadOnly)
                return null;

            bool changed = false;
            // Text is compared ordinally. With equal text, the flags are compared index by index,
            // which assumes the new array is no longer than the stored one.
            if (!_text.Equals(newText, StringComparison.Ordinal))
                changed = true;
            else
            {
                for (int symbolIndex = 0; symbolIndex < newUncertainties.Length; symbolIndex++)
                {
                    if (newUncertainties[symbolIndex] != _symbolUncertainties[symbolIndex])
                    {
                        changed = true;
                        break;
                    }
                }
            }

            // Returns null when neither the content nor the verified state changes, so callers
            // must allow for no operation.
            if (!changed && IsVerified == newIsVerified)
                return null;

            // The previous values are captured before they are overwritten so the operation can
            // restore them.
            ChangeFieldTextOperation undoableOperation = new ChangeFieldTextOperation(this, shouldActivate, 
                _text, _symbolUncertainties, newText, newUncertainties, IsVerified, newIsVerified);

            _text = newText;
            _symbolUncertainties = newUncertainties;
            _hasUncertainSymbols = Array.IndexOf( _symbolUncertainties, true ) != -1;
            IsVerified = newIsVerified;

            if (TextChanged != null)
                TextChanged(this, EventArgs.Empty);
			return undoableOperation;
        }
#endregion
    }
}
