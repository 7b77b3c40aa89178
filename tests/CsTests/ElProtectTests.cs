/*
 * Exercises the licence code: installing an IxsatoLicense, the XML and LicenceInfo validity rules,
 * RSA signing and verification with key files written to a temporary folder, and ConnectServer
 * calls. Tests that change the shared LoggedWatcher licence settings first take a copy of them.
 * They put that copy back in finally, so the other tests in the collection see the original
 * settings even when an assertion fails.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.Cryptography;
using CFRCompliance;
using El_protect;
using Xunit;

// The licence settings are one shared instance: tests that change them share this collection.
[Collection("LoggedWatcher")]
public class ElProtectTests
{
    /// <summary>
    /// Unsigned licence XML, so verification must reject it as it stands. Once signed, its elements
    /// read back as name Client, software SIMDI and 5 licences.
    /// </summary>
    const string Contenu = "<Licence><IKDFPW>Client</IKDFPW><IKDEF>A1B2</IKDEF><NBHJRL>SIMDI</NBHJRL><PRVNDO>5</PRVNDO></Licence>";

    [Fact]
    public void IxsatoLicenseRefusesWithoutLicence()
    {
        var licence = new IxsatoLicense("SIMDI");
        Assert.False(licence.IsLicenceOK());
        // Content with no signature makes InstallLicence return text starting "Confirmation
        // invalide", and the licence stays not OK afterwards.
        Assert.StartsWith("Confirmation invalide", licence.InstallLicence("Client", "a@b.c", "A1B2", Contenu));
        Assert.False(licence.IsLicenceOK());
    }

    [Fact]
    public void IsValidXmlAndLicenceInfoRules()
    {
        Assert.True(License.IsValidXml("<a>x</a>"));
        // By these cases, an element with no text, an empty or null string, and mismatched tags
        // all count as invalid XML.
        Assert.False(License.IsValidXml("<a/>"));
        Assert.False(License.IsValidXml(""));
        Assert.False(License.IsValidXml(null));
        Assert.False(License.IsValidXml("<a>x</b>"));

        var info = new LicenceInfo();
        // isOK needs both name and activationCode set. getnbLicence gives 0 both when nbLicence is
        // unset and when it is not a number, such as "cinq".
        Assert.False(info.isOK());
        Assert.Equal(0, info.getnbLicence());
        info.name = "Client";
        Assert.False(info.isOK());
        info.activationCode = "A1B2";
        Assert.True(info.isOK());
        info.nbLicence = "5";
        Assert.Equal(5, info.getnbLicence());
        info.nbLicence = "cinq";
        Assert.Equal(0, info.getnbLicence());
    }

    [Fact]
    public void VerifyRefusesEmptyMalformedUnsignedContentAndBadKey()
    {
        // This is the public half of a fresh 1024-bit key that signed nothing, so every content
        // fails, even the well-formed licence.
        string publique = new RSACryptoServiceProvider(1024).ToXmlString(false);
        var license = new License();
        foreach (string contenu in new[] { "", null, "<Licence/>", "<Licence><IKDFPW>Client</IKDFPW>", Contenu })
            Assert.False(license.VerifyXmlDocument(publique, contenu).isOK());
        // An empty key string must also end in a licence that is not OK, not in an exception.
        Assert.False(license.VerifyXmlDocument("", Contenu).isOK());
    }

    [Fact]
    public void KeyFilesAndSignedLicenceInTemporaryFolder()
    {
        // The GUID name keeps runs apart, and finally deletes the folder with every key file in
        // it.
        string dossier = Path.Combine(Path.GetTempPath(), "elprotect" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dossier);
        try
        {
            var admin = new LicenseAdmin();
            // CreateKeyPairs returns the private key XML, which holds <D>, while LoadKeyPairs
            // returns only the public part.
            string privee = admin.CreateKeyPairs(dossier, "Essai");
            string publique = admin.LoadKeyPairs(dossier, "Essai");
            Assert.Contains("<D>", privee);
            Assert.Contains("<Modulus>", publique);
            Assert.DoesNotContain("<D>", publique);
            Assert.Contains("<D>", admin.CreateKeyPairsCoop(dossier, "Essai"));
            // The Coop pair is a second, different key pair stored under the same name.
            string autre = admin.LoadKeyPairsCoop(dossier, "Essai");
            Assert.Contains("<Modulus>", autre);
            Assert.NotEqual(publique, autre);
            // Loading a name that has no key files gives an empty string.
            Assert.Equal("", admin.LoadKeyPairs(dossier, "Absent"));

            var license = new License();
            string signe = license.SignXmlDocument(Contenu, privee).OuterXml;
            LicenceInfo info = license.VerifyXmlDocument(publique, signe);
            Assert.True(info.isOK());
            Assert.Equal("Client", info.name);
            Assert.Equal("SIMDI", info.software);
            Assert.Equal(5, info.getnbLicence());
            // Altering the signed name breaks the signature, and the other pair's key rejects the
            // untouched document too.
            Assert.False(license.VerifyXmlDocument(publique, signe.Replace(">Client<", ">Autre<")).isOK());
            Assert.False(license.VerifyXmlDocument(autre, signe).isOK());
        }
        finally
        {
            Directory.Delete(dossier, true);
        }
    }

    [Fact]
    public void ConnectServerCallsReturnServerErrorText()
    {
        Dictionary<string, string> avant = LoggedWatcher.Instance.GetLicenceSettings();
        // Every call below is expected to answer with ServerNotFound's text as its prefix, for
        // both values of IsNewServer.
        string prefixe = ConnectServer.ServerNotFound();
        try
        {
            foreach (string nouveau in new[] { "false", "true" })
            {
                LoggedWatcher.Instance.SetLicenceSettings(new Dictionary<string, string>(avant) { ["IsNewServer"] = nouveau });
                // GetLicenceCoop appends more text after the prefix, whereas RemoveLicenceCoop
                // returns exactly the prefix.
                string reponse = ConnectServer.GetLicenceCoop("PC", "001122334455", "10.0.0.1");
                Assert.StartsWith(prefixe, reponse);
                Assert.True(reponse.Length > prefixe.Length);
                Assert.Equal(prefixe, ConnectServer.RemoveLicenceCoop("PC", "001122334455", "10.0.0.1"));
                Assert.StartsWith(prefixe, ConnectServer.EmprunteLicence("PC", "001122334455", "10.0.0.1", 86400));
                Assert.StartsWith(prefixe + " - ", ConnectServer.GetConnected());
                // Three strings come back: the prefix, then " - ", then a third one that the test
                // leaves unchecked.
                string[] infos = ConnectServer.GetLicenceInfo();
                Assert.Equal(3, infos.Length);
                Assert.Equal(prefixe, infos[0]);
                Assert.Equal(" - ", infos[1]);
            }
        }
        finally
        {
            LoggedWatcher.Instance.SetLicenceSettings(avant);
        }
    }

    [Fact]
    public void LicenceUserInfoGivesPasswordOnlyForNewServer()
    {
        Dictionary<string, string> avant = LoggedWatcher.Instance.GetLicenceSettings();
        try
        {
            // The password is stored encrypted with Crypt.EncryptString, and GetLicenceUserInfo
            // hands it back decrypted.
            var reglages = new Dictionary<string, string> { ["Username"] = "jean", ["Password"] = EllipseProtect.Crypt.EncryptString("secret") };
            LoggedWatcher.Instance.SetLicenceSettings(reglages);
            // With only Username and Password set and no IsNewServer, the result is empty.
            Assert.Empty(ConnectServer.GetLicenceUserInfo());

            LoggedWatcher.Instance.SetLicenceSettings(new Dictionary<string, string>(reglages) { ["IsNewServer"] = "true" });
            Assert.Equal("secret", ConnectServer.GetLicenceUserInfo()["password"]);

            // This dictionary has no IsNewServer key, yet setting LicenceName and Code is enough
            // to get the username and the decrypted password back.
            reglages["LicenceName"] = "SIMDI";
            reglages["Code"] = "A1B2";
            LoggedWatcher.Instance.SetLicenceSettings(reglages);
            Dictionary<string, string> li = ConnectServer.GetLicenceUserInfo();
            Assert.Equal("jean", li["username"]);
            Assert.Equal("secret", li["password"]);

            // A password that does not decrypt gives an empty dictionary.
            reglages["Password"] = "illisible";
            LoggedWatcher.Instance.SetLicenceSettings(reglages);
            Assert.Empty(ConnectServer.GetLicenceUserInfo());
        }
        finally
        {
            LoggedWatcher.Instance.SetLicenceSettings(avant);
        }
    }
}
