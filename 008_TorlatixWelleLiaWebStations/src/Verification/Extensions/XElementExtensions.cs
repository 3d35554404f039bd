/*
 * Extension methods that read attributes and child elements of LINQ to XML elements. The attribute
 * readers come in strict forms, which throw when the attribute is missing or does not parse, and
 * Safe forms, which return a default for a null element, a missing attribute or an unparsable
 * value. The child lookups qualify the given name with one of the namespaces exposed here. Most
 * Safe child forms return an empty sequence for a null parent instead of throwing.
 */
namespace Torlatix.WelleLia.WebStations.Verification.Extensions
{
    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Xml.Linq;

    using Torlatix.WelleLia.WebStations.Verification.Resources;

    public static class XElementExtensions
    {
        /// <summary>
        /// These are taken from DocumentXmlSchema; name lookups below match only elements in these
        /// namespaces, not unqualified ones.
        /// </summary>
        public static readonly XNamespace VerificationDocumentNamespace = DocumentXmlSchema.DocumentNamespace;
        public static readonly XNamespace DocumentTemplateNamespace = DocumentXmlSchema.TemplateNamespace;
        public static readonly XNamespace PageTextNamespace = DocumentXmlSchema.PageTextNamespace;
        public static readonly XNamespace BatchTypeNamespace = DocumentXmlSchema.BatchTypeNamespace;
        public static readonly XNamespace BatchItemNamespace = DocumentXmlSchema.BatchItemNamespace;
        public static readonly XNamespace RoutingInformationNamespace = DocumentXmlSchema.RoutingInformationNamespace;

        /// <summary>
        /// The result of SafeKeyIntValue when no default is given.
        /// </summary>
        public const int DefaultIntValue = 0;

        public static string KeyValue(this XElement element, string attributeName)
        {
            // A missing attribute makes Attribute return null, so this throws
            // NullReferenceException.
            return element.Attribute(attributeName).Value;
        }

        public static string SafeKeyValue(this XElement element, string attributeName)
        {
            // A null element or a missing attribute gives an empty string.
            return SafeKeyValue(element, attributeName, string.Empty);
        }

        public static string SafeKeyValue(this XElement element, string attributeName, string defaultValue)
        {
            if (element == null)
                return defaultValue;

            var attribute = element.Attribute(attributeName);
            if (attribute == null)
                return defaultValue;

            return attribute.Value;
        }

        public static int KeyIntValue(this XElement element, string attributeName)
        {
            // Throws FormatException for non-numeric text and OverflowException for values beyond
            // Int32, for example "3000000000".
            return int.Parse(element.Attribute(attributeName).Value);
        }

        public static int SafeKeyIntValue(this XElement element, string attributeName)
        {
            return SafeKeyIntValue(element, attributeName, DefaultIntValue);
        }

        public static int SafeKeyIntValue(this XElement element, string attributeName, int defaultValue)
        {
            if (element == null)
                return defaultValue;

            var attribute = element.Attribute(attributeName);
            if (attribute == null)
                return defaultValue;

            int result;
            // int.TryParse uses the current culture and allows surrounding white space, so " 42 "
            // gives 42, while "4.2" or "abc" give defaultValue.
            if (!int.TryParse(attribute.Value, out result))
                return defaultValue;

            return result;
        }

        public static bool KeyBoolValue(this XElement element, string attributeName)
        {
            // bool.Parse throws FormatException for anything other than true or false in any
            // letter case.
            return bool.Parse(element.Attribute(attributeName).Value);
        }

        public static bool SafeKeyBoolValue(this XElement element, string attributeName)
        {
            return SafeKeyBoolValue(element, attributeName, false);
        }

        public static bool SafeKeyBoolValue(this XElement element, string attributeName, bool defaultValue)
        {
            if (element == null)
                return defaultValue;

            var attribute = element.Attribute(attributeName);
            if (attribute == null)
                return defaultValue;

            bool result;
            // Only "true" or "false", in any case and with surrounding white space, parse; "1" or
            // "yes" return defaultValue.
            if (!bool.TryParse(attribute.Value, out result))
                return defaultValue;

            return result;            
        }


        public static XElement Child(this XElement parentElement, string childName)
        {
            // Returns the first matching child in the document namespace, or null if there is
            // none.
            return parentElement.Element(VerificationDocumentNamespace + childName);
        }

        public static IEnumerable<XElement> Children(this XElement parentElement, string childName)
        {
            return parentElement.Elements(VerificationDocumentNamespace + childName);
        }

        public static IEnumerable<XElement> SafeChildren(this XElement parentElement)
        {
            // A null parent gives an empty sequence instead of throwing.
            if (parentElement == null)
                return new XElement[] { };

            // Without a name, this returns children in any namespace, which is why callers such as
            // SetLocalization compare only local names.
            return (parentElement.Elements()) ?? new XElement[] { };
        }

        public static IEnumerable<XElement> SafeChildren(this XElement parentElement, string childName)
        {
            if (parentElement == null)
                return new XElement[] { };

            return (parentElement.Elements(VerificationDocumentNamespace + childName)) ?? new XElement[] { };
        }

        /// <summary>
        /// Unlike the Safe variants, the non-Safe lookups do not check the parent for null.
        /// </summary>
        public static XElement TemplateChild(this XElement parentElement, string childName)
        {
            return parentElement.Element(DocumentTemplateNamespace + childName);
        }

        public static IEnumerable<XElement> TemplateChildren(this XElement parentElement, string childName)
        {
            return parentElement.Elements(DocumentTemplateNamespace + childName);
        }

        public static IEnumerable<XElement> SafeTemplateChildren(this XElement parentElement, string childName)
        {
            if (parentElement == null)
                return new XElement[] { };

            return (parentElement.Elements(DocumentTemplateNamespace + childName)) ?? new XElement[] { };
        }

        public static XElement TextChild(this XElement parentElement, string childName)
        {
            return parentElement.Element(PageTextNamespace + childName);
        }

        public static IEnumerable<XElement> TextChildren(this XElement parentElement, string childName)
        {
            return parentElement.Elements(PageTextNamespace + childName);
        }

        public static IEnumerable<XElement> SafeTextChildren(this XElement parentElement, string childName)
        {
            if (parentElement == null)
                return new XElement[] { };

            return (parentElement.Elements(PageTextNamespace + childName)) ?? new XElement[] { };
        }

        public static XElement BatchTypeChild(this XElement parentElement, string childName)
        {
            return parentElement.Element(BatchTypeNamespace + childName);
        }

        public static IEnumerable<XElement> BatchTypeChildren(this XElement parentElement, string childName)
        {
            return parentElement.Elements(BatchTypeNamespace + childName);
        }

        public static IEnumerable<XElement> SafeBatchTypeChildren(this XElement parentElement)
        {
            if (parentElement == null)
                return new XElement[] { };

            // Like SafeChildren without a name, this does not apply the batch type namespace and
            // returns every child element.
            return (parentElement.Elements()) ?? new XElement[] { };
        }

        public static IEnumerable<XElement> SafeBatchTypeChildren(this XElement parentElement, string childName)
        {
            if (parentElement == null)
                return new XElement[] { };

            return (parentElement.Elements(BatchTypeNamespace + childName)) ?? new XElement[] { };
        }
    }
}
