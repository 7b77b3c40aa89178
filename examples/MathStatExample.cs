/*
 * Parses the values, then prints their descriptive statistics, two inverse laws at 0.975, a Grubbs
 * outlier test, and an Anderson normality test on the values left after the outlier test.
 */
using System;
using System.Linq;
using math_stat;

// math_stat: a descriptive statistic, a law, an outlier test and a normality test.
// Optional argument: values separated by ';' (default: ten values with a planted outlier).
static class MathStatExample
{
    public static void Run(string[] args)
    {
        // Each value goes through Math_stat.PointVirgule rather than double.Parse.
        double[] v = (args.Length > 1 ? args[1] : "10;10.1;9.9;10.2;9.8;10;10.1;9.9;10;30")
            .Split(';').Select(s => Math_stat.PointVirgule(s)).ToArray();
        double moy = 0, sigma = 0, maxi = 0, mini = 0;
        Math_stat.stat_des(ref v, ref moy, ref sigma, ref maxi, ref mini);
        // mediane gets a copy, so whatever it does to its array leaves v unchanged for the later
        // tests.
        Console.WriteLine($"stat_des: moyenne {moy:0.###}, écart type {sigma:0.###}, min {mini}, max {maxi}, médiane {Math_stat.mediane((double[])v.Clone())}");
        double p = 0.975;
        // The Student law takes n - 1 degrees of freedom, which is 9 for the ten default values.
        Console.WriteLine($"loi normale: u(0.975) = {Math_stat.loinormale_inverse(ref p):0.####}; Student t(0.975, {v.Length - 1}) = {Math_stat.loiStudent_inverse(0.975, v.Length - 1):0.####}");
        double[] propre = null;
        double minG = 0, maxG = 0; int nbMax = 0, nbMin = 0;
        bool aberrant = Math_stat.grubb(v, ref propre, ref minG, ref maxG, ref nbMax, ref nbMin);
        Console.WriteLine($"grubb: aberrantes {aberrant} ({nbMin} basses, {nbMax} hautes), limites [{minG:0.###}; {maxG:0.###}], restent {propre?.Length ?? v.Length} valeurs");
        // When grubb leaves propre null, the normality test runs on all the values.
        var sample = new Meta.Numerics.Statistics.Sample(propre ?? v);
        double pAnderson = 0;
        bool normal = Math_stat.anderson(sample, ref pAnderson);
        Console.WriteLine($"anderson: normale {normal}, p = {pAnderson:0.####}");
    }
}
