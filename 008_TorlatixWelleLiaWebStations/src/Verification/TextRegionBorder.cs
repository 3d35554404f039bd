using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// The border of one region of a text field. Besides the region it holds the part of the field's text read
	/// inside it: the field text is the region texts joined with DocumentTextField.RegionSeparator, and a changed
	/// region text (from page words or typing) is written back to the field by RegionBorderPresenter.
	/// </summary>
	public class TextRegionBorder : RegionBorder
	{
		private readonly DocumentTextField _textField;
		private string _regionText = string.Empty;

		public TextRegionBorder(DocumentTextField textField, FieldRegion region, int index, IRegionBorder parentBorder, RegionView regionView)
			: base(textField, region, index, parentBorder, regionView)
		{
			_textField = textField;
		}

		public DocumentTextField TextField
		{
			get { return _textField; }
		}

		/// <summary>
		/// The text of this region; shown as the border's tool tip.
		/// </summary>
		public string RegionText
		{
			get { return _regionText; }
			set
			{
				_regionText = value ?? string.Empty;
				ToolTipService.SetToolTip(this, string.IsNullOrEmpty(_regionText) ? null : _regionText);
			}
		}

		/// <summary>
		/// Sets the region text and returns the operation that undoes it.
		/// </summary>
		public IUndoableOperation SetRegionText(string text)
		{
			var operation = new ChangeRegionTextOperation(this, _regionText, text);
			RegionText = text;
			return operation;
		}
	}
}
