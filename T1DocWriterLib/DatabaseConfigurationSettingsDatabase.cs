/*
 * Holds one database's connection details as settable strings and adds a read-only, human-readable
 * name for its DatabaseType.
 */
namespace T1DocWriterLib
{
    public class DatabaseConfigurationSettingsDatabase
    {
        public string SystemId { get; set; }
        public string ConnectionString { get; set; }
        public string ConnectionStringServerName { get; set; }
        public string ConnectionStringUserName { get; set; }
        public string ConnectionStringPassword { get; set; }
        public string DatabaseName { get; set; }
        public string DatabaseType { get; set; }
        public string DatabaseTypeDescription
        {
            get
            {
                // Matching is exact and case-sensitive: "ORACLE" gives "Oracle", "SQLSERV" gives
                // "SqlServer", and anything else, such as "oracle" or a null DatabaseType, falls
                // to "Unknown".
                switch (DatabaseType)
                {
                    case "ORACLE":
                        return "Oracle";
                    case "SQLSERV":
                        return "SqlServer";
                    default:
                        return "Unknown";
                }
            }
        }
        public string ProviderType { get; set; }
    }
}
