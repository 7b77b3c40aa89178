/*
 * Builds a sample, tolerance limits and a tolerance kind from the arguments, using defaults where
 * an argument is missing, and shows them in a stat_descriptive form.
 */
using System;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using statdes;

// The stat_descriptive form for one feature: statdes [v1;v2;...] [LSI LSS] [cible|Max|Min]
static class StatdesExample
{
    public static void Run(string[] args)
    {
        Func<string, double> nombre = s => double.Parse(s, CultureInfo.InvariantCulture);
        double[] v = args.Length > 1 ? args[1].Split(';').Select(nombre).ToArray()
            : new[] { 10.02, 9.98, 10.01, 10.04, 9.99, 10.00, 10.03, 9.97, 10.01, 10.02, 9.99, 10.05, 10.00, 9.98, 10.01, 10.03, 9.96, 10.00, 10.02, 10.01 };
        // The limits are read only when both args[2] and args[3] exist. Otherwise they default to
        // 9.9 and 10.1, around the default values.
        double lsi = args.Length > 3 ? nombre(args[2]) : 9.9, lss = args.Length > 3 ? nombre(args[3]) : 10.1;
        // The kind is parsed ignoring case, so cible, max or min are accepted, and any other name
        // throws.
        var cote = args.Length > 4 ? (stat_descriptive.TCote)Enum.Parse(typeof(stat_descriptive.TCote), args[4], true) : stat_descriptive.TCote.cible;
        var form = new stat_descriptive();
        // The range 0 to v.Length - 1 covers the whole sample.
        form.statistique_descriptive("Statistique descriptive", "Diamètre", v, cote, lsi, lss, 0, v.Length - 1, 1, 0, "Exemple", "", "");
        Application.Run(form);
    }
}
