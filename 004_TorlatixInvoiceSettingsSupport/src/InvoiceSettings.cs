/*
 * Reads an invoice settings XML document held in memory and answers queries about it: which tax
 * rates apply to a country on a given date, whether a rate matches one of them, and which reasons
 * and custom-reason rule belong to a document status. The constructor parses the bytes once and
 * binds a prefix to the namespace URI, and each query then runs a namespaced XPath against that
 * shared document. Strings from callers are embedded in the XPath only through toXPathLiteral.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Xml;

namespace Torlatix.InvoiceSettingsSupport
{
    public class InvoiceSettings
    {
        private XmlDocument _xmlDocument;
        private XmlNamespaceManager _namespaceManager;
        /// <summary>
        /// Prefix used in every XPath below; only the URI bound to it in the constructor has to
        /// match the document.
        /// </summary>
        private readonly string _namespace = "inv";
        /// <summary>
        /// Tolerance for IsTaxRateAppropriate: 19 and 19.000000001 match, 19 and 19.01 do not.
        /// </summary>
        private readonly double _doubleEps = 1e-8;
        /// <summary>
        /// StartDate and EndDate must use exactly this form, or ParseExact throws FormatException.
        /// </summary>
        private readonly string _dateFormat = "yyyy-MM-dd";

        public InvoiceSettings(byte[] xmlTextAsByteArray)
        {
            Stream memoryStream = new MemoryStream(xmlTextAsByteArray);
            _xmlDocument = new XmlDocument();
            // Load throws on malformed XML, so a constructed instance always holds a parsed
            // document.
            _xmlDocument.Load(memoryStream);
            _namespaceManager = new XmlNamespaceManager(_xmlDocument.NameTable);
            _namespaceManager.AddNamespace(_namespace, "http://www.torlatix.com/InvoiceSettings/v1");
        }

        /// <summary>
        /// Returns the Percentage of each Tax entry for the country whose validity range contains
        /// date, in document order. An unknown country gives an empty array, and entries without
        /// Percentage are skipped.
        /// </summary>
        public double[] GetTaxRatesForCountry(string countryCode, DateTime date)
        {
            List<double> result = new List<double>();
            string xpath = string.Format(CultureInfo.InvariantCulture,
                "/{0}:InvoiceSettings/{0}:Countries/{0}:Country[@Alpha2={1}]/{0}:Amount/{0}:Taxes/{0}:Tax",
                _namespace,
                toXPathLiteral(countryCode));
            XmlNodeList nodes = _xmlDocument.SelectNodes(xpath, _namespaceManager);
            foreach (XmlNode node in nodes)
            {
                XmlElement percentageElement = node["Percentage"];
                if (percentageElement != null)
                {
                    double taxRate = double.Parse(percentageElement.InnerText, CultureInfo.InvariantCulture);
                    XmlElement startDateElement = node["StartDate"];
                    // A missing or empty StartDate leaves the range open at the start.
                    DateTime startDate = DateTime.MinValue;

                    if (startDateElement != null && startDateElement.InnerText.Length > 0)
                    {
                        startDate = DateTime.ParseExact(
                            startDateElement.InnerText,
                            _dateFormat,
                            CultureInfo.InvariantCulture);
                    }

                    XmlElement endDateElement = node["EndDate"];
                    DateTime endDate = DateTime.MaxValue;

                    if (endDateElement != null && endDateElement.InnerText.Length > 0)
                    {
                        endDate = DateTime.ParseExact(
                            endDateElement.InnerText,
                            _dateFormat,
                            CultureInfo.InvariantCulture);

                        // The shift makes EndDate inclusive: with EndDate day D, any time on D is
                        // accepted, but midnight at the start of D+1 is not.
                        endDate = endDate.AddDays(1);
                    }

                    // Start is inclusive and the shifted end is exclusive. The time part of date
                    // counts in both comparisons.
                    if ((date >= startDate) && (date < endDate))
                    {
                        result.Add(taxRate);
                    }
                }
            }
            return result.ToArray();
        }

        /// <summary>
        /// Linear scan using the tolerance; an empty array gives false.
        /// </summary>
        public bool IsTaxRateAppropriate(double taxRate, double[] countryTaxRates)
        {
            foreach (double t in countryTaxRates)
            {
                double countryRate = t;
                if (Math.Abs(taxRate - countryRate) < _doubleEps)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// For {19, 7.5} this yields "19, 7.5", with invariant culture so the decimal point never
        /// becomes a comma. An empty array yields "".
        /// </summary>
        public static string FormatTaxRates(double[] countryTaxRates)
        {
            string result = "";
            foreach (double t in countryTaxRates)
            {
                double countryRate = t;
                if (result.Length > 0)
                {
                    result += ", ";
                }
                result += countryRate.ToString(CultureInfo.InvariantCulture);
            }
            return result;
        }

        public string[] GetReasonsForStatus(string statusName)
        {
            List<string> result = new List<string>();

            // Matches StatusReason elements whose StatusValue child has a Name attribute equal to
            // statusName.
            string xpath = string.Format(CultureInfo.InvariantCulture,
                "/{0}:InvoiceSettings/{0}:DocumentStatus/{0}:StatusReasons/{0}:StatusReason[{0}:StatusValue/@Name={1}]",
                _namespace,
                toXPathLiteral(statusName));
            XmlNodeList nodes = _xmlDocument.SelectNodes(xpath, _namespaceManager);

            foreach (XmlNode node in nodes)
            {
                XmlElement descriptionElement = node["Description"];
                result.Add(descriptionElement.InnerText);
            }

            return result.ToArray();
        }

        public bool IsCustomReasonAllowed(string statusName)
        {
            string xpath = string.Format(CultureInfo.InvariantCulture,
                "/{0}:InvoiceSettings/{0}:DocumentStatus/{0}:StatusValues/{0}:StatusValue[@Name={1}]/{0}:IsCustomReasonAllowed",
                _namespace,
                toXPathLiteral(statusName));
            XmlNode statusValueNode = _xmlDocument.SelectSingleNode(xpath, _namespaceManager);
            // Permissive default: a missing element or a text that is not a boolean both allow
            // custom reasons.
            const bool defaultValue = true;
            if (statusValueNode == null)
            {
                return defaultValue;
            }
            return convertXmlStringToBool(statusValueNode.InnerText, defaultValue);
        }

        private static bool convertXmlStringToBool(string text, bool defaultValue)
        {
            bool value;
            // TryParse accepts only true or false, in any letter case; text such as 1 falls back
            // to the default.
            if (Boolean.TryParse(text, out value))
            {
                return value;
            }
            return defaultValue;
        }

        /// <summary>
        /// XPath 1.0 literals have no escape character, so the value is wrapped in whichever quote
        /// it lacks. With both kinds present it is split at each apostrophe and rejoined with
        /// concat: a'b"c becomes concat('a',"'",'b"c').
        /// </summary>
        private static string toXPathLiteral(string value)
        {
            if (value == null)
            {
                return "''";
            }
            if (value.IndexOf('\'') < 0)
            {
                return "'" + value + "'";
            }
            if (value.IndexOf('"') < 0)
            {
                return "\"" + value + "\"";
            }
            return "concat('" + value.Replace("'", "',\"'\",'") + "')";
        }

    }
}
