/*
 * Renders text into a StackPanel as one TextBlock per character, starting a new line panel at each
 * line-break character and coloring each glyph by its Uncertain flag and whether the field is
 * active.
 */
using System.Windows.Controls;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public class RichTextViewer
	{
		private StackPanel parentPanel;

		private double sizeMultiplier = 1.0;

		public RichTextViewer(StackPanel _parentPanel)
		{
			parentPanel = _parentPanel;
			Assertions.ArgumentNotNull(parentPanel != null);
		}

		public double SizeMultiplier
		{
			get { return sizeMultiplier; }
			set { sizeMultiplier = value; }
		}

		/// <summary>
		/// The flags list must hold an entry for each character of text, because flags[i] is read
		/// by the same index. Clearing the panel first makes each call replace the previous
		/// rendering.
		/// </summary>
		public void SetText(string text, List<SymbolProperties> flags, bool isFieldActive)
		{
			parentPanel.Children.Clear();

			StackPanel linePanel = new StackPanel();
			linePanel.Style = App.GetXamlStyle("ViewerLinePanelStyle"); 
			parentPanel.Children.Add(linePanel);

			for (int i = 0; i < text.Length; i++)
			{
				// Each break is drawn as a space that keeps its own flag, then a new line panel
				// starts; a break between "ab" and "c" yields a first panel with a, b and a space,
				// and a second panel with c.
				if (text[i] == '\uE019' || text[i] == '\u2028')
				{
					drawGlyph(" ", flags[i], linePanel, isFieldActive);

					linePanel = new StackPanel();
					linePanel.Style = App.GetXamlStyle("ViewerLinePanelStyle");
					parentPanel.Children.Add(linePanel);
				}
				else
				{
					drawGlyph(text[i].ToString(), flags[i], linePanel, isFieldActive);
				}
			}
		}

		private void drawGlyph(string text, SymbolProperties flags, StackPanel linePanel, bool isFieldActive)
		{
			TextBlock textBlock = new TextBlock();
			textBlock.Text = text;
			textBlock.Style = App.GetXamlStyle("ViewerSymbolStyle");
			textBlock.FontSize = sizeMultiplier * 30;

			if (flags == SymbolProperties.Uncertain)
			{
				textBlock.Foreground = App.GetXamlBrush(isFieldActive ? "ViewerActiveUncertainSymbol" : "ViewerInactiveUncertainSymbol");
			}
			else
			{
				textBlock.Foreground = App.GetXamlBrush(isFieldActive ? "ViewerActiveNormalSymbol" : "ViewerInactiveNormalSymbol");
			}

			linePanel.Children.Add(textBlock);
		}
	}
}
