// Stand-in for Microsoft.Web.Administration (IIS's configuration API), which is not to be had here.
// It reads and writes the XML configuration files of a folder: applicationHost.config,
// administration.config and the section schemas in schema/*.xml. The folder is the environment
// variable IIS_CONFIG_FOLDER, else the appSetting "IisManagement.ConfigFolder", else IIS's own
// inetsrv/config folder. Only the members that the code calls are here. Rules kept from IIS:
// a section must be declared in configSections to be read; attribute values are typed and
// defaulted by the section's schema; a section below the server level is locked when its location
// (or else its declaration's overrideModeDefault) says Deny, and a locked section can't be written.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Xml;

namespace Microsoft.Web.Administration
{
    /// <summary>
    /// ServerManager loads each configuration file into one XmlDocument the first time it is asked
    /// for and keeps it, so all sections got from it change that same document until CommitChanges
    /// saves the files that were loaded. A section is a live view on the XML: reads look under the
    /// section's location element, then at server level, and writes create the location and the
    /// path's elements as they are needed. Collections and section declarations likewise wrap XML
    /// nodes and change them directly.
    /// </summary>
    public sealed class ServerManager : IDisposable
    {
        public const string ConfigFolderVariable = "IIS_CONFIG_FOLDER";
        private readonly string folder;
        private Configuration applicationHost, administration;

        public ServerManager()
        {
            folder = ConfigFolder;
        }

        internal static string ConfigFolder
        {
            get
            {
                string f = Environment.GetEnvironmentVariable(ConfigFolderVariable);
                if (string.IsNullOrEmpty(f)) f = ConfigurationManager.AppSettings["IisManagement.ConfigFolder"];
                return string.IsNullOrEmpty(f) ? Path.Combine(Environment.SystemDirectory, "inetsrv", "config") : f;
            }
        }

        public Configuration GetApplicationHostConfiguration()
        {
            return applicationHost ?? (applicationHost = new Configuration(Path.Combine(folder, "applicationHost.config"), folder));
        }

        public Configuration GetAdministrationConfiguration()
        {
            return administration ?? (administration = new Configuration(Path.Combine(folder, "administration.config"), folder));
        }

        public void CommitChanges()
        {
            if (applicationHost != null) applicationHost.Save();
            if (administration != null) administration.Save();
        }

        /// <summary>
        /// Does nothing in this stub, unlike the library's ServerManager, which releases the
        /// configuration objects it holds when disposed.
        /// </summary>
        public void Dispose()
        {
        }
    }

    public sealed class Configuration
    {
        private readonly string path, folder;
        internal readonly XmlDocument Document = new XmlDocument();

        internal Configuration(string path, string folder)
        {
            this.path = path;
            this.folder = folder;
            Document.PreserveWhitespace = true;
            Document.Load(path);
        }

        internal void Save()
        {
            Document.Save(path);
        }

        public SectionGroup RootSectionGroup
        {
            get { return new SectionGroup(Child(Document.DocumentElement, "configSections", true)); }
        }

        public ConfigurationSection GetSection(string sectionPath)
        {
            return GetSection(sectionPath, typeof(ConfigurationSection), null);
        }

        public ConfigurationSection GetSection(string sectionPath, string locationPath)
        {
            return GetSection(sectionPath, typeof(ConfigurationSection), locationPath);
        }

        public string[] GetLocationPaths()
        {
            var paths = new List<string>();
            foreach (XmlNode n in Document.DocumentElement.ChildNodes)
                if (n is XmlElement && n.Name == "location") paths.Add(((XmlElement)n).GetAttribute("path"));
            return paths.ToArray();
        }

        internal ConfigurationSection GetSection(string sectionPath, Type sectionType, string locationPath)
        {
            XmlElement declaration = Declaration(sectionPath);
            if (declaration == null)
            {
                throw new InvalidOperationException(string.Format("Filename: {0}\nError: The configuration section '{1}' cannot be read because it is missing a section declaration", path, sectionPath));
            }
            var section = (ConfigurationSection)Activator.CreateInstance(sectionType, true);
            section.Attach(this, sectionPath, string.IsNullOrEmpty(locationPath) ? null : locationPath.Trim('/'), Schema(sectionPath));
            string overrideMode = null;
            XmlElement location = section.Location(false);
            if (location != null) overrideMode = location.GetAttribute("overrideMode");
            if (string.IsNullOrEmpty(overrideMode) || overrideMode == "Inherit") overrideMode = declaration.GetAttribute("overrideModeDefault");
            section.IsLocked = section.LocationPath != null && overrideMode == "Deny";
            return section;
        }

        // The <section> element that declares sectionPath, or null.
        private XmlElement Declaration(string sectionPath)
        {
            XmlElement group = Child(Document.DocumentElement, "configSections", false);
            string[] names = sectionPath.Split('/');
            for (int i = 0; group != null && i < names.Length - 1; i++) group = Named(group, "sectionGroup", names[i]);
            return group == null ? null : Named(group, "section", names[names.Length - 1]);
        }

