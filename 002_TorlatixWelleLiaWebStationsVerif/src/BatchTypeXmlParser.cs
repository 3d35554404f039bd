/*
 * Turns a batch type XML document into a BatchTypeProperties object. Parse finds the root batch
 * type element and its routing schema and image processing options children. It then hands
 * sub-elements to private helpers, which map schema strings to enums, fill lookup dictionaries, OR
 * preprocessing flags together and build the stage tree recursively. No helper writes to the two
 * fields, which the constructor sets, so Parse can be called more than once on one instance and
 * yields a new result each time.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
	using System.Xml.Linq;
	using System.Collections;
	using System.Collections.Generic;

	using Torlatix.WelleLia.WebStations.Verification.Extensions;

	/// <summary>
	/// Class that parses Xml get by GetBatchTypeXml.
	/// </summary>
	public class BatchTypeXmlParser
	{
		#region Fields

		/// <summary>
		/// Passed unchanged into the result; the batch type id is never read from the XML itself.
		/// </summary>
		private int _batchTypeId;
		private XDocument _batchTypeXml;

		#endregion

		#region Constructors

		/// <summary>
		/// Initializes a new instance of the <see cref="BatchTypeXmlParser"/> class.
		/// </summary>
		/// <param name="batchTypeXml">The batchTypeName XML.</param>
		/// <param name="batchTypeId">The batchTypeName identifier.</param>
		public BatchTypeXmlParser(XDocument batchTypeXml, int batchTypeId)
		{
			// Only the XML is asserted; any integer is accepted as the batch type id.
			Tools.ArgumentAssert(batchTypeXml != null);
			_batchTypeId = batchTypeId;
			_batchTypeXml = batchTypeXml;
		}

		#endregion

		#region Member functions

		/// <summary>
		/// Parses the current batch type XML.
		/// </summary>
		/// <returns>The batch type properties.</returns>
		public BatchTypeProperties Parse()
		{
			// Every later lookup starts from this root, found by combining the batch type
			// namespace with the BatchTypeNode name.
			XElement rootElement = _batchTypeXml.Element(XElementExtensions.BatchTypeNamespace + Resources.DocumentXmlSchema.BatchTypeNode);
			XElement routingSchemaElement = XElementExtensions.BatchTypeChild(rootElement, Resources.DocumentXmlSchema.RoutingSchemaNode);
			XElement imageProcessingOptionsElement = XElementExtensions.BatchTypeChild(rootElement, Resources.DocumentXmlSchema.ImageProcessingOptionsNode);

			// Stages come from the Stage elements under the routing schema's Stages container, in
			// document order, and each one is built together with its nested stages.
			ProcessingStage[] stages = createStages(XElementExtensions.SafeBatchTypeChildren(XElementExtensions.BatchTypeChild(routingSchemaElement, Resources.DocumentXmlSchema.StagesNode), Resources.DocumentXmlSchema.StageNode));
			// Registration properties and selected definitions follow the same two-step pattern:
			// first the container child of the root, then its repeated children.
			Dictionary<string, bool> requiredProperties = getRegistrationProperties(XElementExtensions.SafeBatchTypeChildren(XElementExtensions.BatchTypeChild(rootElement, Resources.DocumentXmlSchema.RegistrationPropertiesNode), Resources.DocumentXmlSchema.PropertyNode));
			Dictionary<int, string> selectedDefinitions = getSelectedDefinitions(XElementExtensions.SafeBatchTypeChildren(XElementExtensions.BatchTypeChild(rootElement, Resources.DocumentXmlSchema.SelectedDefinitionsNode), Resources.DocumentXmlSchema.DefinitionNode));

			// The constructor arguments are positional: id, name, default priority, stages,
			// registration properties, definitions, rotation, preprocessing flags,
			// delete-immediately flag and delete delay. Swapping two of the same type would
			// compile but mix up the values.
			return new BatchTypeProperties(_batchTypeId, XElementExtensions.KeyValue(rootElement, Resources.DocumentXmlSchema.NameKey), getDefaultPriority(rootElement), stages, requiredProperties, selectedDefinitions, getRotation(XElementExtensions.SafeKeyValue(imageProcessingOptionsElement, Resources.DocumentXmlSchema.RotateKey)), getImagePreprocessing(imageProcessingOptionsElement), XElementExtensions.KeyBoolValue(routingSchemaElement, Resources.DocumentXmlSchema.DeleteExportedDocumentsImmediatelyKey), XElementExtensions.SafeKeyIntValue(routingSchemaElement, Resources.DocumentXmlSchema.DeleteExportedDocumentsDelayKey));
		}

		private TaskPriority getDefaultPriority(XElement rootElement)
		{
			string defaultPriorityString = XElementExtensions.SafeKeyValue(rootElement, Resources.DocumentXmlSchema.DefaultPriorityKey);
			// The five known priority strings are tried in turn. Any string matching none of them
			// falls through to Normal, the same result as an explicit Normal value.
			if (Tools.AreNoCaseEqual(defaultPriorityString, Resources.DocumentXmlSchema.LowestValue))
			{
				return TaskPriority.Lowest;
			}
			else if (Tools.AreNoCaseEqual(defaultPriorityString, Resources.DocumentXmlSchema.LowValue))
			{
				return TaskPriority.Low;
			}
			else if (Tools.AreNoCaseEqual(defaultPriorityString, Resources.DocumentXmlSchema.NormalValue))
			{
				return TaskPriority.Normal;
			}
			else if (Tools.AreNoCaseEqual(defaultPriorityString, Resources.DocumentXmlSchema.HighValue))
			{
				return TaskPriority.High;
			}
			else if (Tools.AreNoCaseEqual(defaultPriorityString, Resources.DocumentXmlSchema.HighestValue))
			{
				return TaskPriority.Highest;
			}
			else
			{
				return TaskPriority.Normal;
			}
		}

		private Dictionary<int, string> getSelectedDefinitions(IEnumerable<XElement> definitionElements)
		{
			// Writing through the indexer means a repeated id overwrites the earlier name instead
			// of throwing, so the last definition with that id wins.
			Dictionary<int, string> selectedDefinitions = new Dictionary<int, string>();
			foreach (XElement definitionElement in definitionElements)
			{
				selectedDefinitions[XElementExtensions.KeyIntValue(definitionElement, Resources.DocumentXmlSchema.IdKey)] = XElementExtensions.KeyValue(definitionElement, Resources.DocumentXmlSchema.NameKey);
			}

			return selectedDefinitions;
		}

		private Dictionary<string, bool> getRegistrationProperties(IEnumerable<XElement> propertyElements)
		{
			Dictionary<string, bool> registrationProperties = new Dictionary<string, bool>();
			foreach (XElement propertyElement in propertyElements)
			{
				// Keyed by property name and holding its IsRequired flag; if a name repeats, the
				// flag of the last element is kept.
				registrationProperties[XElementExtensions.KeyValue(propertyElement, Resources.DocumentXmlSchema.NameKey)] = XElementExtensions.KeyBoolValue(propertyElement, Resources.DocumentXmlSchema.IsRequiredKey);
			}

			return registrationProperties;
		}

		/// <summary>
		/// Maps the rotate option to a PageRotation. Any string other than the three angle values
		/// gives None rather than an error.
		/// </summary>
		private PageRotation getRotation(string rotationString)
		{
			if (Tools.AreNoCaseEqual(rotationString, Resources.DocumentXmlSchema.Degree90Value))
			{
				return PageRotation.Degree90;
			}
			else if (Tools.AreNoCaseEqual(rotationString, Resources.DocumentXmlSchema.Degree180Value))
			{
				return PageRotation.Degree180;
			}
			else if (Tools.AreNoCaseEqual(rotationString, Resources.DocumentXmlSchema.Degree270Value))
			{
				return PageRotation.Degree270;
			}
			else
			{
				return PageRotation.None;
			}
		}

		private ImagePreprocessingSettings getImagePreprocessing(XElement element)
		{
			// Starts from None and ORs in one flag per option. For example, if only Mirror and
			// Invert report true, the result is Mirroring | Invert.
			ImagePreprocessingSettings settings = ImagePreprocessingSettings.None;
			// The three skew-correction options pass true as their default value; the other five
			// pass false.
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.CorrectSkewByBlackSquaresKey, true, ImagePreprocessingSettings.CorrectSkewUsingBlackSquares);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.MirrorKey, false, ImagePreprocessingSettings.Mirroring);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.StoreOnlyBWKey, false, ImagePreprocessingSettings.StoreBlackAndWhiteImagesOnly);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.InvertKey, false, ImagePreprocessingSettings.Invert);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.RemoveGarbageKey, false, ImagePreprocessingSettings.RemoveGarbage);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.CorrectSkewByBlackSeparatorsKey, true, ImagePreprocessingSettings.CorrectSkewUsingBlackSeparators);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.CorrectSkewByTextKey, true, ImagePreprocessingSettings.CorrectSkewUsingText);
			settings |= checkPreprocessingSetting(element, Resources.DocumentXmlSchema.TreatImageAsPhotoKey, false, ImagePreprocessingSettings.TreatImagesAsPhotos);
			return settings;
		}

		private ImagePreprocessingSettings checkPreprocessingSetting(XElement element, string key, bool defaultValue, ImagePreprocessingSettings trueValue)
		{
			// Turns one boolean option into either its flag or None, and None leaves the
			// accumulated value unchanged when ORed in.
			if (XElementExtensions.SafeKeyBoolValue(element, key, defaultValue))
			{
				return trueValue;
			}
			else
			{
				return ImagePreprocessingSettings.None;
			}
		}

		private ProcessingStage[] createStages(IEnumerable<XElement> stageElements)
		{
			// createStages and createStage call each other, so the recursion goes as deep as Stage
			// elements are nested in the XML.
			List<ProcessingStage> stageList = new List<ProcessingStage>();
			foreach (XElement stageElement in stageElements)
			{
				stageList.Add(createStage(stageElement));
			}

			return stageList.ToArray();
		}

		private ProcessingStage createStage(XElement stageElement)
		{
			// A null element yields a null stage; this is how a stage with no pre-process or
			// post-process child gets null in those slots.
			if (stageElement == null)
			{
				return null;
			}

			ProcessingStage[] children = createStages(XElementExtensions.SafeBatchTypeChildren(XElementExtensions.BatchTypeChild(stageElement, Resources.DocumentXmlSchema.ChildrenNode), Resources.DocumentXmlSchema.StageNode));
			// Builds the nested children first, then the optional pre- and post-process stages,
			// then the edge destinations. IsEnabled and IsHidden pass true and false as their
			// defaults.
			return new ProcessingStage(children, createStage(XElementExtensions.BatchTypeChild(stageElement, Resources.DocumentXmlSchema.PreProcessStageNode)), createStage(XElementExtensions.BatchTypeChild(stageElement, Resources.DocumentXmlSchema.PostProcessStageNode)), createEdges(XElementExtensions.SafeBatchTypeChildren(XElementExtensions.BatchTypeChild(stageElement, Resources.DocumentXmlSchema.EdgesNode), Resources.DocumentXmlSchema.EdgeNode)), XElementExtensions.KeyIntValue(stageElement, Resources.DocumentXmlSchema.IdKey), getStageType(XElementExtensions.KeyValue(stageElement, Resources.DocumentXmlSchema.TypeKey)), XElementExtensions.SafeKeyBoolValue(stageElement, Resources.DocumentXmlSchema.IsEnabledKey, true), XElementExtensions.SafeKeyBoolValue(stageElement, Resources.DocumentXmlSchema.IsHiddenKey, false));
		}

		private ProcessingStageType getStageType(string typeString)
		{
			// Each schema type string maps to one ProcessingStageType, and several pairs differ in
			// name: the batch assembling value gives DocumentAssembly and the batch validation
			// value gives BatchIntegrity.
			if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ImportValue))
			{
				return ProcessingStageType.Import;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.RescanValue))
			{
				return ProcessingStageType.Rescanning;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.RecognitionValue))
			{
				return ProcessingStageType.Recognition;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.UnattendedValue))
			{
				return ProcessingStageType.Unattended;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ScriptValue))
			{
				return ProcessingStageType.Script;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.BatchAssemblingValue))
			{
				return ProcessingStageType.DocumentAssembly;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.PrepareDataVerificationValue))
			{
				return ProcessingStageType.DataVerificationPreProcessing;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.DataVerificationValue))
			{
				return ProcessingStageType.DataVerification;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.CommitDataVerificaionValue))
			{
				return ProcessingStageType.DataVerificationPostProcessing;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.PrepareVerificationValue))
			{
				return ProcessingStageType.VerificationPreProcessing;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.VerificationValue))
			{
				return ProcessingStageType.Verification;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.CommitVerificaionValue))
			{
				return ProcessingStageType.VerificationPostProcessing;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.DoubleVerificationMergeValue))
			{
				return ProcessingStageType.DoubleVerificationMerge;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.BatchValidationValue))
			{
				return ProcessingStageType.BatchIntegrity;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ExportConfirmationValue))
			{
				return ProcessingStageType.ExportConfirmation;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.PrepareExportValue))
			{
				return ProcessingStageType.ExportPreProcessing;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ExportValue))
			{
				return ProcessingStageType.Export;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ProcessedValue))
			{
				return ProcessingStageType.Processed;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.ExceptionsValue))
			{
				return ProcessingStageType.Exceptions;
			}
			else if (Tools.AreNoCaseEqual(typeString, Resources.DocumentXmlSchema.UserDefinedValue))
			{
				return ProcessingStageType.UserDefined;
			}

			// Reached only when no known type string matched. The assert is called with false, and
			// Invalid is returned if control comes back from it.
			Tools.ArgumentAssert(false);
			return ProcessingStageType.Invalid;
		}

		private int[] createEdges(IEnumerable<XElement> edges)
		{
			// Collects the Destination id of each edge in document order. Duplicates are kept, and
			// an empty edge list gives an empty array.
			List<int> destinationList = new List<int>();
			foreach (XElement edge in edges)
			{
				destinationList.Add(XElementExtensions.KeyIntValue(edge, Resources.DocumentXmlSchema.DestinationKey));
			}

			return destinationList.ToArray();
		}

		#endregion
	}
}
