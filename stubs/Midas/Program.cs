/*
 * Stand-in for MIDAS Gen started as a program: serves a model imported from a JSON file (a new
 * project, with no file until SAVEAS) with a key until it is ended, after printing its base URL,
 * for MIDAS_URL.
 *   Midas.exe <MAPI key> [model.json]
 */
using System;
using System.IO;
using System.Threading;
using Newtonsoft.Json.Linq;

namespace Midas
{
    static class Program
    {
        static int Main(string[] args)
        {
            if (args.Length < 1)
            {
                Console.Error.WriteLine("usage: Midas <MAPI key> [model.json]");
                return 2;
            }
            var model = args.Length > 1 ? JObject.Parse(File.ReadAllText(args[1])) : null;
            var server = new MidasServer(args[0], model);
            Console.WriteLine(server.Url);
            Console.Out.Flush();
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }
}
