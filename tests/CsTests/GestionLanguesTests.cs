/*
 * Tests GestionLangues. Saving a language writes its enum number to a per-user file and sets both
 * thread cultures. An unreadable file reads back as Anglais, and a missing file is resolved from
 * the current culture. applyResources applies askLicence resources to nested controls.
 * KeepingLanguage wraps each test so that English and the thread cultures come back even when an
 * assertion throws.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using GestionLangues;
using Xunit;

// Shares the saved language with askLicence's tests.
[Collection("LoggedWatcher")]
public class GestionLanguesTests
{
    // The per-user file, named as GestionLangues names it.
    static readonly string File_ = Application.UserAppDataPath + "\\" + "langues";

    // Puts back English and the cultures afterwards.
    static void KeepingLanguage(Action action)
    {
        // Both cultures are captured before the action runs, because enregistre_langue changes
        // them.
        CultureInfo culture = Thread.CurrentThread.CurrentCulture, uiCulture = Thread.CurrentThread.CurrentUICulture;
        try { action(); }
        finally
        {
            GestionLangues.GestionLangues.enregistre_langue(langues.Anglais);
            Thread.CurrentThread.CurrentCulture = culture;
            Thread.CurrentThread.CurrentUICulture = uiCulture;
        }
    }

    [Fact]
    public void SavedLanguageIsReadBackAndSetsTheCulture()
    {
        KeepingLanguage(() =>
        {
            foreach (langues l in new[] { langues.Francais, langues.Anglais })
            {
                GestionLangues.GestionLangues.enregistre_langue(l);
                Assert.True(GestionLangues.GestionLangues.existeLangue());
                // The file holds the enum's integer as text, compared after trimming.
                Assert.Equal(((int)l).ToString(), File.ReadAllText(File_).Trim());
                Assert.Equal(l, GestionLangues.GestionLangues.lit_langue());
            }
            GestionLangues.GestionLangues.enregistre_langue(langues.Francais);
            Assert.Equal("fr", Thread.CurrentThread.CurrentUICulture.Name);
            Assert.Equal("fr", Thread.CurrentThread.CurrentCulture.Name);
        });
    }

    [Fact]
    public void UnreadableFileFallsBackToAnglaisAndAFirstRunFollowsTheSystem()
    {
        KeepingLanguage(() =>
        {
            // A blank line, non-numeric text and 70000 all read back as Anglais.
            foreach (string content in new[] { "\n", "abc", "70000" })
            {
                File.WriteAllText(File_, content);
                Assert.Equal(langues.Anglais, GestionLangues.GestionLangues.lit_langue());
            }
            File.Delete(File_);
            // With no file, lit_langue follows the current culture, so fr-FR gives Francais, and
            // the file exists afterwards.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("fr-FR");
            Assert.Equal(langues.Francais, GestionLangues.GestionLangues.lit_langue());
            Assert.True(GestionLangues.GestionLangues.existeLangue());
        });
    }

    [Fact]
    public void ApplyResourcesReachesNestedControls()
    {
        KeepingLanguage(() =>
        {
            // The English UI culture selects the English resource text, "Licence server".
            Thread.CurrentThread.CurrentUICulture = new CultureInfo("en");
            var label = new Label { Name = "SrvLicenceLbl" };
            var config = new Panel { Name = "ConfigPnl" };
            var user = new Panel { Name = "UserLicencesPanel" };
            var root = new Panel();
            config.Controls.Add(label);
            user.Controls.Add(config);
            root.Controls.Add(user);
            GestionLangues.GestionLangues.applyResources(new ComponentResourceManager(typeof(askLicence)), root.Controls);
            // These locations and this text come from askLicence's resources for these control
            // names, which shows the walk reaches the label two panels down.
            Assert.Equal(new Point(225, 88), user.Location);
            Assert.Equal(new Point(0, 125), config.Location);
            Assert.Equal("Licence server", label.Text);
            root.Dispose();
        });
    }
}
