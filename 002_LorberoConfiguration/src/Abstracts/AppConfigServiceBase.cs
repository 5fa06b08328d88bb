/*
 * Reads an appSettings string by key; an exception gives false with null, while a missing key
 * gives true with null.
 */
using System;
using System.Configuration;

namespace Lorbero.Configuration.Abstracts
{
    public abstract class AppConfigServiceBase
    {
        public virtual bool TryGetValue(string key, out string value)
        {
            try {
                value = ConfigurationManager.AppSettings.Get(key);
                return true;
            } catch (Exception) {
                value = null;
                return false;
            }
        }
    }
}
