/*
 * Typed reads shared by the registry and appSettings services, each falling back to the given
 * default.
 */
namespace Lorbero.Configuration.Interfaces
{
    public interface IConfigurationService
    {
        int GetIntValue(string keyName, string valueName, int defaultValue);

        string GetStringValue(string keyName, string valueName, string defaultValue);
    }
}
