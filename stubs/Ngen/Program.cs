// Stands in for ngen.exe, the .NET Framework native image generator, a Windows host tool that Mono lacks
// (003 BeltaNia starts it from the framework folder typed in its form). This one compiles nothing: it prints
// the action and the assembly it was given and ends 0.
// Usage: mono ngen.exe install|uninstall "<assembly>" [options]
using System;

namespace Ngen
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            Console.WriteLine("ngen " + (args.Length > 0 ? args[0] : "") + " " + (args.Length > 1 ? args[1] : ""));
            return 0;
        }
    }
}
