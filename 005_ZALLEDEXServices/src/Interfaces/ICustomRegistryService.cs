/*
 * Declares the registry access that CustomRegistryService implements, where the plain GetValue and
 * SetValue assume DWORD data.
 */
using Microsoft.Win32;

namespace ZALLEDEX.Services.Interfaces {
    public interface ICustomRegistryService {
        int GetValue(string keyName, string valueName);
        bool SetValue(string keyName, string valueName, object value);
        int GetIntValue(string keyName, string valueName, int defaultValue);
        string GetStringValue(string keyName, string valueName, string defaultValue);
        object GetValue(string keyName, string valueName, object defaultValue);
        bool SetValue(string keyName, string valueName, object value, RegistryValueKind valueKind);
        /// <summary>
        /// Turns a DWORD flag into a bool, returning resultOnValid only when the value is 1.
        /// </summary>
        bool LoadConfig(string keyName, string valueName, bool resultOnValid);
    }
}
