using System;
using System.IO;
using T1DocWriterLib;
using Xunit;

namespace T1DocWriterLib.Tests
{
    public class ConfigsManagerErrorTests : IDisposable
    {
        private readonly string home = Path.Combine(Path.GetTempPath(), "t1home_" + Guid.NewGuid().ToString("N"));

        public ConfigsManagerErrorTests()
        {
            Directory.CreateDirectory(Path.Combine(home, "configfiles"));
        }

        public void Dispose()
        {
            Directory.Delete(home, true);
        }

        private static string LoadError(EnvironmentT1ConfigsManager manager)
        {
            return Assert.Throws<ApplicationException>(() => manager.EnvironmentT1Config).Message;
        }

        [Theory]
        [InlineData(null)]
        [InlineData("")]
        public void NoHomeFolderIsRefused(string folder)
        {
            Assert.Equal("Please specify an Installation Server Home Folder.", LoadError(new EnvironmentT1ConfigsManager(folder)));
        }

        [Fact]
        public void MissingHomeFolderIsRefused()
        {
            var missing = Path.Combine(home, "nothere");
            Assert.StartsWith(missing + " cannot be found.", LoadError(new EnvironmentT1ConfigsManager(missing)));
        }

        [Fact]
        public void MissingMasterFileThrowsOrGivesEmptyConfiguration()
        {
            Assert.StartsWith("Could not find Server Console configuration", LoadError(new EnvironmentT1ConfigsManager(home)));

            var lenient = new EnvironmentT1ConfigsManager(home) { ThrowExceptionForNoConfigurationFile = false };
            Assert.Equal(home, lenient.EnvironmentT1Config.InstallationServerHomeFolder);
            Assert.Empty(lenient.GetAlphabeticSortedDatabaseConfigurations());
        }

        [Fact]
        public void UnreadableMasterFilesAreReported()
        {
            var master = Path.Combine(home, "configfiles", "Master.t1config");
            File.WriteAllText(master, "");
            Assert.StartsWith("Could not load Server Console configuration", LoadError(new EnvironmentT1ConfigsManager(home)));

            File.WriteAllText(master, "<t1config><unclosed>");
            Assert.StartsWith("File found at '" + master + "' is not a valid", LoadError(new EnvironmentT1ConfigsManager(home)));

            File.WriteAllText(master, "!!9garbage");
            Assert.StartsWith("File found at '" + master + "' is not a valid", LoadError(new EnvironmentT1ConfigsManager(home)));
        }
    }
}