        // Attribute name -> (type, default) from the schema files that describe sectionPath.
        private Dictionary<string, KeyValuePair<string, string>> Schema(string sectionPath)
        {
            var attributes = new Dictionary<string, KeyValuePair<string, string>>();
            string schemaFolder = Path.Combine(folder, "schema");
            if (!Directory.Exists(schemaFolder)) return attributes;
            foreach (string file in Directory.GetFiles(schemaFolder, "*.xml"))
            {
                var schema = new XmlDocument();
                schema.Load(file);
                foreach (XmlElement s in schema.GetElementsByTagName("sectionSchema"))
                {
                    if (s.GetAttribute("name") != sectionPath) continue;
                    foreach (XmlNode n in s.ChildNodes)
                    {
                        var a = n as XmlElement;
                        if (a != null && a.Name == "attribute")
                            attributes[a.GetAttribute("name")] = new KeyValuePair<string, string>(a.GetAttribute("type"), a.HasAttribute("defaultValue") ? a.GetAttribute("defaultValue") : null);
                    }
                }
            }
            return attributes;
        }

        internal static XmlElement Child(XmlElement parent, string name, bool create)
        {
            foreach (XmlNode n in parent.ChildNodes)
                if (n is XmlElement && n.Name == name) return (XmlElement)n;
            if (!create) return null;
            XmlElement e = parent.OwnerDocument.CreateElement(name);
            return (XmlElement)parent.AppendChild(e);
        }

        internal static XmlElement Named(XmlElement parent, string tag, string name)
        {
            foreach (XmlNode n in parent.ChildNodes)
                if (n is XmlElement && n.Name == tag && ((XmlElement)n).GetAttribute("name") == name) return (XmlElement)n;
            return null;
        }
    }

    public class ConfigurationElement
    {
        internal XmlElement Element;
        internal ConfigurationSection Section;

        public object this[string attributeName]
        {
            get { return GetAttributeValue(attributeName); }
            set { SetAttributeValue(attributeName, value); }
        }

        public object GetAttributeValue(string attributeName)
        {
            string text = Read(attributeName);
            return Section == null ? text : Section.Typed(attributeName, text);
        }

        public void SetAttributeValue(string attributeName, object value)
        {
            if (Section != null && Section.IsLocked)
            {
                throw new InvalidOperationException("This configuration section cannot be used at this path. This happens when the section is locked at a parent level.");
            }
            string text = value is bool ? ((bool)value ? "true" : "false") : Convert.ToString(value, CultureInfo.InvariantCulture);
            Resolve(true).SetAttribute(attributeName, text);
        }

        internal virtual string Read(string attributeName)
        {
            return Element.HasAttribute(attributeName) ? Element.GetAttribute(attributeName) : null;
        }

        // The element that holds this element's own attributes.
        internal virtual XmlElement Resolve(bool forWriting)
        {
            return Element;
        }
    }

    public class ConfigurationSection : ConfigurationElement
    {
        private Configuration configuration;
        private Dictionary<string, KeyValuePair<string, string>> schema;
        internal string SectionPath, LocationPath;

        public bool IsLocked { get; internal set; }

        internal void Attach(Configuration configuration, string sectionPath, string locationPath, Dictionary<string, KeyValuePair<string, string>> schema)
        {
            this.configuration = configuration;
            SectionPath = sectionPath;
            LocationPath = locationPath;
            this.schema = schema;
            Section = this;
        }

        public ConfigurationElementCollection GetCollection()
        {
            return new ConfigurationElementCollection(Resolve(true));
        }

        internal XmlElement Location(bool create)
        {
            XmlElement root = configuration.Document.DocumentElement;
            XmlElement location = null;
            foreach (XmlNode n in root.ChildNodes)
                if (n is XmlElement && n.Name == "location" && ((XmlElement)n).GetAttribute("path").Trim('/') == LocationPath) location = (XmlElement)n;
            if (location == null && create)
            {
                location = (XmlElement)root.AppendChild(configuration.Document.CreateElement("location"));
                location.SetAttribute("path", LocationPath);
            }
            return location;
        }

        // Removes the section's element written at its own path (and the groups it leaves empty).
        public void RevertToParent()
        {
            XmlElement e = LocationPath == null ? Walk(configuration.Document.DocumentElement, false) : Walk(Location(false), false);
            while (e != null && e.Name != "location" && e != configuration.Document.DocumentElement)
            {
                XmlElement parent = (XmlElement)e.ParentNode;
                parent.RemoveChild(e);
                e = parent.SelectSingleNode("*") == null && !parent.HasAttributes ? parent : null;
            }
        }

        // A value not set at the section's location is inherited from the server level.
        internal override string Read(string attributeName)
        {
            foreach (XmlElement e in new[] { Resolve(false), Walk(configuration.Document.DocumentElement, false) })
                if (e != null && e.HasAttribute(attributeName)) return e.GetAttribute(attributeName);
            return null;
        }

