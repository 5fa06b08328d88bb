/*
 * Drives CustomRegistryService through its interface: it validates the arguments, optionally
 * writes a number, then prints three reads of the same value.
 */
using System;
using ZALLEDEX.Services.Core;
using ZALLEDEX.Services.Interfaces;

namespace ZALLEDEX.Services.Example
{
    // Usage: ZALLEDEXServicesExample.exe <key> <value name> [number]
    // Writes the number, if one is given, then reads the value back and prints what LoadConfig answers.
    public static class Program
    {
        public static int Main(string[] args)
        {
            int number = 0;
            // With only two arguments, number stays 0 and is not used. A third argument that does
            // not parse prints the usage.
            if (args.Length < 2 || (args.Length > 2 && !int.TryParse(args[2], out number)))
            {
                Console.Error.WriteLine("usage: ZALLEDEXServicesExample.exe <key> <value name> [number]");
                return 1;
            }

            ICustomRegistryService registry = new CustomRegistryService();
            // Without a number nothing is written, so the reads show an existing value or the
            // defaults.
            if (args.Length > 2 && !registry.SetValue(args[0], args[1], number))
            {
                Console.Error.WriteLine("could not write to " + args[0]);
                return 1;
            }
            // For a missing value this prints 0, and GetStringValue prints "(not set)".
            Console.WriteLine("GetValue: " + registry.GetValue(args[0], args[1]));
            Console.WriteLine("GetStringValue: " + registry.GetStringValue(args[0], args[1], "(not set)"));
            Console.WriteLine("LoadConfig: " + registry.LoadConfig(args[0], args[1], true));
            return 0;
        }
    }
}
