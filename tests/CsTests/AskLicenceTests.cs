/*
 * Drives the askLicence dialog with no user. WithDialog builds it for an EllipseProtect in English
 * and restores state afterwards, Ctl finds controls by name, Call invokes private handlers by
 * reflection, and ClosedMessages dismisses and counts message boxes. The tests check the language
 * switch and layout, saving a user with an encrypted password, refusing a password without a user,
 * and checking the server address.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using CFRCompliance;
using El_protect;
using GestionLangues;
using Xunit;

// The licence settings and the saved language are shared: the tests that change them share this collection.
[Collection("LoggedWatcher")]
public class AskLicenceTests
{
    /// <summary>
    /// Find searches nested controls too, and [0] throws when no control has that name, which fails
    /// the test.
    /// </summary>
    static T Ctl<T>(Control f, string name) where T : Control => (T)f.Controls.Find(name, true)[0];

    /// <summary>
    /// The handler must be a private instance method taking (object, EventArgs), and the form
    /// itself is passed as the sender.
    /// </summary>
    static void Call(askLicence f, string handler) =>
        typeof(askLicence).GetMethod(handler, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(f, new object[] { f, EventArgs.Empty });

    // Opens the dialog in English; afterwards puts back the language, the cultures and the licence settings.
    static void WithDialog(Action<askLicence> action)
    {
        CultureInfo culture = Thread.CurrentThread.CurrentCulture, uiCulture = Thread.CurrentThread.CurrentUICulture;
        Dictionary<string, string> before = LoggedWatcher.Instance.GetLicenceSettings();
        GestionLangues.GestionLangues.enregistre_langue(langues.Anglais);
        var protect = new EllipseProtect { software = "SIMDI" };
        var f = new askLicence(protect, null);
        try { action(f); }
        finally
        {
            f.Dispose();
            protect.Dispose();
            // The language is set back to English, not to whatever was saved before the test.
            GestionLangues.GestionLangues.enregistre_langue(langues.Anglais);
            Thread.CurrentThread.CurrentCulture = culture;
            Thread.CurrentThread.CurrentUICulture = uiCulture;
            LoggedWatcher.Instance.SetLicenceSettings(before);
        }
    }

    // A refusal is told in a message box: a timer closes each one, as the user would, and counts it.
    static int ClosedMessages(Action action)
    {
        int n = 0;
        using (var t = new System.Windows.Forms.Timer { Interval = 100 })
        {
            // The Tick handler closes each open form whose type name contains MessageBox and adds
            // one per close. Since action runs on this same thread, Tick can only fire while
            // action is inside a modal message loop.
            t.Tick += (s, e) => Application.OpenForms.Cast<Form>().Where(x => x.GetType().FullName.Contains("MessageBox")).ToList().ForEach(x => { x.Close(); n++; });
            t.Start();
            action();
        }
        return n;
    }

    [Fact]
    public void OpensWithItsResourcesAndTheFrenchSwitchReappliesThem()
    {
        WithDialog(f =>
        {
            f.Show();
            Button validate = Ctl<Button>(f, "ValidateBtn");
            Assert.Equal("User", Ctl<Label>(f, "label3").Text);
            Assert.Equal("Validate", validate.Text);
            // This is the starting layout: ConfigPnl and BorrowPanel are hidden and Validate sits
            // at (120, 125).
            Assert.Equal(new Point(120, 125), validate.Location);
            Assert.False(Ctl<Panel>(f, "ConfigPnl").Visible);
            Assert.False(Ctl<Panel>(f, "BorrowPanel").Visible);

            // Config ticked and the floating licence chosen stay so through the switch.
            Ctl<CheckBox>(f, "ConfigChbx").Checked = true;
            Ctl<RadioButton>(f, "FlottantesRdBtn").Checked = true;
            // Ticking French both saves the language, as lit_langue shows, and reapplies the texts
            // to controls already on screen.
            f.RadioButton_français.Checked = true;
            Assert.Equal(langues.Francais, GestionLangues.GestionLangues.lit_langue());
            Assert.Equal("Utilisateur", Ctl<Label>(f, "label3").Text);
            Assert.Equal("Valider", validate.Text);
            Assert.Equal("Licence flottante", Ctl<Label>(f, "Title2Lbl").Text);
            // Choosing the user licence with Config still ticked shows ConfigPnl and moves
            // Validate down by 130 pixels, to (120, 255).
            Ctl<RadioButton>(f, "LicenceUserRdBtn").Checked = true;
            Assert.True(Ctl<Panel>(f, "ConfigPnl").Visible);
            Assert.Equal(new Point(120, 255), validate.Location);

            // Switching back restores the English texts and the saved language.
            f.RadioButton_anglais.Checked = true;
            Assert.Equal("User", Ctl<Label>(f, "label3").Text);
            Assert.Equal(langues.Anglais, GestionLangues.GestionLangues.lit_langue());
        });
    }

    [Fact]
    public void ValidateWithAUserSavesTheUserAndTheEncryptedPassword()
    {
        string config = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
        string auths = Application.UserAppDataPath + "/auths.xml";
        // Each file is kept as text, or null when absent, so the finally block can either restore
        // it or delete it.
        string configBefore = File.Exists(config) ? File.ReadAllText(config) : null;
        string authsBefore = File.Exists(auths) ? File.ReadAllText(auths) : null;
        WithDialog(f =>
        {
            try
            {
                Ctl<TextBox>(f, "UserNameTxtBox").Text = "formateur";
                Ctl<TextBox>(f, "CodeTxtBox").Text = "secret";
                // No message box means the save went through without a refusal.
                Assert.Equal(0, ClosedMessages(() => Call(f, "ValidateBtn_Click")));
                Dictionary<string, string> settings = LoggedWatcher.Instance.GetLicenceSettings();
                Assert.Equal("formateur", settings["Username"]);
                // The stored Password differs from the typed one but decrypts back to it through
                // Crypt, which is bound to the current user.
                Assert.NotEqual("secret", settings["Password"]);
                Assert.Equal("secret", EllipseProtect.Crypt.DecryptString(settings["Password"]));
                Assert.Contains("<Username>formateur</Username>", File.ReadAllText(auths));
                Assert.True(Ctl<Button>(f, "ValidateBtn").Enabled);
            }
            finally
            {
                if (configBefore == null) File.Delete(config); else File.WriteAllText(config, configBefore);
                if (authsBefore == null) File.Delete(auths); else File.WriteAllText(auths, authsBefore);
                // RefreshSection makes ConfigurationManager reread appSettings from the restored
                // file rather than its cached copy.
                System.Configuration.ConfigurationManager.RefreshSection("appSettings");
            }
        });
    }

    [Fact]
    public void APasswordWithoutAUserIsRefused()
    {
        WithDialog(f =>
        {
            Dictionary<string, string> before = LoggedWatcher.Instance.GetLicenceSettings();
            Ctl<TextBox>(f, "UserNameTxtBox").Text = "";
            Ctl<TextBox>(f, "CodeTxtBox").Text = "secret";
            // Exactly one message box reports the refusal.
            Assert.Equal(1, ClosedMessages(() => Call(f, "ValidateBtn_Click")));
            // Assert.Equal compares the dictionaries entry by entry, so any change to the settings
            // fails the test.
            Assert.Equal(before, LoggedWatcher.Instance.GetLicenceSettings());
            Assert.True(Ctl<Button>(f, "ValidateBtn").Enabled);
        });
    }

    [Fact]
    public void ServerAddressMustBeAnAbsoluteUrl()
    {
        WithDialog(f =>
        {
            TextBox server = Ctl<TextBox>(f, "ServeurTxt");
            // This is the address the box falls back to after a refused entry.
            f.APIPrefixAddress = "http://localhost:8733/";
            // An empty text and a host name with no scheme are both refused, and each one gives
            // one message and puts the previous address back.
            foreach (string refused in new[] { "", "licensing.example" })
            {
                server.Text = refused;
                Assert.Equal(1, ClosedMessages(() => Call(f, "ServeurTxt_Leave")));
                Assert.Equal("http://localhost:8733/", server.Text);
            }
            // An absolute http URL is kept as typed, with no message.
            server.Text = "http://localhost:9000/";
            Assert.Equal(0, ClosedMessages(() => Call(f, "ServeurTxt_Leave")));
            Assert.Equal("http://localhost:9000/", server.Text);
        });
    }
}
