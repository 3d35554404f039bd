/*
 * Reads attributes and child elements of a batch-type XML definition. Each plain helper throws
 * when the attribute is missing or its text won't parse, while each Safe helper falls back to an
 * empty string, 0, false or a given default. Child lookups prefix the name with
 * BatchTypeNamespace, so unqualified elements are never found.
 */
namespace Torlatix.WelleLia.WebStations.Verification.Extensions
{
    using System.Collections.Generic;
    using System.Xml.Linq;

    /// <summary>
    /// The site's side of the XML helpers that the Silverlight verification application keeps in
    /// the same namespace (there bound to its own resources): the members BatchTypeXmlParser uses
    /// to read a batch type definition.
    /// </summary>
    public static class XElementExtensions
    {
        public static readonly XNamespace BatchTypeNamespace = Resources.DocumentXmlSchema.BatchTypeNamespace;

        public static string KeyValue(this XElement element, string attributeName)
        {
            // A missing attribute makes Attribute return null, so reading Value throws
            // NullReferenceException.
            return element.Attribute(attributeName).Value;
        }

        public static string SafeKeyValue(this XElement element, string attributeName)
        {
            if (element == null)
                return string.Empty;
            var attribute = element.Attribute(attributeName);
            return attribute == null ? string.Empty : attribute.Value;
        }

        public static int KeyIntValue(this XElement element, string attributeName)
        {
            // Text such as "12a" makes int.Parse throw FormatException.
            return int.Parse(element.Attribute(attributeName).Value);
        }

        public static int SafeKeyIntValue(this XElement element, string attributeName)
        {
            int result;
            string value = SafeKeyValue(element, attributeName);
            // Both a missing attribute and text like "abc" yield 0, the same as a real "0".
            return int.TryParse(value, out result) ? result : 0;
        }

        public static bool KeyBoolValue(this XElement element, string attributeName)
        {
            return bool.Parse(element.Attribute(attributeName).Value);
        }

        public static bool SafeKeyBoolValue(this XElement element, string attributeName)
        {
            bool result;
            // Only text that bool.TryParse reads as true, such as "True", gives true.
            return bool.TryParse(SafeKeyValue(element, attributeName), out result) && result;
        }

        public static bool SafeKeyBoolValue(this XElement element, string attributeName, bool defaultValue)
        {
            bool result;
            // With defaultValue true, a missing attribute or the text "yes" returns true.
            return bool.TryParse(SafeKeyValue(element, attributeName), out result) ? result : defaultValue;
        }

        public static XElement BatchTypeChild(this XElement parentElement, string childName)
        {
            // Returns null when no such child exists, and the Safe helpers accept null elements.
            return parentElement.Element(BatchTypeNamespace + childName);
        }

        public static IEnumerable<XElement> SafeBatchTypeChildren(this XElement parentElement, string childName)
        {
            // A null parent gives an empty sequence, so calls can be chained after BatchTypeChild.
            if (parentElement == null)
                return new XElement[] { };
            return parentElement.Elements(BatchTypeNamespace + childName);
        }
    }
}
