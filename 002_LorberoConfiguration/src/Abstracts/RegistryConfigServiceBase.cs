/*
 * Wraps the static Registry get and set calls so callers never see their exceptions. A failed read
 * returns the supplied default, and a failed write returns false.
 */
using System;
using Microsoft.Win32;

namespace Lorbero.Configuration.Abstracts
{
    public abstract class RegistryConfigServiceBase
    {
        protected object RegistryGetValue(string keyName, string valueName, object defaultValue)
        {
            try {
                // When the key path itself is absent, Registry.GetValue returns null rather than
                // the default, so callers apply the default again.
                return Registry.GetValue(keyName, valueName, defaultValue);
            } catch {
                return defaultValue;
            }
        }

        protected bool RegistrySetValue(string keyName, string valueName, object value, RegistryValueKind valueKind)
        {
            try {
                Registry.SetValue(keyName, valueName, value, valueKind);
                return true;
            } catch (Exception) {
                return false;
            }
        }
    }
}