        internal override XmlElement Resolve(bool forWriting)
        {
            XmlElement serverLevel = Walk(configuration.Document.DocumentElement, forWriting && LocationPath == null);
            if (LocationPath == null) return serverLevel;
            XmlElement location = Location(forWriting);
            XmlElement own = location == null ? null : Walk(location, forWriting);
            return own ?? serverLevel;
        }

        private XmlElement Walk(XmlElement e, bool create)
        {
            foreach (string name in SectionPath.Split('/'))
            {
                if (e == null) return null;
                e = Configuration.Child(e, name, create);
            }
            return e;
        }

        internal object Typed(string attributeName, string text)
        {
            KeyValuePair<string, string> a;
            if (!schema.TryGetValue(attributeName, out a)) return text;
            if (text == null) text = a.Value;
            if (text == null) return null;
            switch (a.Key)
            {
                case "bool": return bool.Parse(text);
                case "int": return int.Parse(text, CultureInfo.InvariantCulture);
                case "uint": return uint.Parse(text, CultureInfo.InvariantCulture);
                // Schema types other than bool, int and uint come back as the raw string in this
                // stub, while the library converts them too, for instance an enum attribute to its
                // number.
                default: return text;
            }
        }
    }

    public sealed class ConfigurationElementCollection : ConfigurationElement, IEnumerable<ConfigurationElement>
    {
        internal ConfigurationElementCollection(XmlElement element)
        {
            Element = element;
        }

        public int Count
        {
            get { int n = 0; foreach (ConfigurationElement e in this) n++; return n; }
        }

        public ConfigurationElement CreateElement(string elementTagName)
        {
            return new ConfigurationElement { Element = Element.OwnerDocument.CreateElement(elementTagName) };
        }

        /// <summary>
        /// Appends with no check in this stub; the library refuses an entry whose key duplicates
        /// one already in the collection, and refuses writes to a locked section, which this
        /// collection (built with no Section) never checks.
        /// </summary>
        public void Add(ConfigurationElement element)
        {
            Element.AppendChild(element.Element);
        }

        public void Remove(ConfigurationElement element)
        {
            Element.RemoveChild(element.Element);
        }

        public IEnumerator<ConfigurationElement> GetEnumerator()
        {
            var items = new List<ConfigurationElement>();
            foreach (XmlNode n in Element.ChildNodes)
                if (n is XmlElement && n.Name == "add") items.Add(new ConfigurationElement { Element = (XmlElement)n });
            return items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public sealed class SectionGroup
    {
        private readonly XmlElement element;

        internal SectionGroup(XmlElement element)
        {
            this.element = element;
        }

        public SectionGroupCollection SectionGroups
        {
            get { return new SectionGroupCollection(element); }
        }

        public SectionDefinitionCollection Sections
        {
            get { return new SectionDefinitionCollection(element); }
        }
    }

    public sealed class SectionGroupCollection
    {
        private readonly XmlElement parent;

        internal SectionGroupCollection(XmlElement parent)
        {
            this.parent = parent;
        }

        public SectionGroup this[string name]
        {
            get
            {
                XmlElement e = Configuration.Named(parent, "sectionGroup", name);
                return e == null ? null : new SectionGroup(e);
            }
        }

        public SectionGroup Add(string name)
        {
            XmlElement e = (XmlElement)parent.AppendChild(parent.OwnerDocument.CreateElement("sectionGroup"));
            e.SetAttribute("name", name);
            return new SectionGroup(e);
        }
    }

    public sealed class SectionDefinitionCollection
    {
        private readonly XmlElement parent;

        internal SectionDefinitionCollection(XmlElement parent)
        {
            this.parent = parent;
        }

        public SectionDefinition this[string name]
        {
            get
            {
                XmlElement e = Configuration.Named(parent, "section", name);
                return e == null ? null : new SectionDefinition(e);
            }
        }

        public SectionDefinition Add(string name)
        {
            XmlElement e = (XmlElement)parent.AppendChild(parent.OwnerDocument.CreateElement("section"));
            e.SetAttribute("name", name);
            return new SectionDefinition(e);
        }

        public void Remove(string name)
        {
            XmlElement e = Configuration.Named(parent, "section", name);
            if (e != null) parent.RemoveChild(e);
        }
    }

    public sealed class SectionDefinition
    {
        private readonly XmlElement element;

        internal SectionDefinition(XmlElement element)
        {
            this.element = element;
        }

        public string Name
        {
            get { return element.GetAttribute("name"); }
        }

        public string OverrideModeDefault
        {
            get { return element.HasAttribute("overrideModeDefault") ? element.GetAttribute("overrideModeDefault") : "Allow"; }
            set { element.SetAttribute("overrideModeDefault", value); }
        }
    }
}
