/*
 * Runs Protection's licence test, then prints the demo flag it sets and NumLic.
 */
using System;

static class ProtectionExample
{
    public static void Run()
    {
        var protection = new Protection.Protection();
        bool demo = false;
        protection.test_licence(ref demo);
        Console.WriteLine("test_licence: demo = " + demo + ", licence type " + protection.NumLic);
    }
}
