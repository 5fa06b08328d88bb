/*
 * Tests read settings from the test program's own config file through AppConfigService, and they
 * write and read values under a per-user registry key through RegistryConfigService. xUnit creates
 * a new instance for each test and calls Dispose after it, so every test starts with the key
 * removed. The tests for absent values rely on that. A final test checks how a build date is
 * derived from version numbers.
 */
using System;
using Lorbero.Configuration;
using Microsoft.Win32;
using Xunit;

namespace Lorbero.Configuration.Tests
{
    public class ConfigurationTests : IDisposable
    {
        /// <summary>
        /// SubKey is relative to HKEY_CURRENT_USER and is used for cleanup, while Key is the full
        /// path with the hive name, which the service takes.
        /// </summary>
        const string SubKey = @"Software\LorberoConfigurationTests";
        const string Key = @"HKEY_CURRENT_USER\" + SubKey;
        readonly RegistryConfigService registry = new RegistryConfigService();

        public void Dispose()
        {
            // Passing false keeps the delete from throwing when a test never created the key.
            Registry.CurrentUser.DeleteSubKeyTree(SubKey, false);
        }

        [Fact]
        public void ReadsSettingsOfTheRunningProgramsConfig()
        {
            var config = new AppConfigService();
            string value;
            // These tests expect the config file to hold "Name" as "Lorbero" and "Port" as 8080.
            Assert.True(config.TryGetValue("Name", out value));
            Assert.Equal("Lorbero", value);
            Assert.Equal("Lorbero", config.GetStringValue("Name"));
            Assert.Equal("Lorbero", config.GetStringValue("Name", null, "none"));
            Assert.Equal(8080, config.GetIntValue("Port"));
            Assert.Equal(8080, config.GetIntValue("Port", null, 1));
        }

        [Fact]
        public void MissingOrNonNumericSettingGivesTheDefault()
        {
            var config = new AppConfigService();
            Assert.Null(config.GetStringValue("Missing"));
            Assert.Equal("none", config.GetStringValue("Missing", null, "none"));
            Assert.Equal(0, config.GetIntValue("Missing"));
            // "Word" exists but is not numeric, and it yields the default just like a missing
            // setting.
            Assert.Equal(0, config.GetIntValue("Word"));
            Assert.Equal(7, config.GetIntValue("Missing", null, 7));
            Assert.Equal(7, config.GetIntValue("Word", null, 7));
        }

        [Fact]
        public void WritesAndReadsRegistryValues()
        {
            Assert.True(registry.SetValue(Key, "Count", 42));
            Assert.Equal(42, registry.GetValue(Key, "Count"));
            Assert.Equal(42, registry.GetIntValue(Key, "Count", 0));
            // The stored integer can also be read as its string form.
            Assert.Equal("42", registry.GetStringValue(Key, "Count", null));

            Assert.True(registry.SetValue(Key, "Title", "Proofs", RegistryValueKind.String));
            Assert.Equal("Proofs", registry.GetValue(Key, "Title", null));
            // The GetValue overload without a default gives 0 for a string value, while the
            // overload that takes a default returns the string itself.
            Assert.Equal(0, registry.GetValue(Key, "Title"));
            Assert.Equal(5, registry.GetIntValue(Key, "Title", 5));
            Assert.Equal("none", registry.GetValue(Key, "Missing", "none"));
            Assert.Equal(5, registry.GetIntValue(Key, "Missing", 5));
        }

        [Theory]
        [InlineData(1, true)]
        [InlineData(0, false)]
        [InlineData(null, false)]
        public void LoadConfigGivesResultOnValidOnlyForAStoredOne(int? stored, bool expected)
        {
            // The null row writes nothing, so it tests a missing value.
            if (stored.HasValue)
                registry.SetValue(Key, "Flag", stored.Value);
            // The given result comes back only for a stored 1, and otherwise its negation comes
            // back: a stored 0 or a missing value gives false for true and true for false.
            Assert.Equal(expected, registry.LoadConfig(Key, "Flag", true));
            Assert.Equal(!expected, registry.LoadConfig(Key, "Flag", false));
        }

        [Fact]
        public void BuildDateCountsDaysAndTwoSecondStepsFrom2000()
        {
            var parser = new AssemblyInfoParser();
            // Build 100 counts days from 1 Jan 2000, which gives 10 Apr 2000 because 2000 is a
            // leap year. Revision 1800 counts two-second steps, so 3600 seconds gives 01:00.
            Assert.Equal(new DateTime(2000, 4, 10, 1, 0, 0), parser.GetAssemblyBuildDateByVersion(new Version(1, 0, 100, 1800)));
            // This check passes only when the assembly was built within the day before the run.
            Assert.InRange(parser.GetExecutingAssemblyBuildDate(), DateTime.Now.AddDays(-1), DateTime.Now);
        }
    }
}
