/*
 * Provides typed registry reads and writes over the base class's non-throwing helpers, turning
 * null or wrongly typed results into defaults. DWORD values come back as boxed int, so the int
 * reads use "as int?" and fall back when the type differs.
 */
using Microsoft.Win32;
using ZALLEDEX.Services.Abstracts;
using ZALLEDEX.Services.Interfaces;

namespace ZALLEDEX.Services.Core {
    public class CustomRegistryService : RegistryService, ICustomRegistryService {
        public int GetValue(string keyName, string valueName) {
            // A value that is missing or not a DWORD, such as a string or a QWORD, becomes 0.
            return RegistryGetValue(keyName, valueName, 0) as int? ?? 0;
        }

        public object GetValue(string keyName, string valueName, object defaultValue) {
            return RegistryGetValue(keyName, valueName, defaultValue) ?? defaultValue;
        }

        public int GetIntValue(string keyName, string valueName, int defaultValue) {
            return RegistryGetValue(keyName, valueName, defaultValue) as int? ?? defaultValue;
        }

        public string GetStringValue(string keyName, string valueName, string defaultValue) {
            // A null default gives null instead of a ToString call on null.
            return (RegistryGetValue(keyName, valueName, defaultValue) ?? defaultValue)?.ToString();
        }

        public bool SetValue(string keyName, string valueName, object value) {
            // With no kind given, the value is written as a DWORD.
            return RegistrySetValue(keyName, valueName, value, RegistryValueKind.DWord);
        }

        public bool SetValue(string keyName, string valueName, object value, RegistryValueKind valueKind) {
            return RegistrySetValue(keyName, valueName, value, valueKind);
        }

        public bool LoadConfig(string keyName, string valueName, bool resultOnValid) {
            var value = GetValue(keyName, valueName);
            // Only a stored DWORD of exactly 1 gives resultOnValid; a missing value, 0 or any
            // other number gives its negation, so resultOnValid true with value 2 returns false.
            return value != 1 ? !resultOnValid : resultOnValid;
        }
    }
}
