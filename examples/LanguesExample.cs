using System;
using GestionLangues;

static class LanguesExample
{
    // args[1]: fr or en (the language saved), args[2]: the key given to getString.
    public static void Run(string[] args)
    {
        langues langue = args.Length > 1 && args[1] == "fr" ? langues.Francais : langues.Anglais;
        GestionLangues.GestionLangues.enregistre_langue(langue);
        Console.WriteLine("saved: " + langue + ", lit_langue: " + GestionLangues.GestionLangues.lit_langue());
        string cle = args.Length > 2 ? args[2] : "Licence";
        Console.WriteLine("getString(\"" + cle + "\"): " + GestionLangues.GestionLangues.getString(cle));
    }
}
