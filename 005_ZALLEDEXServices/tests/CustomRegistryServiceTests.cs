/*
 * Checks the registry behaviour through ICustomRegistryService backed by CustomRegistryService.
 * xUnit makes a new instance for each test and calls Dispose afterwards, which deletes the key, so
 * tests of missing values start clean.
 */
using System;
using Microsoft.Win32;
using Xunit;
using ZALLEDEX.Services.Core;
using ZALLEDEX.Services.Interfaces;

namespace ZALLEDEX.Services.Tests
{
    public class CustomRegistryServiceTests : IDisposable
    {
        const string SubKey = @"Software\ZALLEDEXServicesTests";
        const string Key = @"HKEY_CURRENT_USER\" + SubKey;
        /// <summary>
        /// The field is typed as the interface, so only the interface's members are exercised.
        /// </summary>
        readonly ICustomRegistryService registry = new CustomRegistryService();

        public void Dispose()
        {
            // Passing false avoids an exception when a test never created the key, as happens in
            // the missing-value test.
            Registry.CurrentUser.DeleteSubKeyTree(SubKey, false);
        }

        [Fact]
        public void WritesAndReadsRegistryValues()
        {
            Assert.True(registry.SetValue(Key, "Count", 42));
            Assert.Equal(42, registry.GetValue(Key, "Count"));
            Assert.Equal(42, registry.GetValue(Key, "Count", 0));
            Assert.Equal(42, registry.GetIntValue(Key, "Count", 0));
            // The stored integer is also readable as the string "42".
            Assert.Equal("42", registry.GetStringValue(Key, "Count", "none"));

            Assert.True(registry.SetValue(Key, "Title", "Services", RegistryValueKind.String));
            Assert.Equal("Services", registry.GetStringValue(Key, "Title", "none"));
            // A string value gives 0 from the overload without a default and the default from
            // GetIntValue, and LoadConfig treats it as not 1.
            Assert.Equal(0, registry.GetValue(Key, "Title"));
            Assert.Equal(5, registry.GetIntValue(Key, "Title", 5));
            Assert.False(registry.LoadConfig(Key, "Title", true));
        }

        [Fact]
        public void MissingValueGivesTheDefault()
        {
            Assert.Equal(0, registry.GetValue(Key, "Missing"));
            Assert.Equal("none", registry.GetValue(Key, "Missing", "none"));
            Assert.Equal(5, registry.GetIntValue(Key, "Missing", 5));
            Assert.Equal("none", registry.GetStringValue(Key, "Missing", "none"));
            // A null default is returned unchanged when the value is missing.
            Assert.Null(registry.GetStringValue(Key, "Missing", null));
        }

        [Theory]
        [InlineData(1, true)]
        [InlineData(0, false)]
        [InlineData(null, false)]
        public void LoadConfigGivesResultOnValidOnlyForAStoredOne(int? stored, bool expected)
        {
            // The null row writes nothing, so LoadConfig sees a missing value.
            if (stored.HasValue)
                registry.SetValue(Key, "Flag", stored.Value);
            Assert.Equal(expected, registry.LoadConfig(Key, "Flag", true));
            Assert.Equal(!expected, registry.LoadConfig(Key, "Flag", false));
        }
    }
}
