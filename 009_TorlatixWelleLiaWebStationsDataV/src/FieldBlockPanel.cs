using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>
	/// Shows the current field of the context verification stage as one FieldBlockTextEditor per text block, and
	/// writes the operator's edits back into the field when the field is left or saved. The blocks of a field text are separated by U+E019; block i
	/// is drawn with paragraph rectangle i and context rectangle i (the last one where the field has fewer).
	/// </summary>
	public class FieldBlockPanel
	{
		public const char BlockSeparator = '\uE019';

		private readonly ScrollViewer _fieldScroll;
		private readonly Panel _editorsPanel;
		private readonly ContextVerificationState _state;
		private readonly Border _errorPanelBorder;
		private readonly TextBlock _errorTextBlock;
		private readonly List<FieldBlockTextEditor> _editors = new List<FieldBlockTextEditor>();
		private ContextVerificationObject _shownField;
		private double _editorsMaxHeight = double.PositiveInfinity;

		public FieldBlockPanel(ScrollViewer fieldScroll, Panel editorsPanel, ContextVerificationState state, Border errorPanelBorder, TextBlock errorTextBlock)
		{
			Assertions.ArgumentNotNull(fieldScroll != null);
			Assertions.ArgumentNotNull(editorsPanel != null);
			Assertions.ArgumentNotNull(state != null);
			_fieldScroll = fieldScroll;
			_editorsPanel = editorsPanel;
			_state = state;
			_errorPanelBorder = errorPanelBorder;
			_errorTextBlock = errorTextBlock;

			// The edits of the field being left are saved before the index moves; the new field is drawn after.
			_state.CurrentFieldIndexChanging += (sender, e) => SaveUserChanges();
			_state.CurrentFieldIndexChanged += (sender, e) => Redraw();
		}

		public void SetEditorsMaxHeight(double maxHeight)
		{
			_editorsMaxHeight = maxHeight;
			foreach (FieldBlockTextEditor editor in _editors)
				editor.MaxHeight = maxHeight;
		}

		/// <summary>
		/// Rebuilds the editors for the current field (after a field change or a change of the display settings).
		/// </summary>
		public void Redraw()
		{
			ContextVerificationObject field = currentFieldOrNull();
			// A redraw of the field being edited keeps the operator's edits that are not saved yet.
			string text = field != null ? field.Text : null;
			List<SymbolProperties> flags = field != null ? field.SymbolFlags : null;
			if (field != null && ReferenceEquals(field, _shownField))
				collectText(false, out text, out flags);

			clearEditors();
			if (field == null)
				return;

			_shownField = field;
			string[] blocks = text.Split(BlockSeparator);
			int start = 0;
			for (int i = 0; i < blocks.Length; i++)
			{
				List<SymbolProperties> blockFlags = flags.GetRange(start, blocks[i].Length);
				ObjectRectangle imageRect = field.ParagraphRects[Math.Min(i, field.ParagraphRects.Count - 1)];
				ObjectRectangle contextRect = field.ContextRects[Math.Min(i, field.ContextRects.Count - 1)];
				FieldBlockTextEditor editor = new FieldBlockTextEditor(blocks[i], blockFlags, imageRect, contextRect, i);
				editor.MaxHeight = _editorsMaxHeight;
				_editors.Add(editor);
				_editorsPanel.Children.Add(editor);
				start += blocks[i].Length + 1;
			}

			if (_errorPanelBorder != null)
			{
				_errorPanelBorder.Visibility = field.HasErrors ? Visibility.Visible : Visibility.Collapsed;
				if (_errorTextBlock != null)
					_errorTextBlock.Text = field.HasErrors ? field.DoubleVerificationError : string.Empty;
			}
			_fieldScroll.ScrollToVerticalOffset(0);
			_fieldScroll.ScrollToHorizontalOffset(0);
		}

		/// <summary>
		/// True when the text or the uncertainty marks in the editors differ from the current field's.
		/// </summary>
		public bool IsCurrentFieldChanged()
		{
			if (_shownField == null || !ReferenceEquals(_shownField, currentFieldOrNull()))
				return false;
			string text;
			List<SymbolProperties> flags;
			collectText(false, out text, out flags);
			return text != _shownField.Text || !flags.SequenceEqual(_shownField.SymbolFlags);
		}

		/// <summary>
		/// Writes the editors' text into the current field; a confirmed field keeps no uncertain marks.
		/// </summary>
		public void SaveUserChanges()
		{
			if (_shownField == null || !ReferenceEquals(_shownField, currentFieldOrNull()))
				return;
			string text;
			List<SymbolProperties> flags;
			collectText(_shownField.State == VerificationObjectState.Confirmed, out text, out flags);
			_state.ChangeCurrentFieldText(text, flags);
		}

		private void collectText(bool fieldIsConfirmed, out string text, out List<SymbolProperties> flags)
		{
			text = string.Empty;
			flags = new List<SymbolProperties>();
			for (int i = 0; i < _editors.Count; i++)
			{
				if (i > 0)
				{
					text += BlockSeparator;
					flags.Add(SymbolProperties.None);
				}
				_editors[i].AddBlockTextToString(ref text, flags, fieldIsConfirmed);
			}
		}

		private ContextVerificationObject currentFieldOrNull()
		{
			if (_state.CurrentSetIndex >= App.CurrentTask.ContextSets.Count)
				return null;
			ContextVerificationSet set = App.CurrentTask.ContextSets[_state.CurrentSetIndex];
			if (_state.CurrentFieldIndex < 0 || _state.CurrentFieldIndex >= set.Fields.Count)
				return null;
			return set.Fields[_state.CurrentFieldIndex];
		}

		private void clearEditors()
		{
			foreach (FieldBlockTextEditor editor in _editors)
			{
				editor.HideToolTip();
				editor.Clear();
			}
			_editors.Clear();
			_editorsPanel.Children.Clear();
			_shownField = null;
		}
	}
}
