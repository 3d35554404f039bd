/*
 * Turns a batch-type XML document into a BatchTypeProperties object. Parse starts at the root
 * batch-type element and reads its routing-schema and image-processing-options children. It builds
 * the stage tree through the mutually recursive createStages and createStage, gathers registration
 * properties and selected definitions into dictionaries, and maps setting strings onto enums and
 * flags. The parser keeps only the document and the id given to its constructor, so each Parse
 * call builds new dictionaries and stages. Unknown priority and rotation strings fall back to
 * defaults, while an unknown stage type is passed to Assertions.ArgumentValid(false).
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Parses BatchTypeXml to <see cref="BatchTypeProperties"/>.
	/// </summary>
	public class BatchTypeXmlParser
	{
		/// <summary>
		/// Not read from the XML; passed through unchanged as the result's Id.
		/// </summary>
		private int _batchTypeId;
		private XDocument _batchTypeXml;

		/// <summary>
		/// Initializes a new instance of the <see cref="BatchTypeXmlParser"/> class.
		/// </summary>
		/// <param name="batchTypeXml">The batch type XML.</param>
		/// <param name="batchTypeId">The batch type id.</param>
		public BatchTypeXmlParser(XDocument batchTypeXml, int batchTypeId)
		{
			// Rejecting a null document here lets Parse call Element on it without its own check.
			Assertions.ArgumentNotNull((batchTypeXml != null));
			_batchTypeId = batchTypeId;
			_batchTypeXml = batchTypeXml;
		}

		/// <summary>
		/// Parses BatchTypeXml.
		/// </summary>
		/// <returns>
		/// New <see cref="BatchTypeProperties"/>.
		/// </returns>
		public BatchTypeProperties Parse()
		{
			// The stages and both deletion settings come from the routing-schema element, not from
			// the root, while name, priority, registration properties and definitions are read
			// from the root itself.
			XElement batchTypeElement = _batchTypeXml
				.Element(XElementExtensions.BatchTypeNamespace + DocumentXmlSchema.BatchTypeNode);
			XElement batchPropertiesElement = batchTypeElement
				.BatchTypeChild(DocumentXmlSchema.RoutingSchemaNode);
			XElement imageProcessingOptionsElement = batchTypeElement
				.BatchTypeChild(DocumentXmlSchema.ImageProcessingOptionsNode);

			// Get processing stages
			ProcessingStage[] processingStages = createStages(
				batchPropertiesElement.BatchTypeChild(DocumentXmlSchema.StagesNode).SafeBatchTypeChildren(DocumentXmlSchema.StageNode));

			// Get registration properties
			Dictionary<string, bool> registrationProperties = getRegistrationProperties(
				batchTypeElement.BatchTypeChild(DocumentXmlSchema.RegistrationPropertiesNode).SafeBatchTypeChildren(DocumentXmlSchema.RegistrationPropertyNode));

			// Get selected definition names
			Dictionary<int, string> selectedDefinitions = getSelectedDefinitions(
				batchTypeElement.BatchTypeChild(DocumentXmlSchema.SelectedDefinitionsNode).SafeBatchTypeChildren(
					DocumentXmlSchema.DefinitionNode));

			// Arguments follow the BatchTypeProperties constructor order. Its assertion needs at
			// least one top-level stage. The delay is an integer number of hours that the
			// constructor turns into a TimeSpan, so 48 becomes two days.
			return new BatchTypeProperties(
				_batchTypeId,
				batchTypeElement.KeyValue(DocumentXmlSchema.NameKey),
				getDefaultPriority(batchTypeElement),
				processingStages,
				registrationProperties,
				selectedDefinitions,
				getRotation(imageProcessingOptionsElement.SafeKeyValue(DocumentXmlSchema.RotateKey)),
				getImagePreprocessing(imageProcessingOptionsElement),
				batchPropertiesElement.KeyBoolValue(DocumentXmlSchema.DeleteExportedDocumentsImmediatelyKey),
				batchPropertiesElement.SafeKeyIntValue(DocumentXmlSchema.DeleteExportedDocumentsDelayKey));
		}

		/// <summary>
		/// Each comparison uses NoCaseEquals against the five priority names; a string matching
		/// none of them yields Normal, the same result as an explicit normal value.
		/// </summary>
		private TaskPriority getDefaultPriority(XElement rootElement)
		{
			string priorityString = rootElement.SafeKeyValue(DocumentXmlSchema.DefaultPriorityKey);

			if (priorityString.NoCaseEquals(DocumentXmlSchema.LowestValue))
			{
				return TaskPriority.Lowest;
			}

			if (priorityString.NoCaseEquals(DocumentXmlSchema.LowValue))
			{
				return TaskPriority.Low;
			}

			if (priorityString.NoCaseEquals(DocumentXmlSchema.NormalValue))
			{
				return TaskPriority.Normal;
			}

			if (priorityString.NoCaseEquals(DocumentXmlSchema.HighValue))
			{
				return TaskPriority.High;
			}

			if (priorityString.NoCaseEquals(DocumentXmlSchema.HighestValue))
			{
				return TaskPriority.Highest;
			}

			return TaskPriority.Normal;
		}

		/// <summary>
		/// Entries are written through the indexer, not Add, so a repeated id does not throw: with
		/// two definitions of id 5, the name of the later one is kept.
		/// </summary>
		private Dictionary<int, string> getSelectedDefinitions(IEnumerable<XElement> definitionElements)
		{
			var selectedDefinitions = new Dictionary<int, string>();

			foreach (XElement definitionElement in definitionElements)
			{
				selectedDefinitions[definitionElement.KeyIntValue(DocumentXmlSchema.IdKey)] = definitionElement.KeyValue(DocumentXmlSchema.NameKey);
			}

			return selectedDefinitions;
		}

		/// <summary>
		/// Keyed by property name with the required flag as value; as with definitions, a repeated
		/// name keeps the later element's flag.
		/// </summary>
		private Dictionary<string, bool> getRegistrationProperties(IEnumerable<XElement> propertyElements)
		{
			var registrationProperties = new Dictionary<string, bool>();

			foreach (var propertyElement in propertyElements)
			{
				registrationProperties[propertyElement.KeyValue(DocumentXmlSchema.NameKey)] =
					propertyElement.KeyBoolValue(DocumentXmlSchema.IsRequiredKey);
			}

			return registrationProperties;
		}

		/// <summary>
		/// Only the three named angles map to a rotation; any other string gives None.
		/// </summary>
		private DocumentPageRotation getRotation(string rotationString)
		{
			if (rotationString.NoCaseEquals(DocumentXmlSchema.Degree90Value))
			{
				return DocumentPageRotation.Degree90;
			}
			else if (rotationString.NoCaseEquals(DocumentXmlSchema.Degree180Value))
			{
				return DocumentPageRotation.Degree180;
			}
			else if (rotationString.NoCaseEquals(DocumentXmlSchema.Degree270Value))
			{
				return DocumentPageRotation.Degree270;
			}

			return DocumentPageRotation.None;
		}

		/// <summary>
		/// Each of the eight settings is read on its own and ORed into the result. The defaultValue
		/// argument is true for the three skew-correction settings and false for the other five.
		/// </summary>
		private ImagePreprocessingSettings getImagePreprocessing(XElement element)
		{
			ImagePreprocessingSettings preprocessingSettings = ImagePreprocessingSettings.None;
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.CorrectSkewByBlackSquaresKey, true, ImagePreprocessingSettings.CorrectSkewUsingBlackSquares);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.MirrorKey, false, ImagePreprocessingSettings.Mirroring);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.StoreOnlyBWKey, false, ImagePreprocessingSettings.StoreBlackAndWhiteImagesOnly);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.InvertKey, false, ImagePreprocessingSettings.Invert);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.RemoveGarbageKey, false, ImagePreprocessingSettings.RemoveGarbage);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.CorrectSkewByBlackSeparatorsKey, true, ImagePreprocessingSettings.CorrectSkewUsingBlackSeparators);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.CorrectSkewByTextKey, true, ImagePreprocessingSettings.CorrectSkewUsingText);
			preprocessingSettings |= checkPreprocessingSetting(element,
				DocumentXmlSchema.TreatImageAsPhotoKey, false, ImagePreprocessingSettings.TreatImagesAsPhotos);

			return preprocessingSettings;
		}

		/// <summary>
		/// Returning None for false makes the caller's OR leave the accumulated flags unchanged.
		/// </summary>
		private ImagePreprocessingSettings checkPreprocessingSetting(XElement element, string key, bool defaultValue, ImagePreprocessingSettings trueValue)
		{
			bool boolValue = element.SafeKeyBoolValue(key, defaultValue);
			return (boolValue == true ? trueValue : ImagePreprocessingSettings.None);
		}

		/// <summary>
		/// Stages keep document order; createStage calls back into this method for child stages, so
		/// the array returned is the root level of a nested tree.
		/// </summary>
		private ProcessingStage[] createStages(IEnumerable<XElement> stageElements)
		{
			List<ProcessingStage> stages = new List<ProcessingStage>();
			foreach (XElement stageElement in stageElements)
			{
				stages.Add(createStage(stageElement));
			}

			return stages.ToArray();
		}

		/// <summary>
		/// A null element yields a null stage, so ProcessingStage receives null for a pre- or
		/// post-process slot whose element is null.
		/// </summary>
		private ProcessingStage createStage(XElement stageElement)
		{
			if (stageElement == null)
			{
				return null;
			}

			// Children, pre- and post-process stages are built first, so recursion depth matches
			// the nesting depth of stage elements.
			ProcessingStage[] children = createStages(
				stageElement.BatchTypeChild(DocumentXmlSchema.ChildrenNode).SafeBatchTypeChildren(DocumentXmlSchema.StageNode));
			ProcessingStage preprocessingStage = createStage(
				stageElement.BatchTypeChild(DocumentXmlSchema.PreProcessStageNode));
			ProcessingStage postprocessingStage = createStage(
				stageElement.BatchTypeChild(DocumentXmlSchema.PostProcessStageNode));
			// Edges hold only destination ids; the edges element is read again below for its
			// strict flag.
			int[] edges = createEdges(
				stageElement.BatchTypeChild(DocumentXmlSchema.EdgesNode).SafeBatchTypeChildren(DocumentXmlSchema.EdgeNode));
			int stageId = stageElement.KeyIntValue(DocumentXmlSchema.IdKey);
			ProcessingStageType stageType = getStageType(stageElement.KeyValue(DocumentXmlSchema.TypeKey));
			// Enabled is read with default true and hidden with default false.
			bool isEnabled = stageElement.SafeKeyBoolValue(DocumentXmlSchema.IsEnabledKey, true);
			// Strict is an attribute of the edges element rather than of the stage, and is read
			// without a default argument.
			bool isStrict = stageElement.BatchTypeChild(DocumentXmlSchema.EdgesNode)
				.SafeKeyBoolValue(DocumentXmlSchema.StrictKey);
			bool isHidden = stageElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey, false);

			return new ProcessingStage(children, preprocessingStage, postprocessingStage, edges, stageId,
				stageType, isEnabled, isStrict, isHidden);
		}

		/// <summary>
		/// Maps each type name to its enum member. Several names differ from the member they
		/// select, for example batch assembling maps to DocumentAssembly and batch validation to
		/// BatchIntegrity.
		/// </summary>
		private ProcessingStageType getStageType(string typeString)
		{
			if (typeString.NoCaseEquals(DocumentXmlSchema.ImportValue))
			{
				return ProcessingStageType.Import;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.RescanValue))
			{
				return ProcessingStageType.Rescanning;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.RecognitionValue))
			{
				return ProcessingStageType.Recognition;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.UnattendedValue))
			{
				return ProcessingStageType.Unattended;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.ScriptValue))
			{
				return ProcessingStageType.Script;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.BatchAssemblingValue))
			{
				return ProcessingStageType.DocumentAssembly;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.PrepareDataVerificationValue))
			{
				return ProcessingStageType.DataVerificationPreProcessing;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.DataVerificationValue))
			{
				return ProcessingStageType.DataVerification;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.CommitDataVerificaionValue))
			{
				return ProcessingStageType.DataVerificationPostProcessing;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.PrepareVerificationValue))
			{
				return ProcessingStageType.VerificationPreProcessing;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.VerificationValue))
			{
				return ProcessingStageType.Verification;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.CommitVerificaionValue))
			{
				return ProcessingStageType.VerificationPostProcessing;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.DoubleVerificationMergeValue))
			{
				return ProcessingStageType.DoubleVerificationMerge;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.BatchValidationValue))
			{
				return ProcessingStageType.BatchIntegrity;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.ExportConfirmationValue))
			{
				return ProcessingStageType.ExportConfirmation;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.PrepareExportValue))
			{
				return ProcessingStageType.ExportPreProcessing;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.ExportValue))
			{
				return ProcessingStageType.Export;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.ProcessedValue))
			{
				return ProcessingStageType.Processed;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.ExceptionsValue))
			{
				return ProcessingStageType.Exceptions;
			}
			if (typeString.NoCaseEquals(DocumentXmlSchema.UserDefinedValue))
			{
				return ProcessingStageType.UserDefined;
			}

			// Reached only when no name matched; Invalid below is returned only if this call
			// returns normally.
			Assertions.ArgumentValid(false);

			return ProcessingStageType.Invalid;
		}

		/// <summary>
		/// One destination per edge element in document order; repeated destinations are all kept.
		/// </summary>
		private int[] createEdges(IEnumerable<XElement> edges)
		{
			List<int> destinations = new List<int>();

			foreach (XElement edgeElement in edges)
			{
				destinations.Add(edgeElement.KeyIntValue(DocumentXmlSchema.DestinationKey));
			}

			return destinations.ToArray();
		}
	}
}
