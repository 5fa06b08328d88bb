/*
 * Adds registry reads and writes to the shared typed reads. Writes report success as a bool, and
 * LoadConfig maps a stored flag to a caller-chosen result.
 */
using Microsoft.Win32;

namespace Lorbero.Configuration.Interfaces
{
    public interface IRegistryConfigService : IConfigurationService
    {
        int GetValue(string keyName, string valueName);

        bool SetValue(string keyName, string valueName, object value);

        object GetValue(string keyName, string valueName, object defaultValue);

        bool SetValue(string keyName, string valueName, object value, RegistryValueKind valueKind);

        bool LoadConfig(string keyName, string valueName, bool resultOnValid);
    }
}
