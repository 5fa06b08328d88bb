using System;
using Lorbero.BlogServer;

namespace Lorbero.BlogServer.Example
{
    // Usage: LorberoBlogServerExample.exe <address> <start> <end> [<start> <end> ...]
    // Prints the text between each start/end marker pair of the downloaded document on its own line.
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 3 || args.Length % 2 == 0)
            {
                Console.Error.WriteLine("usage: LorberoBlogServerExample.exe <address> <start> <end> [<start> <end> ...]");
                return 1;
            }

            var reader = new ContentReader(new WebClientService().DownloadDocument(args[0]));
            for (var i = 1; i < args.Length; i += 2)
                Console.WriteLine(reader.ReadContent(args[i], args[i + 1]));
            return 0;
        }
    }
}
