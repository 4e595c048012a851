/*
 * Holds one named configuration entry as plain settable properties, plus a collection of
 * per-database connection records. Only the collection is set up on construction; every other
 * property keeps its default (null for strings, false for booleans) until a caller assigns it.
 * Because Databases has a private setter, callers fill the collection it returns instead of
 * replacing it.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace T1DocWriterLib
{
    public class DatabaseConfigurationSettings
    {
        public DatabaseConfigurationSettings()
        {
            // Created here so Databases is non-null right after construction, and entries can be
            // added straight away.
            Databases = new Collection<DatabaseConfigurationSettingsDatabase>();
        }

        public string Id { get; set; }
        public string Name { get; set; }
        public bool Selected { get; set; }
        public bool NTier { get; set; }
        public string ApplicationServerUri { get; set; }
        public string BrowserBasedAppsEnvironmentId { get; set; }
        public string BrowserBasedAppsAppsUrl { get; set; }
        public bool BrowserBasedAppsTryBrowserWorkplaceLinks { get; set; }
        public string ProductRegisterProductSet { get; set; }
        /// <summary>
        /// Stored on its own; nothing here derives it from or checks it against the number of
        /// entries in Databases.
        /// </summary>
        public bool HasMultipleDatabases { get; set; }
        public bool ShowDomainCombo { get; set; }
        public string SchemaVersionCheckMode { get; set; }
        public bool AllowDBUtilitiesAutoLogin { get; set; }
        public string CPRProductSet { get; set; }
        public string DASServerPassword { get; set; }
        public string DASServerURL { get; set; }
        public string ECMProxyHome { get; set; }
        public string ECMZopeHome { get; set; }
        public string ECMZopeServiceUser { get; set; }
        public string URLForMasterSpellingServer { get; set; }
        public string NetworkServerDrive { get; set; }
        public ICollection<DatabaseConfigurationSettingsDatabase> Databases { get; private set; }
    }
}
