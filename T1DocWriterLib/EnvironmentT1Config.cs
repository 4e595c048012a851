/*
 * Holds the settings for one named environment: directories, upgrade flags, two parallel groups of
 * SMTP mail settings, sign-on options, a URI with a timeout, and a list of database
 * configurations. Every member is an auto-property with no validation, so the values are exactly
 * what callers assign.
 */
using System.Collections.Generic;

namespace T1DocWriterLib
{
    public class EnvironmentT1Config
    {
        /// <summary>
        /// Starting with an empty list means a new instance never has a null
        /// DatabaseConfigurations, so callers can add items straight away.
        /// </summary>
        public EnvironmentT1Config()
        {
            DatabaseConfigurations = new List<DatabaseConfigurationSettings>();
        }
        public string Name { get; set; }
        public string CustomDirectory { get; set; }
        public string DataDirectory { get; set; }
        public string SystemDirectory { get; set; }
        public string SmartClientURIDirectory { get; set; }
        public string Password { get; set; }
        public string InstallationServerHomeFolder { get; set; }

        public bool EnableDirectUpgrade { get; set; }
        public bool EnablePackageFinaliseSchemaUpdate { get; set; }

        // SMTP Config
        public string MailTransport { get; set; }
        public string SMTPMailServer { get; set; }
        public string RelayUser { get; set; }
        public bool UserMailAddresses { get; set; }
        public string SMTPDefaultMailSender { get; set; }

        /// <summary>
        /// These mirror the SMTP settings above under a DP prefix; nothing in this class links or
        /// defaults one group from the other.
        /// </summary>
        public string DPMailTransport { get; set; }
        public string DPSMTPMailServer { get; set; }
        public string DPRelayUser { get; set; }
        public bool DPUserMailAddresses { get; set; }
        public string DPSMTPDefaultMailSender { get; set; }

        // WS Login Config
        public bool SingleSignOn { get; set; }
        public string ValidDomains { get; set; }

        public string CPRURI { get; set; }
        /// <summary>
        /// The timeout is kept as text, so any parsing or choice of units is left to whoever reads
        /// it.
        /// </summary>
        public string CPRTimeout { get; set; }
                
        /// <summary>
        /// The private setter stops outside code from replacing the list, but items can still be
        /// added or removed through ICollection.
        /// </summary>
        public ICollection<DatabaseConfigurationSettings> DatabaseConfigurations { get; private set; }
    }
}
