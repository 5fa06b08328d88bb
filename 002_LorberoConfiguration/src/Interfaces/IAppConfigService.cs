/*
 * Adds single-key appSettings lookups to the shared keyName/valueName configuration contract.
 */
namespace Lorbero.Configuration.Interfaces
{
    public interface IAppConfigService : IConfigurationService
    {
        bool TryGetValue(string key, out string value);

        string GetStringValue(string key);

        int GetIntValue(string key);
    }
}
