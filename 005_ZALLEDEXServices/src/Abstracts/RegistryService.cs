/*
 * Wraps the static Registry calls so reads and writes never throw: a failed read returns the
 * caller's default and a failed write returns false.
 */
using System;
using Microsoft.Win32;

namespace ZALLEDEX.Services.Abstracts {
    public abstract class RegistryService {
        protected object RegistryGetValue(string keyName, string valueName, object defaultValue) {
            try {
                // If the key itself is missing, Registry.GetValue returns null rather than the
                // default.
                return Registry.GetValue(keyName, valueName, defaultValue);
            } catch {
                return defaultValue;
            }
        }

        protected bool RegistrySetValue(string keyName, string valueName, object value, RegistryValueKind valueKind) {
            try {
                Registry.SetValue(keyName, valueName, value, valueKind);
                return true;
            } catch (Exception) {
                return false;
            }
        }
    }
}
