/*
 * Installs and removes an IIS authentication section and its modules by editing IIS's
 * configuration through ServerManager. CommonPart only reads: it checks that
 * applicationHost.config exists and reports whether the section is declared. Install copies the
 * schema file from beside the assembly into IIS's schema folder, then declares the section,
 * registers the runtime module and the IIS Manager provider and module, and commits once.
 * Uninstall runs the same steps in reverse: it clears the section's stored values before removing
 * its declaration, commits, and only then deletes the schema file. The helpers at the end make a
 * repeated run add no duplicates and fail on no absent entry.
 */
using System;
using System.IO;
using Microsoft.Web.Administration;
using Torlatix.WelleLia.Authentication.Net20;
using Torlatix.WelleLia.Authentication.Net20.Management;

namespace Torlatix.WelleLia.Authentication
{
    /// <summary>
    /// Setup steps of the authentication module, run by the install tool: the schema of the
    /// section, its declaration, the runtime module and the IIS Manager registration. Progress is
    /// written to Console, which the install tool sends to its log file.
    /// </summary>
    public static class InstallTool
    {
        /// <summary>
        /// IIS's configuration folder (applicationHost.config, administration.config, schema/);
        /// the environment variable IIS_CONFIG_FOLDER overrides the system's inetsrv/config.
        /// </summary>
        private static string ConfigFolder
        {
            get
            {
                // An unset variable and an empty one are treated alike, since IsNullOrEmpty is
                // true for both, and both fall back to the system folder.
                string folder = Environment.GetEnvironmentVariable(ServerManager.ConfigFolderVariable);
                return string.IsNullOrEmpty(folder) ? Path.Combine(Environment.SystemDirectory, "inetsrv", "config") : folder;
            }
        }

        private static string SectionGroupPath
        {
            // Keeps everything before the last '/': for "a/b/c" LastIndexOf gives 3 and
            // Substring(0, 3) gives "a/b". A section name with no '/' makes LastIndexOf return -1,
            // and Substring then throws ArgumentOutOfRangeException.
            get { return CustomAuthenticationSection.SectionName.Substring(0, CustomAuthenticationSection.SectionName.LastIndexOf('/')); }
        }

        /// <summary>
        /// Runs before any switch is read: finds the IIS configuration and reports what is
        /// installed. It changes nothing; it fails when IIS's configuration is not there.
        /// </summary>
        public static void CommonPart()
        {
            string applicationHost = Path.Combine(ConfigFolder, "applicationHost.config");
            Console.WriteLine("IIS configuration folder: " + ConfigFolder);
            // Tested before any ServerManager is created, so a machine without IIS fails with a
            // plain file error that names the missing path.
            if (!File.Exists(applicationHost))
            {
                throw new FileNotFoundException("IIS 7 or later is not installed here: no applicationHost.config.", applicationHost);
            }
            using (ServerManager manager = new ServerManager())
            {
                // create is false, so reporting adds no section groups, and nothing is committed
                // here.
                SectionGroup group = FindGroup(manager.GetApplicationHostConfiguration(), false);
                bool declared = group != null && group.Sections[Resource.AuthenticationConfigSectionName] != null;
                Console.WriteLine("Section " + CustomAuthenticationSection.SectionName + (declared ? " is declared" : " is not declared"));
            }
        }

        public static void Install()
        {
            // The schema is read from the folder this assembly was loaded from, so the file has to
            // ship next to it.
            string source = Path.Combine(Path.GetDirectoryName(typeof(InstallTool).Assembly.Location), Resource.SchemaFileName);
            string target = Path.Combine(Path.Combine(ConfigFolder, "schema"), Resource.SchemaFileName);
            // CreateDirectory does nothing when the folder already exists, and the overwrite flag
            // lets a repeated install replace an older schema.
            Directory.CreateDirectory(Path.GetDirectoryName(target));
            File.Copy(source, target, true);
            Console.WriteLine("Schema copied to " + target);

            using (ServerManager manager = new ServerManager())
            {
                Configuration applicationHost = manager.GetApplicationHostConfiguration();
                SectionGroup group = FindGroup(applicationHost, true);
                // Skipped when the section is already declared, so a second install leaves the
                // existing declaration and its OverrideModeDefault as they are.
                if (group.Sections[Resource.AuthenticationConfigSectionName] == null)
                {
                    // Locked below the server level, like IIS's own authentication sections.
                    group.Sections.Add(Resource.AuthenticationConfigSectionName).OverrideModeDefault = "Deny";
                }
                Console.WriteLine("Section declared: " + CustomAuthenticationSection.SectionName);

                // No type is passed, so the entry gets only a name attribute. AddEntry returns
                // early when an entry with the same name, compared case-insensitively, already
                // exists.
                AddEntry(applicationHost.GetSection("system.webServer/modules").GetCollection(), Resource.ConfigModuleName, null);
                Console.WriteLine("Module registered: " + Resource.ConfigModuleName);

                Configuration administration = manager.GetAdministrationConfiguration();
                AddEntry(administration.GetSection("moduleProviders").GetCollection(), Resource.ConfigModuleProviderName,
                    typeof(CustomAuthenticationModuleProvider).AssemblyQualifiedName);
                AddEntry(administration.GetSection("modules").GetCollection(), Resource.ConfigAdminModuleName, null);
                Console.WriteLine("Module provider registered with the IIS Manager: " + Resource.ConfigModuleProviderName);

                // Edits to both configuration files are saved in this one call. An exception
                // before it leaves the configuration unchanged, but the schema file has already
                // been copied by then.
                manager.CommitChanges();
            }
        }

