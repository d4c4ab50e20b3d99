// Stands in for the edition tool link.exe, the licence service the editor runs from its install
// folder at start (MarsGlobal._GetEdition). It always refuses: it hands back no edition (the
// editor then finds no EdTemp value and stops with "Could not validate system edition").
using System;

internal static class Program
{
    private static int Main()
    {
        Console.Error.WriteLine("link: no licence is held here; the system edition is refused.");
        return 1;
    }
}
