/*
 * Loads verification work from a task XML document into editable sets and objects, then writes the
 * operator's decisions back into the same document. ParseXml walks each work set in the session.
 * Group-verification sets become GroupVerificationSet entries, and context-verification sets are
 * split into text fields and checkmark groups; only objects still in state None are kept, and
 * empty sets are dropped. Document pages fill the page-information map. Every text field and
 * checkmark group that gets created is also registered by reference string, and SaveChangesToXml
 * relies on those registrations, so VerificationXml must be set and ParseXml run before saving.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>
	/// One instance holds state across ParseXml and SaveChangesToXml. The target lists and the page
	/// map belong to the caller and are filled in place.
	/// </summary>
	public class VerificationXmlProcessor
	{
		/// <summary>
		/// Flag characters in a text value's flags attribute, one per symbol of the text. When
		/// parsing, every character other than the uncertain flag counts as certain.
		/// </summary>
		private const char CertainSymbolFlag = '0';
		private const char UncertainSymbolFlag = '1';

		private XDocument _verificationXml;
		private List<GroupVerificationSet> _groupSets;
		private List<CheckmarkGroupSet> _checkmarkGroupSets;
		private List<ContextVerificationSet> _contextSets;
		private Dictionary<string, PageInformation> _pageInformations;
		/// <summary>
		/// Filled by createCheckmarkGroup and createTextField during parsing, keyed by reference
		/// string. saveChangesToContextVerificationSet uses these maps to find the edited object
		/// for each XML object. Entries are only ever added, so a repeated reference string makes
		/// Dictionary.Add throw ArgumentException.
		/// </summary>
		private Dictionary<string, CheckmarkGroupObject> _checkmarkGroupReferenceStrings = new Dictionary<string, CheckmarkGroupObject>();
		private Dictionary<string, ContextVerificationObject> _fieldReferenceStrings = new Dictionary<string, ContextVerificationObject>();
		/// <summary>
		/// Set by ParseXml from the session attribute; it stays false until then.
		/// </summary>
		private bool _hideAreaWithoutVerificationData;

		#region Properties

		/// <summary>
		/// Must be non-null before GetBatchName, ParseXml or SaveChangesToXml, because each of them
		/// asserts it.
		/// </summary>
		public XDocument VerificationXml
		{
			get { return _verificationXml; }
			set { _verificationXml = value; }
		}

		public Dictionary<string, CheckmarkGroupObject> CheckmarkGroupReferenceStrings
		{
			get { return _checkmarkGroupReferenceStrings; }
		}

		public Dictionary<string, ContextVerificationObject> FieldReferenceStrings
		{
			get { return _fieldReferenceStrings; }
		}
		
		public bool HideAreaWithoutVerificationData
		{
			get { return _hideAreaWithoutVerificationData; }
		}

		#endregion

		/// <summary>
		/// Returns an empty string when the document has no session element in the verification
		/// task namespace. Otherwise it reads the batch-name attribute of the session's work-set
		/// child.
		/// </summary>
		public string GetBatchName()
		{
			Assertions.OperationValid(_verificationXml != null);

			XElement sessionElement = _verificationXml.Element(XElementExtensions.VerificationTaskNamespace + TaskXmlSchema.SessionNode);
			if (sessionElement == null)
				return string.Empty;

			XElement workSetElement = sessionElement.TaskChild(TaskXmlSchema.WorkSetNode);
			return workSetElement.SafeKeyValue(TaskXmlSchema.BatchNameKey);
		}

		/// <summary>
		/// Appends parsed sets to the caller's lists and writes page entries into the caller's map.
		/// The references are kept in fields so the private parse helpers can add to them.
		/// </summary>
		public void ParseXml(List<GroupVerificationSet> groupSets, List<CheckmarkGroupSet> checkmarkGroupSets, List<ContextVerificationSet> contextSets, Dictionary<string, PageInformation> pageInformations)
		{
			Assertions.OperationValid(_verificationXml != null);
			Assertions.ArgumentNotNull(groupSets != null);
			_groupSets = groupSets;
			Assertions.ArgumentNotNull(checkmarkGroupSets != null);
			_checkmarkGroupSets = checkmarkGroupSets;
			Assertions.ArgumentNotNull(contextSets != null);
			_contextSets = contextSets;
			Assertions.ArgumentNotNull(pageInformations != null);
			_pageInformations = pageInformations;

			XElement sessionElement = _verificationXml.Element(XElementExtensions.VerificationTaskNamespace + TaskXmlSchema.SessionNode);

			// True only for a case-insensitive match of bool.TrueString. "true" or "TRUE" turns
			// hiding on, while "yes", "1" or a missing attribute leaves it false.
			_hideAreaWithoutVerificationData = bool.TrueString.Equals(sessionElement.SafeKeyValue(TaskXmlSchema.HideAreaWithoutVerificationDataKey), StringComparison.OrdinalIgnoreCase);

			foreach (XElement workSetElement in sessionElement.SafeTaskChildren(TaskXmlSchema.WorkSetNode))
				parseWorkSet(workSetElement);
		}

		/// <summary>
		/// Group sets are looked up in the lists given here. Text fields and checkmark groups are
		/// found through the reference-string maps filled by ParseXml, so edits must be made on
		/// those same object instances.
		/// </summary>
		public void SaveChangesToXml(List<GroupVerificationSet> groupSets, List<CheckmarkGroupSet> checkmarkGroupSets, List<ContextVerificationSet> contextSets)
		{
			Assertions.OperationValid(_verificationXml != null);
			Assertions.ArgumentNotNull(groupSets != null);
			_groupSets = groupSets;
			Assertions.ArgumentNotNull(checkmarkGroupSets != null);
			_checkmarkGroupSets = checkmarkGroupSets;
			Assertions.ArgumentNotNull(contextSets != null);
			_contextSets = contextSets;

			XElement sessionElement = _verificationXml.Element(XElementExtensions.VerificationTaskNamespace + TaskXmlSchema.SessionNode);
			Assertions.OperationValid(sessionElement != null);

			foreach (XElement workSetElement in sessionElement.SafeTaskChildren(TaskXmlSchema.WorkSetNode))
				saveChangesToWorkSet(workSetElement);

			// Runs after every work set is updated, and the operator element is appended last.
			saveOperatorInformation(sessionElement);
		}

		/// <summary>
		/// Within a work set the order is group verification, then context verification, then page
		/// information from each document.
		/// </summary>
		private void parseWorkSet(XElement workSetElement)
		{
			//groupverification
			parseGroupVerification(workSetElement.TaskChild(TaskXmlSchema.GroupVerificationNode));

			//contextverification
			parseContextVerification(workSetElement.TaskChild(TaskXmlSchema.ContextVerificationNode));

			//documents
			foreach (XElement documentElement in workSetElement.SafeTaskChildren(TaskXmlSchema.DocumentNode))
				parseDocumentInformation(documentElement);
		}

		private void parseGroupVerification(XElement groupVerificationElement)
		{
			//sets
			foreach (XElement verificationGroupElement in groupVerificationElement.SafeTaskChildren(TaskXmlSchema.VerificationGroupNode))
				parseGroupVerificationSet(verificationGroupElement);
		}

		/// <summary>
		/// Keeps only objects whose state is None, so objects already handled earlier are not
		/// offered again. A set left with no symbols is not added.
		/// </summary>
		private void parseGroupVerificationSet(XElement setElement)
		{
			GroupVerificationSet set =
				new GroupVerificationSet(setElement.KeyValue(TaskXmlSchema.ReferenceStringKey),
					setElement.SafeKeyValue(TaskXmlSchema.DescriptionKey));

			//objects
			foreach (XElement objectElement in setElement.TaskChildren(TaskXmlSchema.VerificationObjectNode))
			{
				GroupVerificationObject symbolObject = createGroupVerificationObject(objectElement, set.OriginalSymbolValue);

				if (symbolObject != null && symbolObject.State == VerificationObjectState.None)
					set.Symbols.Add(symbolObject);
			}

			if (set.Symbols.Count > 0)
				_groupSets.Add(set);
		}

		/// <summary>
		/// Picks the context region that holds the symbol, or returns null when there are no
		/// regions or none matches. With a page id on the object, the first region on that page
		/// wins if its first rectangle contains both the top-left and bottom-right corners of the
		/// character rectangle. For example, a character rectangle of 12,5,4,6 needs (12,5) and
		/// (16,11) inside it. Without a page id, the first region is taken and its page id is
		/// adopted.
		/// </summary>
		private GroupVerificationObject createGroupVerificationObject(XElement objectElement, string initialValue)
		{
			string pageId = objectElement.KeyValue(TaskXmlSchema.PageIdKey);
			string characterRectangleString = objectElement.SafeKeyValue(TaskXmlSchema.CharacterRectangleKey);
			// A missing character rectangle becomes an empty Rect at the origin, so the
			// containment test then checks only the point (0,0).
			Rect symbolCharacterRectangle = !string.IsNullOrEmpty(characterRectangleString)
			                                	? Tools.ParseRectangle(characterRectangleString)
			                                	: new Rect();

			IEnumerable<XElement> regionElements = objectElement.TaskChildren(TaskXmlSchema.ContextRegionNode);
			if (regionElements == null)
				return null;

			XElement rectElement = null;
			foreach (XElement regionElement in regionElements)
			{
				if (pageId == null)
				{
					pageId = regionElement.KeyValue(TaskXmlSchema.PageIdKey);
					rectElement = regionElement;
					break;
				}

				if (pageId == regionElement.KeyValue(TaskXmlSchema.PageIdKey))
				{
					Rect regionRectangle = Tools.ParseRectangle(regionElement.DocumentChild(TaskXmlSchema.RectangleNode).Value);
					if (regionRectangle.Contains(new Point(symbolCharacterRectangle.Left,symbolCharacterRectangle.Top)) &&
					    regionRectangle.Contains(new Point(symbolCharacterRectangle.Right,symbolCharacterRectangle.Bottom)))
					{
						rectElement = regionElement;
						break;
					}
				}
			}

			if (rectElement == null)
				return null;
			
			XElement rectangleElement = rectElement.DocumentChild(TaskXmlSchema.RectangleNode);
			if (rectangleElement == null)
				return null;

			// The set's original symbol value is passed as the initial value. The rectangle passed
			// is the raw text of the chosen region's rectangle element.
			GroupVerificationObject obj = new GroupVerificationObject(objectElement.SafeKeyValue(TaskXmlSchema.FieldNameKey),
			                                 objectElement.KeyValue(TaskXmlSchema.ReferenceStringKey),
			                                 Tools.ConvertStringToState(objectElement.KeyValue(TaskXmlSchema.StateKey)),
			                                 initialValue,
			                                 objectElement.KeyValue(TaskXmlSchema.ValueKey),
			                                 pageId,
			                                 objectElement.SafeKeyValue(TaskXmlSchema.CharacterRectangleKey),
			                                 rectangleElement.Value);

			return obj;
		}

		private void parseContextVerification(XElement contextVerificationElement)
		{
			//sets
			foreach (XElement verificationGroupElement in contextVerificationElement.SafeTaskChildren(TaskXmlSchema.VerificationGroupNode))
				parseContextVerificationSet(verificationGroupElement);
		}

		/// <summary>
		/// Splits one context set into text fields and checkmark groups that share the set's
		/// description and mode. Each resulting set is added only if it keeps at least one object
		/// in state None. The mode is asserted not to be VerifyNever.
		/// </summary>
		private void parseContextVerificationSet(XElement setElement)
		{
			string description = setElement.SafeKeyValue(TaskXmlSchema.DescriptionKey);
			FieldVerificationMode verificationMode = Tools.ConvertStringToVerificationMode(setElement.KeyValue(TaskXmlSchema.VerificationModeKey));

			Assertions.OperationValid(verificationMode != FieldVerificationMode.VerifyNever);

			ContextVerificationSet contextVerificationSet = new ContextVerificationSet(description, verificationMode);
			CheckmarkGroupSet checkmarkSet = new CheckmarkGroupSet(description, verificationMode);


			//objects
			foreach (XElement objectElement in setElement.TaskChildren(TaskXmlSchema.VerificationObjectNode))
			{
				if (objectIsTextField(objectElement))
				{
					// createTextField registers the field before this state filter runs. Fields
					// whose state is not None are therefore still written back on save.
					ContextVerificationObject field = createTextField(objectElement);

					if (field != null && field.State == VerificationObjectState.None)
						contextVerificationSet.Fields.Add(field);
				}
				else
				{
					// As with text fields, the group is registered by reference string even when
					// this state filter drops it.
					CheckmarkGroupObject checkmarkGroup = createCheckmarkGroup(objectElement);

					if (checkmarkGroup != null && checkmarkGroup.State == VerificationObjectState.None)
						checkmarkSet.CheckmarkGroups.Add(checkmarkGroup);
				}
			}

			if (contextVerificationSet.Fields.Count > 0)
				_contextSets.Add(contextVerificationSet);

			if (checkmarkSet.CheckmarkGroups.Count > 0)
				_checkmarkGroupSets.Add(checkmarkSet);
		}

		/// <summary>
		/// An object counts as a text field when its field element has a text-value child. Every
		/// other object is treated as a checkmark group.
		/// </summary>
		private bool objectIsTextField(XElement objectElement)
		{
			XElement fieldElement = objectElement.TaskChild(TaskXmlSchema.FieldNode);
			XElement textValueElement = fieldElement.DocumentChild(TaskXmlSchema.TextValueNode);

			return textValueElement != null;
		}

		/// <summary>
		/// Returns null, without registering, when the object has no context rectangles.
		/// Uncertainty flags and block rectangles are filled only after that check, and
		/// registration comes last.
		/// </summary>
		private ContextVerificationObject createTextField(XElement objectElement)
		{
			XElement fieldElement = objectElement.TaskChild(TaskXmlSchema.FieldNode);
			XElement textValueElement = fieldElement.DocumentChild(TaskXmlSchema.TextValueNode);
			string text = textValueElement.KeyValue(TaskXmlSchema.TextKey);

			// The error flag depends only on an errors element being present. The message comes
			// only from an error of the double-verification type, so the flag can be true while
			// the message is empty.
			bool isDoubleVerificationError = objectElement.TaskChild(TaskXmlSchema.ErrorsNode) != null;
			string doubleVerificationErrorMessage = getDoubleVerificationErrorMessage(objectElement);

			ContextVerificationObject field = new ContextVerificationObject(
				objectElement.SafeKeyValue(TaskXmlSchema.FieldNameKey),
				objectElement.KeyValue(TaskXmlSchema.ReferenceStringKey),
				Tools.ConvertStringToState(objectElement.KeyValue(TaskXmlSchema.StateKey)),
				text,
				isDoubleVerificationError,
				doubleVerificationErrorMessage);

			field.ContextRects.AddRange(getContextRectangles(objectElement));
			if (field.ContextRects.Count == 0)
				return null;

			fillSymbolUncertainties(field, textValueElement.KeyValue(TaskXmlSchema.FlagsKey));
			fillBlockRectangles(field, textValueElement);

			_fieldReferenceStrings.Add(field.ReferenceString, field);
			return field;
		}

		/// <summary>
		/// Returns the message of the first error whose type matches the double-verification value,
		/// compared ignoring case. Returns an empty string when no error matches.
		/// </summary>
		private string getDoubleVerificationErrorMessage(XElement objectElement)
		{
			XElement validationElement = objectElement.TaskChild(TaskXmlSchema.ErrorsNode);
			foreach (XElement errorElement in validationElement.SafeDocumentChildren(TaskXmlSchema.ErrorNode))
			{
				string errorType = errorElement.SafeKeyValue(TaskXmlSchema.TypeKey);
				if (errorType.NoCaseEquals(TaskXmlSchema.DoubleVerificationErrorValue))
					return errorElement.SafeKeyValue(TaskXmlSchema.MessageKey);
			}

			return string.Empty;
		}

		/// <summary>
		/// Produces one ObjectRectangle per region that has at least one rectangle; regions without
		/// rectangles are skipped. For example, 10,10,5,5 and 20,8,5,5 give left 10, top 8, right
		/// 25 and bottom 15, which is the rectangle 10,8,15,7.
		/// </summary>
		private IEnumerable<ObjectRectangle> getContextRectangles(XElement objectElement)
		{
			List<ObjectRectangle> rects = new List<ObjectRectangle>();
			foreach (XElement regionElement in objectElement.SafeTaskChildren(TaskXmlSchema.ContextRegionNode))
			{
				string pageId = regionElement.KeyValue(TaskXmlSchema.PageIdKey);

				List<Rect> rectangles = new List<Rect>();
				foreach (XElement rectangleElement in
					regionElement.SafeDocumentChildren(TaskXmlSchema.RectangleNode))
				{
					rectangles.Add(Tools.ParseRectangle(rectangleElement.Value));
				}

				// merge region rectangles into one bounding rectangle
				if (rectangles.Count > 0)
				{
					Rect symbolsRectangle = rectangles[0];
					for (int i = 1; i < rectangles.Count; i++)
					{
						symbolsRectangle = new Rect(
							new Point(Math.Min(symbolsRectangle.Left, rectangles[i].Left), Math.Min(symbolsRectangle.Top, rectangles[i].Top)),
							new Point(Math.Max(symbolsRectangle.Right, rectangles[i].Right), Math.Max(symbolsRectangle.Bottom, rectangles[i].Bottom)));
					}
					rects.Add(new ObjectRectangle(pageId, symbolsRectangle));
				}
			}
			return rects;
		}


		/// <summary>
		/// Maps each flag character, in order, to a symbol property and counts the uncertain ones.
		/// "0110" yields None, Uncertain, Uncertain, None with a count of 2, and a character such
		/// as 'x' counts as certain.
		/// </summary>
		private void fillSymbolUncertainties(ContextVerificationObject field, string flagsString)
		{
			List<SymbolProperties> symbolFlags = new List<SymbolProperties>();

			int uncertainCount = 0;
			foreach (char flagChar in flagsString)
			{
				if (flagChar == UncertainSymbolFlag)
				{
					symbolFlags.Add(SymbolProperties.Uncertain);
					++uncertainCount;
				}
				else
					symbolFlags.Add(SymbolProperties.None);
			}

			field.SymbolFlags = symbolFlags;
			field.InitialUncertainCharacterCount = uncertainCount;
		}

		/// <summary>
		/// Collects block rectangles only from elements with a non-empty page id. It then pads
		/// ParagraphRects with context rectangles of the same index until the lists are equally
		/// long. With one block rectangle and three context rectangles, context rectangles 1 and 2
		/// are appended.
		/// </summary>
		private void fillBlockRectangles(ContextVerificationObject field, XElement valueElement)
		{
			foreach (XElement blockRectangleElement in valueElement.SafeDocumentChildren(TaskXmlSchema.BlockRectangleNode))
			{
				string blockRectangleRegion = blockRectangleElement.SafeKeyValue(TaskXmlSchema.PageIdKey);
				if (!string.IsNullOrEmpty(blockRectangleRegion))
				{
					foreach (XElement rectElement in blockRectangleElement.SafeDocumentChildren(TaskXmlSchema.RectangleNode))
						field.ParagraphRects.Add(new ObjectRectangle(blockRectangleRegion, Tools.ParseRectangle(rectElement.Value)));
				}
			}

			if (field.ParagraphRects.Count < field.ContextRects.Count)
			{
				for (int i = field.ParagraphRects.Count; i < field.ContextRects.Count; ++i)
					field.ParagraphRects.Add(field.ContextRects[i]);
			}
		}

		/// <summary>
		/// The selection bounds default to the text "1" when absent. The group is registered only
		/// after it has passed both the rectangle check and the checkmark check.
		/// </summary>
		private CheckmarkGroupObject createCheckmarkGroup(XElement objectElement)
		{
			XElement fieldElement = objectElement.TaskChild(TaskXmlSchema.FieldNode);
			XElement choiceValueElement = fieldElement.DocumentChild(TaskXmlSchema.ChoiceValueNode);

			string groupReferenceString = objectElement.KeyValue(TaskXmlSchema.ReferenceStringKey);

			bool isDoubleVerificationError = objectElement.TaskChild(TaskXmlSchema.ErrorsNode) != null;
			string doubleVerificationErrorMessage = getDoubleVerificationErrorMessage(objectElement);

			string minSelectedCountText = choiceValueElement.SafeKeyValue(TaskXmlSchema.MinSelectedCountKey);
			if (string.IsNullOrEmpty(minSelectedCountText))
				minSelectedCountText = "1";
			
			string maxSelectedCountText = choiceValueElement.SafeKeyValue(TaskXmlSchema.MaxSelectedCountKey);
			if (string.IsNullOrEmpty(maxSelectedCountText))
				maxSelectedCountText = "1";

			// reject group if it hasn't got any context rectangles
			List<ObjectRectangle> contextRectangles = new List<ObjectRectangle>(getContextRectangles(objectElement));
			if (contextRectangles.Count == 0)
				return null;
			
			// reject group if it hasn't got any checkmarks
			CheckmarkObject[] checkmarksArray = createCheckmarks(fieldElement.DocumentChild(TaskXmlSchema.ChildrenNode), groupReferenceString);
			if (checkmarksArray.Length == 0)
				return null;

			CheckmarkGroupObject checkmarkGroup =
				new CheckmarkGroupObject(objectElement.SafeKeyValue(TaskXmlSchema.FieldNameKey),
				                         groupReferenceString, 
				                         Tools.ConvertStringToState(objectElement.KeyValue(TaskXmlSchema.StateKey)),
				                         checkmarksArray,
				                         contextRectangles.ToArray(),
				                         minSelectedCountText, maxSelectedCountText,
				                         isDoubleVerificationError, doubleVerificationErrorMessage);

			_checkmarkGroupReferenceStrings.Add(groupReferenceString, checkmarkGroup);
			return checkmarkGroup;
		}

		/// <summary>
		/// Skips child fields that lack a regions element, a region or a rectangle.
		/// saveChangesToCheckmarkGroup repeats exactly these skips to keep its index aligned with
		/// this array. Each checkmark id is the group reference string, the separator and the
		/// child's id.
		/// </summary>
		private CheckmarkObject[] createCheckmarks(XElement childrenElement, string groupReferenceString)
		{
			List<CheckmarkObject> checkmarks = new List<CheckmarkObject>();

			foreach (XElement checkmarkElement in childrenElement.SafeDocumentChildren(TaskXmlSchema.FieldNode))
			{
				string checkmarkId = checkmarkElement.KeyValue(TaskXmlSchema.IdKey);
				string checkmarkName = checkmarkElement.SafeKeyValue(TaskXmlSchema.NameKey);

				XElement regionsElement = checkmarkElement.DocumentChild(TaskXmlSchema.RegionsNode);
				if (regionsElement == null)
					continue;

				XElement regionElement = regionsElement.DocumentChild(TaskXmlSchema.RegionNode);
				if (regionElement == null)
					continue;

				string pageId = regionElement.KeyValue(TaskXmlSchema.PageIdKey);

				XElement rectElement = regionElement.DocumentChild(TaskXmlSchema.RectangleNode);
						if (rectElement == null)
							continue;

				XElement booleanValueElement = checkmarkElement.DocumentChild(TaskXmlSchema.BooleanValueNode);
				// bool.Parse accepts only "true" or "false", in any letter case, and throws on
				// anything else. The value passed as isOriginallyChecked is the inverse of the
				// need-verification attribute.
				bool isChecked = bool.Parse(booleanValueElement.KeyValue(TaskXmlSchema.ValueKey));
				bool isOriginallyChecked =
					!bool.Parse(booleanValueElement.KeyValue(TaskXmlSchema.NeedVerificationKey));

				CheckmarkObject checkmark = new CheckmarkObject(
					checkmarkName,
					isChecked,
					pageId,
					Tools.ParseRectangle(rectElement.Value),
					groupReferenceString + TaskXmlSchema.IdPartsSeparator + checkmarkId,
					isOriginallyChecked);
				checkmarks.Add(checkmark);
			}

			return checkmarks.ToArray();
		}
		
		/// <summary>
		/// Stores each page under its page id. The indexer overwrites, so a page id that appears
		/// again keeps the last document's details.
		/// </summary>
		private void parseDocumentInformation(XElement documentElement)
		{
			string documentId = documentElement.KeyValue(TaskXmlSchema.IdKey);
			string title = documentElement.SafeKeyValue(TaskXmlSchema.TitleKey);

			foreach (XElement pageElement in documentElement.TaskChildren(TaskXmlSchema.PageNode))
			{
				string pageId = pageElement.KeyValue(TaskXmlSchema.IdKey);
				string pageVersion = pageElement.KeyValue(TaskXmlSchema.PageVersionKey);
				string hasColorImage = pageElement.KeyValue(TaskXmlSchema.HasColorImageKey);
				_pageInformations[pageId] = new PageInformation(pageId, pageVersion, bool.Parse(hasColorImage),
																documentId, title);
			}
		}

		/// <summary>
		/// Follows the same order as parseWorkSet, without documents: group sets first, then
		/// context sets.
		/// </summary>
		private void saveChangesToWorkSet(XElement workSetElement)
		{
			//groupVerification
			XElement groupVerificationElement = workSetElement.TaskChild(TaskXmlSchema.GroupVerificationNode);
			foreach (XElement verificationGroupElement in groupVerificationElement.SafeTaskChildren(TaskXmlSchema.VerificationGroupNode))
				saveChangesToGroupVerificationSet(verificationGroupElement);

			//contextVerification
			XElement contextVerificationElement = workSetElement.TaskChild(TaskXmlSchema.ContextVerificationNode);
			foreach (XElement verificationGroupElement in contextVerificationElement.SafeTaskChildren(TaskXmlSchema.VerificationGroupNode))
				saveChangesToContextVerificationSet(verificationGroupElement);
		}

		/// <summary>
		/// Skips sets that were not loaded. For each matching object it writes the state, and
		/// writes the value attribute only when the state is Corrected.
		/// </summary>
		private void saveChangesToGroupVerificationSet(XElement groupSetElement)
		{
			GroupVerificationSet groupSet = findGroupSet(groupSetElement.KeyValue(TaskXmlSchema.ReferenceStringKey));
			if (groupSet == null)
				return;

			foreach (XElement groupObjectElement in groupSetElement.TaskChildren(TaskXmlSchema.VerificationObjectNode))
			{
				GroupVerificationObject groupObject = findGroupObject(groupObjectElement.KeyValue(TaskXmlSchema.ReferenceStringKey), groupSet);
				if (groupObject != null)
				{
					groupObjectElement.SetAttributeValue(TaskXmlSchema.StateKey, Tools.ConvertStateToString(groupObject.State));
					if (groupObject.State == VerificationObjectState.Corrected)
						groupObjectElement.SetAttributeValue(TaskXmlSchema.ValueKey, groupObject.CorrectedSymbolValue);
				}
			}
		}

		/// <summary>
		/// Compares the set element's reference string with OriginalSymbolValue, ignoring case.
		/// Returns the first match, or null.
		/// </summary>
		private GroupVerificationSet findGroupSet(string initialValue)
		{
			foreach (GroupVerificationSet groupSet in _groupSets)
				if (initialValue.NoCaseEquals(groupSet.OriginalSymbolValue))
					return groupSet;

			return null;
		}

		private GroupVerificationObject findGroupObject(string referenceString, GroupVerificationSet groupSet)
		{
			foreach (GroupVerificationObject groupObject in groupSet.Symbols)
				if (referenceString.NoCaseEquals(groupObject.ReferenceString))
					return groupObject;

			return null;
		}

		/// <summary>
		/// Each reference string is checked against both maps. Objects that were never registered,
		/// such as those rejected for lacking rectangles, are left untouched in the XML.
		/// </summary>
		private void saveChangesToContextVerificationSet(XElement contextSetElement)
		{
			foreach (XElement contextObjectElement in contextSetElement.TaskChildren(TaskXmlSchema.VerificationObjectNode))
			{
				string contextObjectReferenceString = contextObjectElement.KeyValue(TaskXmlSchema.ReferenceStringKey);

				CheckmarkGroupObject checkmarkGroup;
				if (_checkmarkGroupReferenceStrings.TryGetValue(contextObjectReferenceString, out checkmarkGroup))
					saveChangesToCheckmarkGroup(checkmarkGroup, contextObjectElement);

				ContextVerificationObject textField;
				if (_fieldReferenceStrings.TryGetValue(contextObjectReferenceString, out textField))
					saveChangesToField(textField, contextObjectElement);
			}
		}

		/// <summary>
		/// Writes the group state, then each checkmark's checked value in lowercase. Verification
		/// flags on the choice value and on each checkmark change only for the Confirmed state.
		/// </summary>
		private void saveChangesToCheckmarkGroup(CheckmarkGroupObject checkmarkGroup, XElement objectElement)
		{
			objectElement.SetAttributeValue(TaskXmlSchema.StateKey, Tools.ConvertStateToString(checkmarkGroup.State));

			XElement fieldElement = objectElement.TaskChild(TaskXmlSchema.FieldNode);

			XElement choiceValueElement = fieldElement.DocumentChild(TaskXmlSchema.ChoiceValueNode);
			setVerificationFlagsForValue(choiceValueElement, checkmarkGroup.State);

			XElement checkmarksElement = fieldElement.DocumentChild(TaskXmlSchema.ChildrenNode);
			// Counts only checkmark elements that pass the same skips as createCheckmarks. The
			// counter therefore indexes the checkmarks in the order they were created.
			int currentCheckmark = 0;
			foreach (XElement checkmarkElement in checkmarksElement.SafeDocumentChildren(TaskXmlSchema.FieldNode))
			{
				XElement regionsElement = checkmarkElement.DocumentChild(TaskXmlSchema.RegionsNode);
				if (regionsElement == null)
					continue;

				XElement regionElement = regionsElement.DocumentChild(TaskXmlSchema.RegionNode);
				if (regionElement == null)
					continue;

				XElement rectElement = regionElement.DocumentChild(TaskXmlSchema.RectangleNode);
						if (rectElement == null)
							continue;

				CheckmarkObject checkmark = checkmarkGroup.Checkmarks[currentCheckmark];
				XElement booleanValueElement = checkmarkElement.DocumentChild(TaskXmlSchema.BooleanValueNode);
				booleanValueElement.SetAttributeValue(TaskXmlSchema.ValueKey, checkmark.IsChecked.ToString().ToLower());
				setVerificationFlagsForValue(booleanValueElement, checkmarkGroup.State);
				++currentCheckmark;
			}
		}

		/// <summary>
		/// Only the Confirmed state writes anything: is-verified becomes "true" and
		/// need-verification becomes "false". Other states leave both attributes as they were.
		/// </summary>
		private void setVerificationFlagsForValue(XElement valueElement, VerificationObjectState objectState)
		{
			if (objectState == VerificationObjectState.Confirmed)
			{
				valueElement.SetAttributeValue(TaskXmlSchema.IsVerifiedKey, bool.TrueString.ToLower());
				valueElement.SetAttributeValue(TaskXmlSchema.NeedVerificationKey, bool.FalseString.ToLower());
			}

		}

		private void saveChangesToField(ContextVerificationObject field, XElement objectElement)
		{
			objectElement.SetAttributeValue(TaskXmlSchema.StateKey, Tools.ConvertStateToString(field.State));

			XElement fieldElement = objectElement.TaskChild(TaskXmlSchema.FieldNode);
			XElement textValueElement = fieldElement.DocumentChild(TaskXmlSchema.TextValueNode);

			// Confirmed fields have every flag reset to certain. Any other state keeps the
			// per-symbol flags held by the field.
			if (field.State == VerificationObjectState.Confirmed)
				saveChangesToConfirmedField(textValueElement, field.Text);
			else
				saveChangesToUnconfirmedField(textValueElement, field);
		}

		/// <summary>
		/// Writes one certain flag per character: "abc" gives "000", and empty text gives an empty
		/// attribute.
		/// </summary>
		private void saveChangesToConfirmedField(XElement valueElement, string text)
		{
			setVerificationFlagsForValue(valueElement, VerificationObjectState.Confirmed);
			valueElement.SetAttributeValue(TaskXmlSchema.TextKey, text);
			valueElement.SetAttributeValue(TaskXmlSchema.FlagsKey, text.Length == 0 ? string.Empty : new string(CertainSymbolFlag, text.Length));
		}

		/// <summary>
		/// Rebuilds the flags string from SymbolFlags, one character per entry, and an empty list
		/// writes an empty attribute. Unlike the confirmed path, this leaves the verification flags
		/// untouched.
		/// </summary>
		private void saveChangesToUnconfirmedField(XElement valueElement, ContextVerificationObject field)
		{
			valueElement.SetAttributeValue(TaskXmlSchema.TextKey, field.Text);

			string flags = string.Empty;
			if (field.SymbolFlags.Count > 0)
			{
				StringBuilder flagsString = new StringBuilder(field.SymbolFlags.Count);
				foreach (SymbolProperties symbolFlag in field.SymbolFlags)
					flagsString.Append(symbolFlag == SymbolProperties.Uncertain ? UncertainSymbolFlag : CertainSymbolFlag);

				flags = flagsString.ToString();
			}
			valueElement.SetAttributeValue(TaskXmlSchema.FlagsKey, flags);
		}

		/// <summary>
		/// Replaces any existing operator element with a new one appended at the end of the session
		/// element. It is filled from the current task's user, role, session, task and machine. It
		/// is stamped with the local date and time, passed to the format as year, month, day, hour,
		/// minute and second.
		/// </summary>
		private void saveOperatorInformation(XElement rootElement)
		{
			XElement operatorElement = rootElement.TaskChild(TaskXmlSchema.OperatorNode);
			if (operatorElement != null)
				operatorElement.Remove();

			operatorElement = new XElement(XElementExtensions.VerificationTaskNamespace + TaskXmlSchema.OperatorNode);
			operatorElement.SetAttributeValue(TaskXmlSchema.UserIdKey, App.CurrentTask.TaskInformation.UserId.ToString());
			operatorElement.SetAttributeValue(TaskXmlSchema.UserNameKey, App.CurrentTask.TaskInformation.FullUserName);
			operatorElement.SetAttributeValue(TaskXmlSchema.RoleIdKey, App.CurrentTask.TaskInformation.UserRole.ToString());
			operatorElement.SetAttributeValue(TaskXmlSchema.SessionIdKey, App.CurrentTask.TaskInformation.SessionId.ToString());
			operatorElement.SetAttributeValue(TaskXmlSchema.TaskIdKey, App.CurrentTask.TaskInformation.TaskId.ToString());
			operatorElement.SetAttributeValue(TaskXmlSchema.WorkstationKey, App.CurrentTask.TaskInformation.MachineName);
			operatorElement.SetAttributeValue(TaskXmlSchema.DateTimeKey,
				string.Format(TaskXmlSchema.DateTimeFormat,
					DateTime.Now.Year,
					DateTime.Now.Month,
					DateTime.Now.Day,
					DateTime.Now.Hour,
					DateTime.Now.Minute,
					DateTime.Now.Second));

			rootElement.Add(operatorElement);
		}
	}
}
