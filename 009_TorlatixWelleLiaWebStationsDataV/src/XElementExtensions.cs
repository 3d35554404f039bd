/*
 * Extension methods for reading task XML, qualifying child element names with either the document
 * or the task namespace taken from TaskXmlSchema. Plain variants expect their input to exist,
 * while the Safe variants turn a null element or absent attribute into an empty sequence or empty
 * string.
 */
using System.Collections.Generic;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public static class XElementExtensions
	{
		public static readonly XNamespace VerificationDocumentNamespace;
		public static readonly XNamespace VerificationTaskNamespace;

		/// <summary>
		/// Namespaces are copied once, when the type is first used.
		/// </summary>
		static XElementExtensions()
		{
			VerificationDocumentNamespace = TaskXmlSchema.DocumentNamespace;
			VerificationTaskNamespace = TaskXmlSchema.TaskNamespace;
		}

		public static XElement DocumentChild(this XElement parentElement, string childName)
		{
			// Element returns null when no child of that qualified name exists, so callers must
			// check the result.
			return parentElement.Element(VerificationDocumentNamespace + childName);
		}

		public static XElement TaskChild(this XElement parentElement, string childName)
		{
			return parentElement.Element(VerificationTaskNamespace + childName);
		}

		public static IEnumerable<XElement> DocumentChildren(this XElement parentElement, string childName)
		{
			return parentElement.Elements(VerificationDocumentNamespace + childName);
		}

		public static IEnumerable<XElement> TaskChildren(this XElement parentElement, string childName)
		{
			return parentElement.Elements(VerificationTaskNamespace + childName);
		}

		public static IEnumerable<XElement> SafeDocumentChildren(this XElement parentElement, string childName)
		{
			// A null parent yields an empty array instead of an exception, letting callers chain
			// lookups on optional elements.
			if (parentElement == null)
				return new XElement[0];

			return parentElement.Elements(VerificationDocumentNamespace + childName) ?? new XElement[0];
		}

		public static IEnumerable<XElement> SafeTaskChildren(this XElement parentElement, string childName)
		{
			if (parentElement == null)
				return new XElement[0];

			return parentElement.Elements(VerificationTaskNamespace + childName) ?? new XElement[0];
		}

		public static string KeyValue(this XElement element, string attributeName)
		{
			// Dereferences the attribute directly, so a missing attribute raises
			// NullReferenceException; use SafeKeyValue when it may be absent.
			return element.Attribute(attributeName).Value;
		}

		public static string SafeKeyValue(this XElement element, string attributeName)
		{
			if (element == null)
				return string.Empty;

			var attribute = element.Attribute(attributeName);

			if (attribute == null)
				return string.Empty;

			return attribute.Value;
		}
	}
}
