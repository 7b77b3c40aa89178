using System;

// Shows one library of the suite: the first argument names it.
static class Program
{
    [STAThread]
    static int Main(string[] args)
    {
        string name = args.Length > 0 ? args[0].ToLowerInvariant() : "";
        switch (name)
        {
            case "protection": ProtectionExample.Run(); return 0;
            default:
                Console.WriteLine("usage: Examples.exe protection");
                return 1;
        }
    }
}
