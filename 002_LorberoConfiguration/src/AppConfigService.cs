/*
 * Adapts appSettings to the shared configuration interface. Strings come back as stored, ints are
 * parsed, and the given default replaces null or unparsable values. The valueName arguments match
 * that interface and are not read here.
 */
using System;
using Lorbero.Configuration.Abstracts;
using Lorbero.Configuration.Interfaces;

namespace Lorbero.Configuration
{
    public class AppConfigService : AppConfigServiceBase, IAppConfigService
    {
        public override bool TryGetValue(string key, out string value)
        {
            return base.TryGetValue(key, out value);
        }

        public int GetIntValue(string key)
        {
            // A missing or unparsable key gives 0.
            return GetIntValue(key, null, default(int));
        }

        public string GetStringValue(string key)
        {
            string value;
            // The bool result is ignored, so both a failed read and a missing key return null.
            base.TryGetValue(key, out value);
            return value;
        }

        public int GetIntValue(string keyName, string valueName, int defaultValue)
        {
            string input;
            if (base.TryGetValue(keyName, out input)) {
                try {
                    // For example, "42" gives 42. A null, empty or non-numeric string throws and
                    // falls through to the default.
                    return int.Parse(input);
                } catch(Exception) {
                }
            }

            return defaultValue;
        }

        public string GetStringValue(string keyName, string valueName, string defaultValue)
        {
            string value;
            // A true result with a null value means the key is missing, so the default still
            // applies.
            if (base.TryGetValue(keyName, out value))
                return value ?? defaultValue;

            return defaultValue;
        }
    }
}
