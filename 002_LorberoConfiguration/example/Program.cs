using System;
using Lorbero.Configuration;

namespace Lorbero.Configuration.Example
{
    // Usage: LorberoConfigurationExample.exe <number> [registry key]
    // Prints settings of LorberoConfigurationExample.exe.config ("Signature" is not in it), writes the
    // number under the registry key of the arguments or of the "RegistryKey" setting, reads it back
    // with the flag that is set only by a stored 1, and prints the library's build date.
    public static class Program
    {
        public static int Main(string[] args)
        {
            int number;
            if (args.Length < 1 || !int.TryParse(args[0], out number))
            {
                Console.Error.WriteLine("usage: LorberoConfigurationExample.exe <number> [registry key]");
                return 1;
            }

            var settings = new AppConfigService();
            Console.WriteLine("Greeting: " + settings.GetStringValue("Greeting", null, "(not set)"));
            Console.WriteLine("Repeat: " + settings.GetIntValue("Repeat", null, 1));
            Console.WriteLine("Signature: " + settings.GetStringValue("Signature", null, "(not set)"));

            var key = args.Length > 1 ? args[1] : settings.GetStringValue("RegistryKey");
            var registry = new RegistryConfigService();
            if (!registry.SetValue(key, "Value", number))
            {
                Console.Error.WriteLine("could not write to " + key);
                return 1;
            }
            Console.WriteLine(key + "\\Value: " + registry.GetIntValue(key, "Value", -1));
            Console.WriteLine("Flag (stored 1): " + registry.LoadConfig(key, "Value", true));

            Console.WriteLine("Library built: " + new AssemblyInfoParser().GetExecutingAssemblyBuildDate());
            return 0;
        }
    }
}
