/*
 * Implements registry configuration over the base class's exception-free helpers. Each read
 * applies the default a second time, because a missing key yields null. Typed reads accept only
 * boxed ints as ints, and LoadConfig builds on the two-argument GetValue.
 */
using Lorbero.Configuration.Abstracts;
using Lorbero.Configuration.Interfaces;
using Microsoft.Win32;

namespace Lorbero.Configuration
{
    public class RegistryConfigService : RegistryConfigServiceBase, IRegistryConfigService
    {
        public virtual int GetValue(string keyName, string valueName)
        {
            // A value that is missing or not a boxed int, such as a string or a QWORD, becomes 0.
            return RegistryGetValue(keyName, valueName, 0) as int? ?? 0;
        }

        public virtual object GetValue(string keyName, string valueName, object defaultValue)
        {
            return RegistryGetValue(keyName, valueName, defaultValue) ?? defaultValue;
        }

        public virtual int GetIntValue(string keyName, string valueName, int defaultValue)
        {
            // A REG_SZ "5" is boxed as a string, not an int, so it yields defaultValue rather than
            // 5.
            return RegistryGetValue(keyName, valueName, defaultValue) as int? ?? defaultValue;
        }

        public virtual string GetStringValue(string keyName, string valueName, string defaultValue)
        {
            var value = RegistryGetValue(keyName, valueName, defaultValue) ?? defaultValue;
            // Non-string values are rendered with ToString, so a DWORD 5 gives "5".
            return value == null ? null : value.ToString();
        }

        public virtual bool SetValue(string keyName, string valueName, object value)
        {
            // This overload always writes a DWORD, so a value that cannot convert to a 32-bit
            // integer makes it return false.
            return RegistrySetValue(keyName, valueName, value, RegistryValueKind.DWord);
        }

        public virtual bool SetValue(string keyName, string valueName, object value, RegistryValueKind valueKind)
        {
            return RegistrySetValue(keyName, valueName, value, valueKind);
        }

        public virtual bool LoadConfig(string keyName, string valueName, bool resultOnValid)
        {
            // With resultOnValid true, a stored 1 gives true. Any other number, a missing value or
            // a non-int gives false. The results are reversed when resultOnValid is false.
            return GetValue(keyName, valueName) == 1 ? resultOnValid : !resultOnValid;
        }
    }
}
