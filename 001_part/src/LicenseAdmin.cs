/*
 * Creates and reads RSA key files named from a directory, a prefix and a software name, with a
 * separate "coop" prefix for the second set. Creating writes only the public key to the file and
 * returns the private key XML to the caller. Loading returns the file's text unchanged, and any
 * failure gives an empty string.
 */
using System;
using System.Security.Cryptography;
using System.IO;
using System.Windows.Forms;

class LicenseAdmin
{
    /// <summary>
    /// Returns the contents of the file that CreateKeyPairs writes, which holds the public key XML,
    /// or "" if the file cannot be read.
    /// </summary>
    public string LoadKeyPairs(string directory, string software)
    {
        try
        {
            // Lire le fichier de clef
            StreamReader sr = File.OpenText(directory + "\\astemrl" + software + ".lic");
            string privateKey = sr.ReadToEnd();            
            sr.Close();
            return privateKey;
        }
        catch (Exception) { }
        return "";
    }

    /// <summary>
    /// The 2048-bit private key is returned but never stored. Because StringToFile handles its own
    /// errors, the key is returned even when the file write fails.
    /// </summary>
    public string CreateKeyPairs(string directory, string software)
    {
        try
        {
            // créer les clef public / privée
            RSACryptoServiceProvider rsa = new RSACryptoServiceProvider(2048);

            string privateKey = rsa.ToXmlString(true);
            string publicKey = rsa.ToXmlString(false);

            // Création du fichier clef public
            StringToFile(directory + "\\astemrl" + software + ".lic", publicKey);

            return privateKey;
        }
        catch (Exception) { }
        return "";
    }

    //Coop
    public string LoadKeyPairsCoop(string directory, string software)
    {
        try
        {
            // Lire le fichier de clef
            StreamReader sr = File.OpenText(directory + "\\coopastemrl" + software + ".lic");
            string privateKey = sr.ReadToEnd();
            sr.Close();
            return privateKey;
        }
        catch (Exception) { }
        return "";
    }

    public string CreateKeyPairsCoop(string directory, string software)
    {
        try
        {
            // créer les clef public / privée
            RSACryptoServiceProvider rsa = new RSACryptoServiceProvider(2048);

            string privateKey = rsa.ToXmlString(true);
            string publicKey = rsa.ToXmlString(false);

            // Création du fichier clef public
            StringToFile(directory + "\\coopastemrl" + software + ".lic", publicKey);

            return privateKey;
        }
        catch (Exception) { }
        return "";
    }


    /// <summary>
    /// Overwrites any existing file. Errors are shown in a message box and not passed back to the
    /// caller.
    /// </summary>
    public void  StringToFile(string outfile, string data)
    {
        try
        {
            StreamWriter sw = File.CreateText(outfile);
            sw.Write(data);
            sw.Close();
        }
        catch (Exception ex) { MessageBox.Show(ex.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error); }
    }
}