        public static void Uninstall()
        {
            using (ServerManager manager = new ServerManager())
            {
                Configuration administration = manager.GetAdministrationConfiguration();
                // The IIS Manager entries are removed first, in the reverse of the order Install
                // adds them.
                RemoveEntry(administration.GetSection("modules").GetCollection(), Resource.ConfigAdminModuleName);
                RemoveEntry(administration.GetSection("moduleProviders").GetCollection(), Resource.ConfigModuleProviderName);
                Console.WriteLine("Module provider unregistered from the IIS Manager: " + Resource.ConfigModuleProviderName);

                Configuration applicationHost = manager.GetApplicationHostConfiguration();
                RemoveEntry(applicationHost.GetSection("system.webServer/modules").GetCollection(), Resource.ConfigModuleName);
                Console.WriteLine("Module unregistered: " + Resource.ConfigModuleName);

                SectionGroup group = FindGroup(applicationHost, false);
                // Both checks let a repeated uninstall run: a missing group or section skips the
                // value and declaration cleanup.
                if (group != null && group.Sections[Resource.AuthenticationConfigSectionName] != null)
                {
                    // The values the IIS Manager wrote, at server level and in each <location>, go
                    // first: IIS refuses a section that is no longer declared.
                    applicationHost.GetSection(CustomAuthenticationSection.SectionName).RevertToParent();
                    // Visits each location path in the file, whether or not that path sets this
                    // section.
                    foreach (string location in applicationHost.GetLocationPaths())
                    {
                        applicationHost.GetSection(CustomAuthenticationSection.SectionName, location).RevertToParent();
                    }
                    group.Sections.Remove(Resource.AuthenticationConfigSectionName);
                }
                Console.WriteLine("Section values and declaration removed: " + CustomAuthenticationSection.SectionName);

                // Committed before the schema file is deleted, so if the commit throws, the schema
                // stays in place.
                manager.CommitChanges();
            }

            string schema = Path.Combine(Path.Combine(ConfigFolder, "schema"), Resource.SchemaFileName);
            // A missing schema file is not an error, so uninstall can run twice.
            if (File.Exists(schema))
            {
                File.Delete(schema);
            }
            Console.WriteLine("Schema removed: " + schema);
        }

        /// <summary>
        /// The section group that holds the section (system.webServer/security/authentication),
        /// created on the way when asked to.
        /// </summary>
        private static SectionGroup FindGroup(Configuration configuration, bool create)
        {
            SectionGroup group = configuration.RootSectionGroup;
            // Walks the path one segment at a time from the root: for "a/b" it looks up "a" and
            // then "b" under it.
            foreach (string name in SectionGroupPath.Split('/'))
            {
                SectionGroup child = group.SectionGroups[name];
                if (child == null)
                {
                    if (!create)
                    {
                        // With create false, the first missing segment ends the walk with null,
                        // and callers have to check for that.
                        return null;
                    }
                    child = group.SectionGroups.Add(name);
                }
                group = child;
            }
            return group;
        }

        private static ConfigurationElement FindEntry(ConfigurationElementCollection collection, string name)
        {
            foreach (ConfigurationElement element in collection)
            {
                // A missing name attribute casts to null and fails the comparison. Otherwise the
                // first entry that matches case-insensitively is returned.
                if (string.Equals((string)element["name"], name, StringComparison.OrdinalIgnoreCase))
                {
                    return element;
                }
            }
            return null;
        }

        private static void AddEntry(ConfigurationElementCollection collection, string name, string type)
        {
            if (FindEntry(collection, name) != null)
            {
                return;
            }
            // Entries are created as "add" elements. The type attribute is written only when a
            // type is given and is left absent otherwise.
            ConfigurationElement element = collection.CreateElement("add");
            element["name"] = name;
            if (type != null)
            {
                element["type"] = type;
            }
            collection.Add(element);
        }

        private static void RemoveEntry(ConfigurationElementCollection collection, string name)
        {
            // An absent name is ignored, so removing the same entry twice does no harm.
            ConfigurationElement element = FindEntry(collection, name);
            if (element != null)
            {
                collection.Remove(element);
            }
        }
    }
}
