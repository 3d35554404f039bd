/*
 * Adds browser-detection rules on top of ASP.NET's standard browser processing. Default processing
 * first maps the WebControls Menu to a CSS-friendly adapter for every request. Unless application
 * browsers are being ignored, it then checks whether the user agent comes from the W3C validator
 * and, if so, fills in a fixed set of capabilities. The two overrides at the end register the
 * header and browser name that this detection relies on.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.Configuration; 

/// <summary>
/// Class to handle older Browsers Not fully supporting CSS
/// </summary>
///  
namespace ASP
{
    public class ApplicationBrowserCapabilitiesFactory : BrowserCapabilitiesFactory
    {
        /// <summary>
        /// Left empty, so the only added capabilities are those set during browser processing
        /// below.
        /// </summary>
        public override void ConfigureCustomCapabilities(System.Collections.Specialized.NameValueCollection headers,
                                System.Web.HttpBrowserCapabilities browserCaps)
        {
            
        }

        protected override void DefaultProcessBrowsers(bool ignoreApplicationBrowsers,
            System.Collections.Specialized.NameValueCollection headers, 
            System.Web.HttpBrowserCapabilities browserCaps)
        {
            // ok, for now just one modification
            DefaultrefbrowseridAProcess(headers, browserCaps);

            // When application browser definitions are ignored, only the Menu adapter mapping
            // applies and validator detection is skipped.
            if (ignoreApplicationBrowsers)
            {
                return;
            }

            W3c_validatorProcess(headers, browserCaps);
        }
        private bool DefaultrefbrowseridAProcess(System.Collections.Specialized.NameValueCollection headers,
            System.Web.HttpBrowserCapabilities browserCaps)
        {
            // ok, for now just one modification

            System.Collections.IDictionary build = browserCaps.Capabilities;

            // Keyed by the Menu control's assembly-qualified type name, so this runs for every
            // browser, not only old ones.
            browserCaps.Adapters["System.Web.UI.WebControls.Menu, System.Web, Version=4.0.0.0, "
                + "Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"] = "CSSFriendly.MenuAdapter";

            // Nothing really here but nevertheless, returning True means go on with processing user agent
            return (true);
        }
        private bool W3c_validatorProcess(System.Collections.Specialized.NameValueCollection headers,
            System.Web.HttpBrowserCapabilities browserCaps)
        {
            System.Collections.IDictionary build = browserCaps.Capabilities;
            string userAgent = browserCaps[string.Empty];
            RegexWorker match = new RegexWorker(browserCaps);
            // The pattern is anchored, so "W3C_Validator/1.3" matches but an agent with the token
            // later in the string does not.
            bool buildLitteral625 = match.ProcessRegex( userAgent ,"^W3C_Validator" );
            if (buildLitteral625)
            {
                // Capabilities are stored as strings, so "true" and "1.2" are text rather than
                // bool or number values.
                build["browser"] = "W3C Validator";
                build["ecmaScriptVersion"] = "1.2";
                build["javascript"] = "true";
                build["supportsCss"] = "true";
                build["supportsCallback"] = "true";
                build["tables"] = "true";
                build["tagWriter"] = "System.Web.UI.HtmlTextWriter";
                build["w3cdomversion"] = "1.0";
                browserCaps.AddBrowser("W3C_Validator");

                // The true/false result is not read by DefaultProcessBrowsers.
                return (true);
            }
            return (false);
        }

        protected override void PopulateMatchedHeaders(System.Collections.IDictionary  dictionary)
        {
            base.PopulateMatchedHeaders(dictionary);
            dictionary[""] = null;
        }

        protected override void PopulateBrowserElements(System.Collections.IDictionary dictionary)
        {
            base.PopulateBrowserElements(dictionary);
            dictionary["W3C_Validator"] = new Triplet("Default",string.Empty, 1);
        }

    }

}
