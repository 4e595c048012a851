/*
 * Builds an in-memory model of an installation's server settings from the Master.t1config file
 * under the home folder's configfiles directory. The EnvironmentT1Config property loads the file
 * on first read and caches the result. Loading validates the folder, reads the file, decrypts it
 * when it starts with "!!", parses it as XML, then copies global elements and each named
 * configuration with its databases into settings objects. The public list methods all work on that
 * cached model to return configurations or databases sorted and de-duplicated by name. Set
 * ThrowExceptionForNoConfigurationFile before the first read, since the cached result is reused
 * afterwards.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
namespace T1DocWriterLib
{
    /// <summary>
    /// Loads the master configuration of an installation server home folder.
    /// The configuration file may be encrypted at rest; in that case it is
    /// decrypted through the CryptoFactory before it is parsed.
    /// </summary>
    public class EnvironmentT1ConfigsManager
    {
        /// <summary>
        /// Default application server URI, returned by GetApplicationServerUri whenever a
        /// configuration's ntier element is missing, unparsable or false.
        /// </summary>
        private const string nTierApplicationServerURI = "http://localhost/ci2/app";
        /// <summary>
        /// Subfolder of the installation server home folder that holds Master.t1config.
        /// </summary>
        private const string ConfigFilesDirectoryName = "configfiles";
        public EnvironmentT1ConfigsManager(string installationServerHomeFolder)
        {
            // The decryptor is created here; a subclass can replace it through the protected
            // setter before the configuration is first loaded.
            CryptoFactory = new CryptoFactory();
            this.installationServerHomeFolder = installationServerHomeFolder;
            // Defaults to strict mode, so a missing configuration file is an error unless a caller
            // opts out.
            ThrowExceptionForNoConfigurationFile = true;
        }
        /// <summary>
        /// When false, a missing Master.t1config yields a config carrying only the home folder
        /// instead of an exception. Validation of the folder itself still throws either way.
        /// </summary>
        public bool ThrowExceptionForNoConfigurationFile { get; set; }
        protected ICryptoFactory CryptoFactory { get; set; }
        private readonly string installationServerHomeFolder;
        public EnvironmentT1Config EnvironmentT1Config
        {
            // Lazy load: the first successful read is cached. If LoadT1Configs throws, nothing is
            // stored, so the next read tries the whole load again.
            get { return environmentT1Config ?? (environmentT1Config = LoadT1Configs()); }
        }
        private EnvironmentT1Config environmentT1Config;
        private EnvironmentT1Config LoadT1Configs()
        {
            // Checks the folder before building the path, so an empty or nonexistent folder fails
            // with its own message rather than a missing-file message.
            Validate();

            // For example, a home folder of C:\Srv resolves to C:\Srv\configfiles\Master.t1config.
            var ciConfigFilename = Path.Combine(installationServerHomeFolder, Path.Combine(ConfigFilesDirectoryName, "Master.t1config"));
            if (!File.Exists(ciConfigFilename))
            {
                if (ThrowExceptionForNoConfigurationFile)
                {
                    throw new ApplicationException(string.Format("Could not find Server Console configuration at {0}. Please specify a valid Installation Server Home Folder.", installationServerHomeFolder));
                }
                else
                {
                    // Fallback model with only the home folder set; none of the file-derived
                    // settings are filled in.
                    return new EnvironmentT1Config { InstallationServerHomeFolder = installationServerHomeFolder };
                }
            }

            var ciConfigFileDoc = LoadT1ConfigFile(ciConfigFilename);
            // LoadT1ConfigFile returns null only for an empty file; unreadable or unparsable
            // content throws from there instead.
            if (ciConfigFileDoc == null)
            {
                throw new ApplicationException(string.Format("Could not load Server Console configuration found at {0}. Please specify a valid Installation Server Home Folder.", installationServerHomeFolder));
            }

            return GetEnvironmentSettingsFromCiConfig(ciConfigFileDoc);
        }
        /// <summary>
        /// Guards that the home folder is non-empty and exists as a directory; each case throws an
        /// ApplicationException with its own message.
        /// </summary>
        private void Validate()
        {
            if (string.IsNullOrEmpty(installationServerHomeFolder))
            {
                throw new ApplicationException("Please specify an Installation Server Home Folder.");
            }

            if (!Directory.Exists(installationServerHomeFolder))
            {
                throw new ApplicationException(string.Format("{0} cannot be found. Please specify a valid Installation Server Home Folder.", installationServerHomeFolder));
            }
        }
        /// <summary>
        /// Keeps every configuration, duplicates included, ordered by Name with the default string
        /// comparer.
        /// </summary>
        public List<DatabaseConfigurationSettings> GetAlphabeticSortedDatabaseConfigurations()
        {
            return EnvironmentT1Config.DatabaseConfigurations.OrderBy(ciConfig => ciConfig.Name).ToList();
        }
        /// <summary>
        /// Keeps the first configuration for each name, compared case-insensitively, then sorts by
        /// name. For example, file order Prod, prod, Dev keeps Prod and Dev and returns Dev, Prod.
        /// </summary>
        public List<DatabaseConfigurationSettings> GetUniqueAlphabeticSortedDatabaseConfigurations()
        {

            var orderedConfigs = new List<DatabaseConfigurationSettings>();
            foreach (var databaseConfigurationSettings in EnvironmentT1Config.DatabaseConfigurations)
            {
                // Linear search over the kept list; the first occurrence in file order wins, so
                // later same-named configurations are dropped with their databases.
                if (orderedConfigs.Find(ciConfig => ciConfig.Name.ToLower() == databaseConfigurationSettings.Name.ToLower()) == null)
                {
                    orderedConfigs.Add(databaseConfigurationSettings);
                }
            }
            return orderedConfigs.OrderBy(ciConfig => ciConfig.Name).ToList();
        }

        /// <summary>
        /// Merges databases from every configuration whose name matches exactly (case-sensitive),
        /// de-duplicated by database name ignoring case. Result is ordered by the lower-cased name;
        /// an unknown configuration name yields an empty list.
        /// </summary>
        public List<DatabaseConfigurationSettingsDatabase> GetConfigurationUniqueSortedDatabases(string configurationName)
        {
            var sortedList = new SortedList<string, DatabaseConfigurationSettingsDatabase>();

            foreach (var config in EnvironmentT1Config.DatabaseConfigurations)
            {
                if (config.Name != configurationName)
                {
                    continue;
                }

                foreach (var database in config.Databases)
                {
                    // The lower-cased name is both the uniqueness key and the sort key. Databases
                    // Sales and sales therefore collapse into one entry, and the first one met is
                    // kept.
                    var key = database.DatabaseName.ToLowerInvariant();
                    if (!sortedList.ContainsKey(key))
                    {
                        sortedList.Add(key, database);
                    }
                }
            }
            // SortedList keeps keys ordered, so Values already come back in lower-case name order.
            return new List<DatabaseConfigurationSettingsDatabase>(sortedList.Values);
        }

        /// <summary>
        /// Collects databases across all configurations, keeping the first database for each name
        /// compared case-insensitively, then sorts by the kept instance's own DatabaseName. Which
        /// instance survives depends on configuration order in the file.
        /// </summary>
        public List<DatabaseConfigurationSettingsDatabase> GetUniqueAlphabeticSortedDatabaseConfigurationsDatabases()
        {
            var orderedDatabases = new List<DatabaseConfigurationSettingsDatabase>();
            foreach (var databaseConfigurationSettings in EnvironmentT1Config.DatabaseConfigurations)
            {
                var databaseConfigurationSettingsDatabases = databaseConfigurationSettings.Databases;
                foreach (var databaseConfigurationSettingsDatabase in databaseConfigurationSettingsDatabases)
                {
                    if (orderedDatabases.Find(ciDatabase => ciDatabase.DatabaseName.ToLower() == databaseConfigurationSettingsDatabase.DatabaseName.ToLower()) == null)
                    {
                        orderedDatabases.Add(databaseConfigurationSettingsDatabase);
                    }
                }
            }
            return orderedDatabases.OrderBy(ciDatabase => ciDatabase.DatabaseName).ToList();
        }

        /// <summary>
        /// Global settings come from the first matching element anywhere in the document, since
        /// Descendants searches the whole tree. Each is required: First throws when the element is
        /// missing, and Convert.ToBoolean throws on text other than true or false. These exceptions
        /// are not wrapped here.
        /// </summary>
        private EnvironmentT1Config GetEnvironmentSettingsFromCiConfig(XContainer masterT1ConfigFileDoc)
        {
            var environmentT1Config = new EnvironmentT1Config
            {
                InstallationServerHomeFolder = installationServerHomeFolder,
                CustomDirectory = masterT1ConfigFileDoc.Descendants("customdir").First().Value,
                DataDirectory = masterT1ConfigFileDoc.Descendants("datadir").First().Value,
                SystemDirectory = masterT1ConfigFileDoc.Descendants("systemdiroverride").First().Value,
                SmartClientURIDirectory = masterT1ConfigFileDoc.Descendants("smartclientstarturi").First().Value,
                Password = masterT1ConfigFileDoc.Descendants("config").First().FirstAttribute.Value,
                EnableDirectUpgrade = Convert.ToBoolean(masterT1ConfigFileDoc.Descendants("enable-direct-upgrade").First().Value),
                EnablePackageFinaliseSchemaUpdate = Convert.ToBoolean(masterT1ConfigFileDoc.Descendants("enable-package-finalise-schema-update").First().Value),
                MailTransport = masterT1ConfigFileDoc.Descendants("mailtransportprovider").First().Value,
                SMTPMailServer = masterT1ConfigFileDoc.Descendants("smtpmailserver").First().Value,
                RelayUser = masterT1ConfigFileDoc.Descendants("smtpmailserverusername").First().Value,
                UserMailAddresses = Convert.ToBoolean(masterT1ConfigFileDoc.Descendants("usermailaddresses").First().Value),
                SMTPDefaultMailSender = masterT1ConfigFileDoc.Descendants("smtpdefaultmailsender").First().Value,
                DPMailTransport = masterT1ConfigFileDoc.Descendants("dpmailtransportprovider").First().Value,
                DPSMTPMailServer = masterT1ConfigFileDoc.Descendants("dpsmtpmailserver").First().Value,
                DPRelayUser = masterT1ConfigFileDoc.Descendants("dpsmtpmailserverusername").First().Value,
                DPUserMailAddresses = Convert.ToBoolean(masterT1ConfigFileDoc.Descendants("dpusermailaddresses").First().Value),
                DPSMTPDefaultMailSender = masterT1ConfigFileDoc.Descendants("dpsmtpdefaultmailsender").First().Value,
                SingleSignOn = Convert.ToBoolean(masterT1ConfigFileDoc.Descendants("enabled").First().Value),
                ValidDomains = masterT1ConfigFileDoc.Descendants("valid-domains").First().Value,
                CPRURI = masterT1ConfigFileDoc.Descendants("productregisteruri").First().Value,
                CPRTimeout = masterT1ConfigFileDoc.Descendants("productregistertimeout").First().Value,
            };

            // Only configuration elements nested under a configurations element are read; each
            // becomes one DatabaseConfigurationSettings in document order.
            var databaseConfigurationList = masterT1ConfigFileDoc.Descendants("configurations").Descendants("configuration");
            foreach (var configurationElement in databaseConfigurationList)
            {
                var configurationNameAttribute = configurationElement.Attribute("name");
                // Configurations without a name attribute are skipped silently rather than failing
                // the load.
                if (configurationNameAttribute == null)
                {
                    continue;
                }

                var databaseConfigurationSettings = new DatabaseConfigurationSettings
                {
                    Name = configurationNameAttribute.Value,
                };
                // Id mirrors the name attribute; AddDatabases uses it to identify the
                // configuration in error messages.
                databaseConfigurationSettings.Id = databaseConfigurationSettings.Name;
                databaseConfigurationSettings.ApplicationServerUri = GetApplicationServerUri(configurationElement);
                databaseConfigurationSettings.BrowserBasedAppsAppsUrl = GetBrowserBasedAppsUrl(configurationElement);
                databaseConfigurationSettings.BrowserBasedAppsEnvironmentId = GetBrowserBasedAppsEnvironmentId(configurationElement);
                databaseConfigurationSettings.BrowserBasedAppsTryBrowserWorkplaceLinks = GetBrowserBasedAppsTryBrowserWorkplaceLinks(configurationElement);
                // NTier and ApplicationServerUri both read the ntier element; when it is true, an
                // app-server-uri element becomes required.
                databaseConfigurationSettings.NTier = GetNTier(configurationElement);
                // Must be set before AddDatabases, which branches on it to choose single or
                // per-system-id database reading.
                databaseConfigurationSettings.HasMultipleDatabases = GetHasMultipleDatabases(configurationElement);
                databaseConfigurationSettings.ShowDomainCombo = GetShowDomainCombo(configurationElement);
                databaseConfigurationSettings.SchemaVersionCheckMode = GetSchemaVersionCheckMode(configurationElement);
                databaseConfigurationSettings.AllowDBUtilitiesAutoLogin = GetDBUtilityAutoLogin(configurationElement);
                databaseConfigurationSettings.CPRProductSet = GetCPRProductSet(configurationElement);
                databaseConfigurationSettings.DASServerPassword = GetDASServerPassword(configurationElement);
                databaseConfigurationSettings.DASServerURL = GetDASServerURL(configurationElement);

                databaseConfigurationSettings.ECMProxyHome = GetECMProxyHome(configurationElement);
                databaseConfigurationSettings.ECMZopeHome = GetECMZopeHome(configurationElement);
                databaseConfigurationSettings.ECMZopeServiceUser = GetECMZopeServiceUser(configurationElement);
                databaseConfigurationSettings.URLForMasterSpellingServer = GetURLForMasterSpellingServer(configurationElement);
                databaseConfigurationSettings.NetworkServerDrive = GetNetworkServerDrive(configurationElement);

                // Databases are attached after all scalar settings so HasMultipleDatabases is
                // already known.
                AddDatabases(databaseConfigurationSettings, configurationElement);
                environmentT1Config.DatabaseConfigurations.Add(databaseConfigurationSettings);
            }
            return environmentT1Config;
        }

        /// <summary>
        /// Single-database mode reads one database from the whole configuration element under
        /// system id "TB". Multi-database mode reads one database from each systemid element's
        /// subtree, using its name attribute. In both modes, databases with an empty connection
        /// string are left out.
        /// </summary>
        private void AddDatabases(DatabaseConfigurationSettings databaseConfigurationSettings, XElement configurationElement)
        {
            DatabaseConfigurationSettingsDatabase databaseConfigurationSettingsDatabase;

            if (!databaseConfigurationSettings.HasMultipleDatabases)
            {
                // Searches the entire configuration subtree, so the first databasename,
                // connectionstring, databasetype and providertype found anywhere under it are
                // used.
                databaseConfigurationSettingsDatabase = GetDatabaseConfigurationSettingsDatabase("TB", configurationElement);
                if (!string.IsNullOrEmpty(databaseConfigurationSettingsDatabase.ConnectionString))
                {
                    databaseConfigurationSettings.Databases.Add(databaseConfigurationSettingsDatabase);
                }
            }
            else
            {
                var systemIdList = configurationElement.Descendants("systemid");
                foreach (var systemIdElement in systemIdList)
                {
                    // Any failure while reading a system id is rethrown with the configuration and
                    // system id in the message; a system id with no name attribute shows it empty.
                    try
                    {
                        // A systemid without a name attribute throws here and lands in the catch
                        // below.
                        databaseConfigurationSettingsDatabase = GetDatabaseConfigurationSettingsDatabase(systemIdElement.Attribute("name").Value, systemIdElement);
                        if (!string.IsNullOrEmpty(databaseConfigurationSettingsDatabase.ConnectionString))
                        {
                            databaseConfigurationSettings.Databases.Add(databaseConfigurationSettingsDatabase);
                        }
                    }
                    catch (Exception ex)
                    {
                        // The original exception is kept as the inner exception. For configuration
                        // Prod and system id AB, the message is "Configuration Prod - AB is
                        // invalid".
                        throw new ApplicationException(string.Format("Configuration {0} - {1} is invalid", databaseConfigurationSettings.Id, systemIdElement.Attribute("name")?.Value), ex);
                    }
                }
            }
        }

        /// <summary>
        /// Requires databasename, connectionstring, databasetype and providertype somewhere under
        /// the given element; reading Value on a missing one throws.
        /// </summary>
        private DatabaseConfigurationSettingsDatabase GetDatabaseConfigurationSettingsDatabase(string systemId, XElement configurationElement)
        {
            // Rejects a null element before any lookups.
            if (configurationElement == null) throw new ArgumentNullException("configurationElement");

            var databaseConfigurationSettingsDatabase = new DatabaseConfigurationSettingsDatabase
            {
                SystemId = systemId,
                DatabaseName = GetDatabaseName(configurationElement),
                DatabaseType = GetDataBaseType(configurationElement),
                ConnectionString = GetDatabaseConnectionString(configurationElement),
                ProviderType = GetProviderType(configurationElement)
            };

            // Server, user and password are derived only when a connection string exists;
            // otherwise they stay unset.
            if (!string.IsNullOrEmpty(databaseConfigurationSettingsDatabase.ConnectionString))
            {
                // Each of these three helpers re-parses the connection string through
                // GetConnectionStringValues.
                databaseConfigurationSettingsDatabase.ConnectionStringServerName = GetDataBaseConnectionStringServerName(databaseConfigurationSettingsDatabase.ConnectionString);
                databaseConfigurationSettingsDatabase.ConnectionStringUserName = GetDataBaseConnectionStringUserName(databaseConfigurationSettingsDatabase.ConnectionString);
                databaseConfigurationSettingsDatabase.ConnectionStringPassword = GetDataBaseConnectionStringPassword(databaseConfigurationSettingsDatabase.ConnectionString);
            }

            return databaseConfigurationSettingsDatabase;
        }

        /// <summary>
        /// The element is required; FirstOrDefault yields null when absent, and reading Value then
        /// throws.
        /// </summary>
        private string GetDatabaseName(XContainer configurationElement)
        {
            var databaseConnectionElement = configurationElement.Descendants("databasename").FirstOrDefault();
            return databaseConnectionElement.Value;
        }

        private string GetDatabaseConnectionString(XContainer configurationElement)
        {
            var databaseConnectionElement = configurationElement.Descendants("connectionstring").FirstOrDefault();
            return databaseConnectionElement.Value;
        }

        private string GetDataBaseType(XContainer configurationElement)
        {
            var databaseConnectionElement = configurationElement.Descendants("databasetype").FirstOrDefault();
            return databaseConnectionElement.Value;
        }

        /// <summary>
        /// Optional: returns null when the c2-application-url element is absent.
        /// </summary>
        private string GetBrowserBasedAppsUrl(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("c2-application-url").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetProviderType(XContainer configurationElement)
        {
            var databaseConnectionElement = configurationElement.Descendants("providertype").FirstOrDefault();
            return databaseConnectionElement.Value;
        }

        /// <summary>
        /// Splits a connection string into a map with lower-cased keys. Trailing semicolons are
        /// trimmed first, each part splits only at its first '=', keys and values are not trimmed,
        /// and the first occurrence of a key wins. For example, "Data Source=srv;PWD=a=b;" gives
        /// "data source"-&gt;"srv" and "pwd"-&gt;"a=b".
        /// </summary>
        private Dictionary<string, string> GetConnectionStringValues(string databaseConnectionString)
        {
            databaseConnectionString = databaseConnectionString.TrimEnd(';');
            var map = new Dictionary<string, string>();
            var tokens = databaseConnectionString.Split(';');
            foreach (var token in tokens)
            {
                // The limit of 2 keeps '=' characters inside values, such as password text.
                var innerTokens = token.Split(new[] { '=' }, 2);
                var key = innerTokens[0].ToLowerInvariant();
                // A part with no '=' maps to an empty string, and an empty part (from ";;")
                // becomes the key "".
                var value = string.Empty;
                if (innerTokens.Length > 1)
                {
                    value = innerTokens[1];
                }
                if (!map.ContainsKey(key))
                {
                    map.Add(key, value);
                }
            }
            return map;
        }

        private string GetDataBaseConnectionStringServerName(string databaseConnectionString)
        {
            var connectionStringValues = GetConnectionStringValues(databaseConnectionString);
            string value;
            // Returns null when no "data source" key exists; a key written with surrounding spaces
            // will not match.
            connectionStringValues.TryGetValue("data source", out value);
            return value;
        }

        private string GetDataBaseConnectionStringUserName(string databaseConnectionString)
        {
            var connectionStringValues = GetConnectionStringValues(databaseConnectionString);
            string value;
            // Prefers "user id" and falls back to "uid"; null if neither key is present.
            connectionStringValues.TryGetValue("user id", out value);
            if (value == null)
            {
                connectionStringValues.TryGetValue("uid", out value);
            }
            return value;
        }

        private string GetDataBaseConnectionStringPassword(string databaseConnectionString)
        {
            var connectionStringValues = GetConnectionStringValues(databaseConnectionString);
            string value;
            // Prefers "password" and falls back to "pwd"; null if neither key is present.
            connectionStringValues.TryGetValue("password", out value);
            if (value == null)
            {
                connectionStringValues.TryGetValue("pwd", out value);
            }
            return value;
        }

        private bool GetBrowserBasedAppsTryBrowserWorkplaceLinks(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("c2-show-try-browser-workplace-links").FirstOrDefault();
            if (element == null) return false;
            // Absent means false; present text must be true or false, or Convert.ToBoolean throws.
            return Convert.ToBoolean(element.Value);
        }

        private string GetBrowserBasedAppsEnvironmentId(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("c2-environment-id").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        /// <summary>
        /// Tolerant parse: absent, unparsable or false text all give false, so only text that
        /// bool.TryParse reads as true enables multi-database mode.
        /// </summary>
        private bool GetHasMultipleDatabases(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("hasmultipledatabases").FirstOrDefault();
            if (element == null)
            {
                return false;
            }

            bool result;
            if (!bool.TryParse(element.Value, out result) || !result)
            {
                return false;
            }
            return true;
        }

        private bool GetShowDomainCombo(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("showdomainscombo").FirstOrDefault();
            if (element == null) return false;
            // Absent means false; present text must parse as a boolean or Convert.ToBoolean
            // throws.
            return Convert.ToBoolean(element.Value);
        }

        /// <summary>
        /// Uses the same tolerant rule as GetHasMultipleDatabases: only text that parses as true
        /// gives true.
        /// </summary>
        private bool GetNTier(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ntier").FirstOrDefault();
            if (element == null)
            {
                return false;
            }

            bool result;
            if (!bool.TryParse(element.Value, out result) || !result)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the default URI unless ntier parses as true. In that case, the first
        /// app-server-uri under an app-server element is returned and is required.
        /// </summary>
        private string GetApplicationServerUri(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ntier").FirstOrDefault();
            if (element == null)
            {
                return nTierApplicationServerURI;
            }

            bool result;
            if (!bool.TryParse(element.Value, out result) || !result)
            {
                return nTierApplicationServerURI;
            }

            // Reading Value throws when ntier is true but no app-server-uri element exists.
            var appServerElement = configurationElement.Descendants("app-server").Descendants("app-server-uri").FirstOrDefault();
            return appServerElement.Value;
        }

        /// <summary>
        /// Optional: null when the dasserverpassword element is absent.
        /// </summary>
        private string GetDASServerPassword(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("dasserverpassword").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetDASServerURL(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("dasserverurl").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetECMProxyHome(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("proxyhome").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetECMZopeHome(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("instancehome").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetECMZopeServiceUser(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ecmdasserviceuser").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetURLForMasterSpellingServer(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ecmspellingurl").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        private string GetNetworkServerDrive(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ecmnetworkserverdrive").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        /// <summary>
        /// Optional: null when absent; the text is returned as is, without interpretation.
        /// </summary>
        private string GetSchemaVersionCheckMode(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("schemaversioncheckmode").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        /// <summary>
        /// Absent means false; present text must parse as a boolean or Convert.ToBoolean throws.
        /// </summary>
        private bool GetDBUtilityAutoLogin(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("allowdbutilitiesautologin").FirstOrDefault();
            if (element == null) return false;
            return Convert.ToBoolean(element.Value);
        }

        private string GetDatabaseConfigDetails(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("ntier").FirstOrDefault();
            if (element == null)
            {
                return nTierApplicationServerURI;
            }

            bool result;
            if (!bool.TryParse(element.Value, out result) || !result)
            {
                return nTierApplicationServerURI;
            }

            var appServerElement = configurationElement.Descendants("app-server").Descendants("app-server-uri").FirstOrDefault();
            return appServerElement.Value;
        }

        /// <summary>
        /// Optional: null when the productregisterproductset element is absent.
        /// </summary>
        private string GetCPRProductSet(XContainer configurationElement)
        {
            var element = configurationElement.Descendants("productregisterproductset").FirstOrDefault();
            if (element == null) return null;
            return element.Value;
        }

        /// <summary>
        /// Reads the whole file as text. Empty content returns null; otherwise the result is a
        /// parsed document, or an ApplicationException naming the path.
        /// </summary>
        private XDocument LoadT1ConfigFile(string path)
        {
            var content = File.ReadAllText(path);
            if (string.IsNullOrEmpty(content)) return null;
            try
            {
                // A leading "!!" marks encrypted content, and the full text, marker included, is
                // passed to Decrypt. A one-character file makes Substring throw, which the catch
                // below reports as an invalid configuration file.
                if (content.Substring(0, 2) == "!!")
                {
                    content = CryptoFactory.Decrypt(content);
                }
                return XDocument.Parse(content);
            }
            catch (Exception ex)
            {
                // Decryption failures and XML parse errors are both wrapped here, with the
                // original exception kept as the inner exception.
                throw new ApplicationException(string.Format("File found at '{0}' is not a valid Server Console configuration file.", path), ex);
            }
        }
    }
}
