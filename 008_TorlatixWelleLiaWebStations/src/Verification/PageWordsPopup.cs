/*
 * Autocomplete popup placed under a field's value text box. It offers the field's suggestions or,
 * when none match, unmatched words from the pages of the field's top-level section. Update
 * rebuilds the list from the typed text and then opens or hides the popup; while it is open, the
 * popup registers itself as App.DocumentEditor.PageWordsPopup, and Hide clears that. Hovering or
 * pressing the arrow keys previews an item; a click or Enter applies it through processItem.
 * Applying a page word also matches the field's region to that word's rectangle, recorded as one
 * undo group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Effects;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;

using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class PageWordsPopup
	{
		private TextFieldControl fieldControl;
		private VerificationDocument document;
		private bool onlySuggests;	// only show suggests ignoring even if there are no
		/// <summary>
		/// The field's top-level ancestor, found in the constructor; its PageIds limit the
		/// page-word search.
		/// </summary>
		private DocumentSection section;

		private Popup popup = new Popup();
		private ListBox listBox = new ListBox();
		/// <summary>
		/// Pairs an unmatched page word with its page, so a chosen item can find the page border
		/// and the word rectangle.
		/// </summary>
		private struct PageWordDesc
		{
			public PageWord Word;
			public int PageID;

			public PageWordDesc(PageWord word, int pageID)
			{
				Word = word;
				PageID = pageID;
			}
		}
		/// <summary>
		/// Indexed by the Tag of page-word list items and rebuilt on every Update.
		/// </summary>
		private List<PageWordDesc> pageWordDescs = new List<PageWordDesc>();

		/// <summary>
		/// The word control currently highlighted on the page canvas, kept so deselectPageWord can
		/// unhighlight it.
		/// </summary>
		private PageWordControl selWord = null;

		/// <summary>
		/// Suggestion items fill list positions 0 to suggestionCount-1 and page words follow them;
		/// processItem and processItemSelected use this boundary to tell the two kinds apart.
		/// </summary>
		private int suggestionCount = 0;
		
		public PageWordsPopup(TextFieldControl _fieldControl, VerificationDocument _document, bool _onlySuggests)
		{
			fieldControl = _fieldControl;
			document = _document;
			onlySuggests = _onlySuggests;

			DocumentField field = fieldControl.Field;
			// Climbs until the parent has no parent, which gives the field just below the root;
			// the cast expects that field to be a DocumentSection.
			while (field.Parent.Parent != null)
				field = field.Parent;
			section = (DocumentSection)field;

			popup.Style = App.GetXamlStyle("SuggestPopupStyle");
			DropShadowEffect effect = new DropShadowEffect();
			effect.ShadowDepth = 3;
			effect.Color = Color.FromArgb(255, 126, 141, 155);
			listBox.Effect = effect;
			popup.Child = listBox;
			listBox.Style = App.GetXamlStyle("SuggestPopupListBoxStyle");
		}

		public void Update()
		{
			pageWordDescs.Clear();
			listBox.Items.Clear();
			suggestionCount = 0;

			// Only the focused value text box gets a popup, so losing focus hides it.
			if (FocusManager.GetFocusedElement() != fieldControl.ValueTextBox)
			{
				Hide();
				return;
			}

			string text;
			bool[] flags;
			fieldControl.ValueTextBox.GetText(out text, out flags);
			if (0 == text.Length)
			{
				Hide();
				return;
			}

			if (fieldControl.Field is DocumentTextField && ((DocumentTextField)fieldControl.Field).HasSuggests)
			{
				IEnumerable<string> suggestions = ((DocumentTextField)fieldControl.Field).Suggests;
				List<int> prefixSuggestIndices = new List<int>();
				List<int> insideSuggestIndices = new List<int>();
				int i = 0;
				if (text.Length > 0)
				{
					// Prefix and inner matches are collected as indices into Suggests in separate
					// lists, so prefix matches are listed first. IndexOf > 0 leaves out position
					// 0, which StartsWith already covers. For example, text "ber" against "Berlin"
					// and "Oberhausen" gives prefix [0] and inside [1].
					foreach (string sug in suggestions)
					{
						// Suggestions shorter than the typed text are skipped.
						if (text.Length <= sug.Length)
						{
							if (sug.StartsWith(text, StringComparison.CurrentCultureIgnoreCase))
								prefixSuggestIndices.Add(i);
							else if (sug.IndexOf(text, StringComparison.CurrentCultureIgnoreCase) > 0)
								insideSuggestIndices.Add(i);
						}
						++i;
					}
				}

				suggestionCount = prefixSuggestIndices.Count + insideSuggestIndices.Count;
				if (prefixSuggestIndices.Count > 0)
				{
					i = 0;
					foreach (string sug in suggestions)
					{
						if (prefixSuggestIndices.IndexOf(i) >= 0)
						{
							ListBoxItem item = new ListBoxItem();
							// Tag holds the index into Suggests, not the position in the list.
							item.Tag = i;
							RichTextBox box = new RichTextBox();
							// The flag string marks the bold characters: '1' for the typed prefix
							// and '0' for the rest. For "ber" and "Berlin" this gives "111000".
							string suggestFlags = new String('1', text.Length);
							if (sug.Length > text.Length)
								suggestFlags += new String('0', sug.Length - text.Length);
							fillRichTextBox(box, sug, suggestFlags);
							item.Content = box;
							// handledEventsToo is true, so itemClicked still runs if something
							// marks the mouse-down as handled.
							item.AddHandler(ListBoxItem.MouseLeftButtonDownEvent, new MouseButtonEventHandler(itemClicked), true);
							item.MouseEnter += new MouseEventHandler(itemMouseEnter);
							listBox.Items.Add(item);
						}
						++i;
					}
				}
				if (insideSuggestIndices.Count > 0)
				{
					i = 0;
					foreach (string sug in suggestions)
					{
						if (insideSuggestIndices.IndexOf(i) >= 0)
						{
							ListBoxItem item = new ListBoxItem();
							item.Tag = i;
							RichTextBox box = new RichTextBox();
							int pos = sug.IndexOf(text, StringComparison.CurrentCultureIgnoreCase);
							// The bold span starts at the first case-insensitive occurrence. "ber"
							// in "Oberhausen" gives pos 1 and flags "0111000000".
							string suggestFlags = new String('0', pos) + new String('1', text.Length);
							if (sug.Length > text.Length + pos)
								suggestFlags += new String('0', sug.Length - text.Length - pos);
							fillRichTextBox(box, sug, suggestFlags);
							item.Content = box;
							item.AddHandler(ListBoxItem.MouseLeftButtonDownEvent, new MouseButtonEventHandler(itemClicked), true);
							item.MouseEnter += new MouseEventHandler(itemMouseEnter);
							listBox.Items.Add(item);
						}
						++i;
					}
				}
			}

			// Page words are offered only when no suggestion matched, the popup is not
			// suggestion-only and a document exists.
			if (suggestionCount == 0 && !onlySuggests && document != null)
			{
				foreach (int pageID in section.PageIds)
				{
					PageInformation pageInfo = document.GetPageInformation(pageID);
					if (pageInfo.UnmatchedText != null)
					{
						foreach (PageWord pageWord in pageInfo.UnmatchedText.Words)
						{
							// Page words must match as a prefix; repeated words within or across
							// pages are each listed.
							if (text.Length <= pageWord.Text.Length &&
								pageWord.Text.StartsWith(text, StringComparison.CurrentCultureIgnoreCase))
							{
								ListBoxItem item = new ListBoxItem();
								// Tag is the index in pageWordDescs of the entry added a few lines
								// below.
								item.Tag = pageWordDescs.Count;
								item.Content = pageWord.Text;
								item.AddHandler(ListBoxItem.MouseLeftButtonDownEvent, new MouseButtonEventHandler(itemClicked), true);
								item.MouseEnter += new MouseEventHandler(itemMouseEnter);
								listBox.Items.Add(item);
								pageWordDescs.Add(new PageWordDesc(pageWord, pageID));
							}
						}
					}
				}
			}

			if (listBox.Items.Count > 0)
			{
				// The list starts as wide as the text box and is widened after layout.
				listBox.MinWidth = fieldControl.ValueTextBox.ActualWidth;

				// Offsets are relative to the document editor and put the popup directly under the
				// text box.
				GeneralTransform transform = fieldControl.ValueTextBox.TransformToVisual(App.DocumentEditor);
				popup.HorizontalOffset = transform.Transform(new Point(0, 0)).X;
				popup.VerticalOffset = transform.Transform(new Point(0, 0)).Y +
					fieldControl.ValueTextBox.ActualHeight;
				popup.IsOpen = true;

				App.DocumentEditor.PageWordsPopup = this;

				// Deferred through the dispatcher so that the items have been laid out and report
				// ActualWidth. The width becomes the widest item plus 21, and equal MinWidth and
				// MaxWidth fix it there.
				App.Dispatcher.BeginInvoke(delegate()
				{
					double maxWidth = 0;
					foreach (ListBoxItem item in listBox.Items)
					{
						if (item.ActualWidth > 0)
							maxWidth = Math.Max(maxWidth, item.ActualWidth);
					}
					listBox.MinWidth = Math.Max(listBox.MinWidth, maxWidth + 21);
					listBox.MaxWidth = listBox.MinWidth;

					// If the list would pass the root grid's right edge, it shifts left, but not
					// below 0. If it would pass the bottom, it opens above the text box instead.
					if (App.ControlTreeRoot.RootGrid.ActualWidth < popup.HorizontalOffset + listBox.MaxWidth)
						popup.HorizontalOffset = Math.Max(0,
							App.ControlTreeRoot.RootGrid.ActualWidth - listBox.MaxWidth);
					if (App.ControlTreeRoot.RootGrid.ActualHeight < popup.VerticalOffset + listBox.ActualHeight)
						popup.VerticalOffset -= fieldControl.ValueTextBox.ActualHeight + listBox.ActualHeight;
					listBox.ScrollIntoView(listBox.Items.First());
				});
			}
			else
				Hide();
		}

		/// <summary>
		/// Renders text as runs that are bold where flags has '1'. Each run covers a stretch of
		/// equal flags and ends at the next opposite flag; characters beyond the flags form one
		/// normal run. For example, "Berlin" with "111000" gives a bold "Ber" and a normal "lin".
		/// </summary>
		private void fillRichTextBox(RichTextBox box, string text, string flags)
		{
			box.IsReadOnly = true;
			box.Margin = new Thickness(0);
			box.Padding = new Thickness(0);
			box.BorderThickness = new Thickness(0);
			box.Background = new SolidColorBrush(Colors.Transparent);
			box.IsTabStop = false;
			// The box is not hit-testable, so mouse events reach the surrounding ListBoxItem.
			box.IsHitTestVisible = false;
			box.Blocks.Clear();
			Paragraph para = new Paragraph();
			box.Blocks.Add(para);
			int pos = 0;
			while (pos < text.Length)
			{
				bool check = false;
				int end = pos + 1;
				if (pos < flags.Length)
				{
					check = flags[pos] == '1';
					// At the last flag position the run ends at flags.Length. Otherwise IndexOf
					// returns -1 when no opposite flag follows, which the next check turns into
					// flags.Length.
					end = pos == flags.Length - 1 ?
						flags.Length : flags.IndexOf(check ? '0' : '1', pos + 1);
					if (end < 0)
						end = flags.Length;
					if (end > text.Length)
						end = text.Length;
				}
				else
					end = text.Length;
				Run run = new Run();
				run.Text = text.Substring(pos, end - pos);
				run.FontWeight = check ? FontWeights.Bold : FontWeights.Normal;
				para.Inlines.Add(run);
				pos = end;
			}
		}

		/// <summary>
		/// Clears the page-word highlight and the editor's reference before closing.
		/// </summary>
		public void Hide()
		{
			deselectPageWord();

			App.DocumentEditor.PageWordsPopup = null;
			popup.IsOpen = false;
		}

		public bool IsOpen()
		{
			return popup.IsOpen;
		}

		/// <summary>
		/// Returns true for Up, Down, Left, Right, Enter and Escape, and false for all other keys.
		/// Left and Right are consumed without any action.
		/// </summary>
		public bool ProcessKeys(KeyEventArgs e)
		{
			if (e.Key != Key.Up && e.Key != Key.Down && e.Key != Key.Right &&
				e.Key != Key.Left && e.Key != Key.Enter && e.Key != Key.Escape)
				return false;

			if (e.Key == Key.Escape)
				Hide();
			else if (e.Key == Key.Enter)
			{
				// The index is read before Hide. A value of -1 means nothing is selected, so Enter
				// only closes the popup.
				int index = listBox.SelectedIndex;
				Hide();
				if (index >= 0)
					processItem(index);
			}
			else if (e.Key == Key.Up || e.Key == Key.Down)
			{
				int index = listBox.SelectedIndex;
				index = index + (e.Key == Key.Up ? -1 : 1);
				// Movement stops at both ends of the list. With no selection (-1), Down selects
				// item 0 and Up does nothing.
				if ((index >= 0) && (index < listBox.Items.Count))
				{
					listBox.SelectedIndex = index;
					processItemSelected(index);
				}
			}

			return true;
		}

		public Popup Popup
		{
			get { return popup; }
		}

		private void processItem(int selIndex)
		{
			// Tag is a Suggests index for suggestion items and a pageWordDescs index for page-word
			// items.
			int index = (int)((ListBoxItem)listBox.Items[selIndex]).Tag;
			if (selIndex < suggestionCount) // suggest selected
			{
				string suggest = "";
				int i = 0;
				// Walks the enumerable to the Tag position; if that position is never reached,
				// suggest stays empty.
				foreach (string s in ((DocumentTextField)fieldControl.Field).Suggests)
				{
					if (i == index)
					{
						suggest = s;
						break;
					}
					++i;
				}
				fieldControl.SubstituendText = suggest;
				// The new text is paired with an all-false flags array.
				fieldControl.ValueTextBox.SetText(suggest, Enumerable.Repeat(false, suggest.Length).ToArray());
			}
			else // page word selected
			{
				RegionView regionView = App.DocumentEditor.RegionViewControl;
				// The page border is looked up by the stored page ID.
				PageBorder border = regionView.PageBorders[pageWordDescs[index].PageID];
				string text = pageWordDescs[index].Word.Text;
				IRegionBorder findrgn = findFieldRegion(border, fieldControl.Field);
				fieldControl.SubstituendText = text;
				if (findrgn != null)
				{
					// The word rectangle is grown by 2, enlarged to cover the region's descendants
					// and clipped to the page. An empty result shows an information window instead
					// of matching, although SubstituendText has already been set.
					Rect rect = pageWordDescs[index].Word.CircumscribedRectangle.Inflate(2);
					rect = adjustRectangleForRegion(rect, findrgn, regionView);
					if (rect.IsEmpty)
					{
						InformationChildWindow info = new InformationChildWindow(
							String.Format(Resources.StrRes.CannotMatchField, findrgn.Field.DisplayName));
						info.Show();
						return;
					}
					// The region text change, the field update, the region match and the
					// activation go into one UndoableOperationGroup, so a single undo reverts them
					// all together.
					List<IUndoableOperation> operations = new List<IUndoableOperation>();
					TextRegionBorder findrgntext = (TextRegionBorder)findrgn;
					operations.Add(findrgntext.SetRegionText(text));
					regionView.RegionBorderPresenter.UpdateFieldTextFromRegions(findrgntext.TextField, operations);
					findrgn.MatchRegion(new Rect[] { rect }, operations, pageWordDescs[index].PageID);
					operations.Add(new ActivateRegionOperation(regionView, findrgn));
					App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));

					regionView.ActiveRegion = findrgn;
					regionView.HandlePresenter.MoveHandlesToActiveBorder();
				}
				fieldControl.ValueTextBox.SetText(text, Enumerable.Repeat(false, text.Length).ToArray());
			}
		}

		/// <summary>
		/// Depth-first search for the border bound to the field. It descends only into matched
		/// borders that have children and returns null if nothing is found.
		/// </summary>
		private IRegionBorder findFieldRegion(IRegionBorder parent, DocumentField field)
		{
			foreach (IRegionBorder border in parent.ChildBorders)
			{
				if (border.Field == field)
					return border;
				if (border.ChildBorders.Count > 0 && border.IsMatched)
				{
					IRegionBorder bor = findFieldRegion(border, field);
					if (bor != null)
						return bor;
				}
			}
			return null;
		}

		/// <summary>
		/// Returns Rect.Empty to signal that the rectangle cannot be used. An empty rectangle or a
		/// null region is returned unchanged.
		/// </summary>
		private Rect adjustRectangleForRegion(Rect rectangle, IRegionBorder region, RegionView regionView)
		{
			if (rectangle.IsEmpty || region == null)
				return rectangle;

			Rect regionDescendantRect = region.FindDescendantsRectangle().Inflate(1);
			rectangle = rectangle.InflateToContain(regionDescendantRect);

			Rect pageRect = new Rect(new Point(0, 0), regionView.CurrentPageSize);
			// The page rectangle is shrunk by 1 on each side before clipping.
			pageRect = pageRect.Inflate(-1);
			IRegionBorder matchedAncestorBorder = RegionBorderPresenter.FindMatchedAncestor(region);
			// With no matched ancestor any rectangle is accepted; otherwise the rectangle, grown
			// by 1, must lie inside that ancestor.
			if (matchedAncestorBorder == null ||
				FieldRegionHelper.IsRectangleInsideRegion(rectangle.Inflate(1), matchedAncestorBorder))
			{
				return rectangle.ClipWith(pageRect);
			}
			else
			{
				return Rect.Empty;
			}
		}

		/// <summary>
		/// Previews an item. A suggestion clears any highlight; a page word scrolls to and
		/// highlights its word control on the page canvas.
		/// </summary>
		private void processItemSelected(int selIndex)
		{
			if (selIndex < suggestionCount) // suggest selected
				deselectPageWord();
			else
			{
				int foundIndex = (int)((ListBoxItem)listBox.Items[selIndex]).Tag;
				// find page word
				RegionView regionView = App.DocumentEditor.RegionViewControl;
				// Controls are compared by reference with the stored PageWord. Each match
				// deselects the previous one, so the last match stays in selWord.
				foreach (UIElement child in regionView.PageCanvas.Children)
				{
					if (child is PageWordControl)
					{
						PageWordControl wordControl = (PageWordControl)child;
						if (wordControl.Word == pageWordDescs[foundIndex].Word)
						{
							deselectPageWord();
							wordControl.ScrollToWord();
							wordControl.Select();
							selWord = wordControl;
						}
					}
				}
			}
		}

		private void deselectPageWord()
		{
			if (selWord != null)
			{
				selWord.Deselect();
				selWord = null;
			}
		}

		private void itemMouseEnter(object sender, MouseEventArgs e)
		{
			// Hovering moves the selection, so the arrow keys continue from the hovered item.
			listBox.SelectedItem = sender;
			processItemSelected(listBox.SelectedIndex);
		}

		private void itemClicked(object sender, MouseButtonEventArgs e)
		{
			// Marked handled so the mouse-down goes no further. SelectedIndex is the item that
			// hovering selected, and focus returns to the field after the item is applied.
			e.Handled = true;
			int index = listBox.SelectedIndex;
			Hide();
			processItem(index);
			fieldControl.Focus();
		}
	}
}
