/*
 * Dispatches on the first argument, ignoring case, to one example's Run method, passing the whole
 * args array so each example reads its own options from args[1] on. An unknown or missing name
 * prints the usage and returns 1.
 */
using System;

// Shows one library of the suite: the first argument names it.
static class Program
{
    /// <summary>
    /// STAThread is needed by the Windows Forms examples, which open forms and modal dialogs.
    /// </summary>
    [STAThread]
    static int Main(string[] args)
    {
        string name = args.Length > 0 ? args[0].ToLowerInvariant() : "";
        switch (name)
        {
            case "protection": ProtectionExample.Run(); return 0;
            case "histo": HistoExample.Run(args); return 0;
            case "mathstat": MathStatExample.Run(args); return 0;
            case "elprotect": ElProtectExample.Run(args); return 0;
            case "langues": LanguesExample.Run(args); return 0;
            case "statdes": StatdesExample.Run(args); return 0;
            default:
                Console.WriteLine("usage: Examples.exe protection | histo [distribution] [v1;v2;...] [LSI LSS cible IMax] | mathstat [v1;v2;...] | elprotect [software] | langues [fr|en] [key] | statdes [v1;v2;...] [LSI LSS] [cible|Max|Min]");
                return 1;
        }
    }
}
