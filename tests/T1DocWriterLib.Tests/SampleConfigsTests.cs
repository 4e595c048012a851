using System;
using System.IO;
using System.Linq;
using T1DocWriterLib;
using Xunit;

namespace T1DocWriterLib.Tests
{
    public class SampleConfigsTests
    {
        private static string Home(string suite, string env)
        {
            var dir = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(dir, "T1DocWriter.sln"))) dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar));
            return Path.Combine(dir, "tests", "data", suite, env);
        }

        [Fact]
        public void LoadsMasterConfigWithItsDatabases()
        {
            var manager = new EnvironmentT1ConfigsManager(Home("CES", "PROD"));
            var config = manager.EnvironmentT1Config;
            Assert.Equal(@"D:\T1\Data\CES\PROD", config.DataDirectory);
            Assert.Equal("Sc#Prod1", config.Password);
            Assert.True(config.SingleSignOn);

            var live = config.DatabaseConfigurations.Single(c => c.Name == "Live");
            Assert.True(live.HasMultipleDatabases);
            Assert.Equal(new[] { "TB", "A1", "P1" }, live.Databases.Select(d => d.SystemId));
            var archive = live.Databases.Single(d => d.SystemId == "A1");
            Assert.Equal("T1ARC", archive.DatabaseName);
            Assert.Equal("localhost", archive.ConnectionStringServerName);
            Assert.Equal("t1arc", archive.ConnectionStringUserName);
            Assert.Equal("Arc#Pass1", archive.ConnectionStringPassword);

            var ntier = config.DatabaseConfigurations.Single(c => c.Name == "Live NTier");
            Assert.True(ntier.NTier);
            Assert.Equal("http://localhost/T1PROD/ntier/AppServer.svc", ntier.ApplicationServerUri);
            Assert.Null(ntier.BrowserBasedAppsAppsUrl);
            Assert.Equal("TB", ntier.Databases.Single().SystemId);
        }

        [Fact]
        public void DecryptsAnEncryptedMasterConfig()
        {
            var home = Home("CES", "TEST");
            Assert.StartsWith("!!", File.ReadAllText(Path.Combine(home, "configfiles", "Master.t1config")));
            var config = new EnvironmentT1ConfigsManager(home).EnvironmentT1Config;
            var tb = config.DatabaseConfigurations.SelectMany(c => c.Databases).Single();
            Assert.Equal("T1TEST", tb.DatabaseName);
            Assert.Equal("t1test", tb.ConnectionStringUserName);
            Assert.Equal("Test#Pass1", tb.ConnectionStringPassword);
        }

        [Fact]
        public void ListsConfigurationsAndDatabasesSortedAndUnique()
        {
            var manager = new EnvironmentT1ConfigsManager(Home("CES", "PROD"));
            Assert.Equal(new[] { "Live", "Live NTier" }, manager.GetAlphabeticSortedDatabaseConfigurations().Select(c => c.Name));
            Assert.Equal(new[] { "Live", "Live NTier" }, manager.GetUniqueAlphabeticSortedDatabaseConfigurations().Select(c => c.Name));
            Assert.Equal(new[] { "PRPROD", "T1ARC", "T1PROD" }, manager.GetConfigurationUniqueSortedDatabases("Live").Select(d => d.DatabaseName));
            Assert.Empty(manager.GetConfigurationUniqueSortedDatabases("live"));
            // T1PROD stands in both configurations and is listed once.
            Assert.Equal(new[] { "PRPROD", "T1ARC", "T1PROD" }, manager.GetUniqueAlphabeticSortedDatabaseConfigurationsDatabases().Select(d => d.DatabaseName));
        }
    }
}
