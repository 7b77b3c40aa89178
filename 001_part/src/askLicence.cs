/*
 * A Windows Forms dialog, built on the EllipseProtect base, offers three licence modes. In
 * floating mode the user borrows a licence for up to 15 days. In user-account mode the user signs
 * in against a licence server. In the old-licence mode the user installs a licence with a
 * confirmation code from a web page. The constructor restores the language, the saved credentials
 * and the server address from the LoggedWatcher settings. ValidateBtn_Click writes credentials,
 * server address and proxy back to the exe configuration's appSettings, an auths.xml file under
 * the user app-data path and the LoggedWatcher settings, then raises ValidateAskLicence.
 */
using CFRCompliance;
using El_protect;
using GestionLangues;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using System.Threading;

public partial class askLicence : El_protect.EllipseProtect
{
    // Propriétés
    public string Name { get; set; }
    /// <summary>
    /// Name, Email and Code are passed unchanged to InstallLicence in the old-licence path; nothing
    /// in this class assigns them, so they must be set from outside before that click.
    /// </summary>
    public string Email { get; set; }
    public string Code { get; set; }
    /// <summary>
    /// Overwritten from the trimmed confirmation text box on every OK click in old-licence mode.
    /// </summary>
    public string WebConfirmation { get; set; }
    public bool WebCheckbox { get; set; } = false;

    /// <summary>
    /// True only while the constructor sets the language radio buttons, so
    /// RadioButton_français_CheckedChanged returns at once instead of saving the language and
    /// reapplying resources on a half-built form; being readonly, it can only be changed inside the
    /// constructor.
    /// </summary>
    private readonly bool init = false;
    private readonly El_protect.EllipseProtect protect;
    /// <summary>
    /// Stays 0 unless the cancel button closed the form, in which case it is 1, so the opener can
    /// tell a cancel from other closings.
    /// </summary>
    public int cancel = 0;

    // Constantes
    private static readonly string Username = "Username";
    /// <summary>
    /// These two keys name the same entries in the exe config appSettings and in the LoggedWatcher
    /// settings dictionary; ValidateBtn_Click writes the watcher entries with the same literal
    /// strings.
    /// </summary>
    private static readonly string Password = "Password";
    private readonly Control control;

    public elli_design.Design design = new elli_design.Design();

    /// <summary>
    /// Ouvre la boite de dialogue pour ajouter une licence
    /// </summary>
    /// <param name="_protect"></param>
    public askLicence(El_protect.EllipseProtect _protect, Control _control)
    {
        control = _control;
        Application.EnableVisualStyles();
        Application.DoEvents();

        GestionLangues.GestionLangues.lit_langue();

        InitializeComponent();

        // protect must be set before GetWebSite, two lines below, because that method reads
        // licence info and the software name from it.
        protect = _protect;

        LicenceInfo info = protect.GetLicenceInfo();
        website.Text = GetWebSite();

        // An empty box means the config file has no single basicHttpBinding or no proxyAddress on
        // it.
        ProxyTxtBox.Text = GetProxyFromDoc();

        TopMost = true;

        OldLicencesPanel.Visible = false;

        // Both radio buttons are set explicitly because they share bottomPnl, and checking one
        // unchecks the other, which would otherwise fire the language handler.
        init = true;
        langues langues_utilisé = GestionLangues.GestionLangues.lit_langue();

        switch (langues_utilisé)
        {
            case langues.Francais:
                RadioButton_français.Checked = true;
                RadioButton_anglais.Checked = false;
                break;
            default:
                RadioButton_anglais.Checked = true;
                RadioButton_français.Checked = false;
                break;
        }

        init = false;

        // TryGetValue leaves username null when the key is absent, and assigning null to a
        // TextBox's Text shows an empty box.
        Dictionary<string, string> settings = LoggedWatcher.Instance.GetLicenceSettings();
        settings.TryGetValue(Username, out string username);
        UserNameTxtBox.Text = username;
        settings.TryGetValue(Password, out string password);

        // A valid licence on a user-server account shows the borrow panel and relabels the
        // validate button, since credentials already exist and the click will change them.
        if (protect.IsLicenceOK() && LoggedWatcher.Instance.IsUserServer())
        {
            BorrowPanel.Visible = true;
            switch (langues_utilisé)
            {
                case langues.Francais:
                    ValidateBtn.Text = "Modifier";
                    break;

                default:
                    ValidateBtn.Text = "Modify";
                    break;
            }
        }

        // The stored password is encrypted; only when one exists is it decrypted into the masked
        // code box.
        if (password != null)
            CodeTxtBox.Text = EllipseProtect.Crypt.DecryptString(password);

        // A saved server address replaces the inherited APIPrefixAddress, which the server box
        // then shows and ConfigLicenceServer later compares against.
        if (settings.TryGetValue("ServerAddress", out string address))
            APIPrefixAddress = address;

        ServeurTxt.Text = APIPrefixAddress;
    }

    private void Ok_Click(object sender, EventArgs e)
    {
        // Both ButtonOK2 and BorrrowButton are wired to this handler, so the licence-type radio
        // buttons, not the clicked button, decide the path.
        if (FlottantesRdBtn.Checked) //mode flottante
        {
            if (int.TryParse(nbDayBorrowTxb.Text, out int nbDays))
            {
                // The day count is clamped to 0..15: "-3" becomes 0 and "20" becomes 15, while
                // non-numeric text shows the error message below.
                if (nbDays < 0) nbDays = 0;
                else nbDays = Math.Min(nbDays, 15);

                if (protect.EmprunteLicenceCooperative(nbDays)) //reservation 
                {
                    LicenceInfo info = protect.GetLicenceInfo();
                    double.TryParse(info.licenceValidity, out double duration);
                    MessageBox.Show("Licence empruntée", "Licence empruntée", MessageBoxButtons.OK);
                }
            }
            else
            {
                MessageBox.Show("License has not been borrowed", "Error", MessageBoxButtons.OK);
            }
        }
        else //old licences mode
        {
            WebConfirmation = webConfirmationTxb.Text.Trim().ToString();

            // With no confirmation code yet, the click opens the confirmation page instead of
            // installing; the form stays open for the code to be pasted.
            if (WebConfirmation == "")// If empty web
            {
                GoToWebSite();
            }
            else
            {
                // The form closes right after InstallLicence, whatever that call does.
                protect.InstallLicence(Name, Email, Code, WebConfirmation);
                Close();
            }
        }

    }

    private void ServeurCheckBTN_Click(object sender, EventArgs e)
    {
        string connectionStatus = ConnectServer.GetConnected();
        MessageBox.Show(connectionStatus);
    }

    private void EndpointBtn_Click(object sender, EventArgs e)
    {
        EndpointPopUp endpointPopUp = new EndpointPopUp();
        endpointPopUp.ShowDialog();

        // The restart only happens when the endpoint dialog was closed with OK; any other result
        // leaves the application running unchanged.
        if (endpointPopUp.DialogResult == DialogResult.OK)
        {
            InformationPopUp popup = new InformationPopUp("L'application doit redémarrer pour enregistrer vos changements!");
            popup.ShowDialog();
            Restart();
        }
    }

    /// <summary>
    /// Starts a fresh process on the same executable, then kills the current one at once, so no
    /// FormClosing or other shutdown handlers run; an exception from either call leaves the user
    /// with a message to restart by hand.
    /// </summary>
    public static void Restart()
    {
        try
        {
            // Démarre une nouvelle instance de l'application
            System.Diagnostics.Process.Start(Application.ExecutablePath);

            // Ferme l'instance actuelle de l'application
            System.Diagnostics.Process.GetCurrentProcess().Kill();
        }
        catch
        {
            InformationPopUp popup = new InformationPopUp("Echec lors du redémarrage de l'application veuillez redémarrer manuellement");
            popup.ShowDialog();
        }
    }
    public string GetWebSite()
    {
        // Permet d'obtenir un identifiant de confirmation par web
        string returnValue = "https://licensing.example/en/licence_check/";
        // The base page depends on the saved language: French gets the French path, every other
        // language the English one.
        if (GestionLangues.GestionLangues.lit_langue() == langues.Francais)
        {
            returnValue = "https://licensing.example/fr/licence_check/";
        }
        LicenceInfo info = protect.GetLicenceInfo();

        // With a valid licence the query carries name, activation code, email, machine UUID,
        // software and MAC address; each value is URL-encoded so spaces or '&' in a name cannot
        // split the query.
        if (info.isOK())
        {
            returnValue = returnValue
                + "?cf-n=" + System.Web.HttpUtility.UrlEncode(info.name)
                + "&cf-c=" + System.Web.HttpUtility.UrlEncode(info.activationCode)
                + "&cf-e=" + System.Web.HttpUtility.UrlEncode(info.email)
                + "&cf-m=" + System.Web.HttpUtility.UrlEncode(EllipseProtect.GetMachineUUID())
                + "&cf-t=" + System.Web.HttpUtility.UrlEncode(protect.software)
                + "&cf-mac=" + System.Web.HttpUtility.UrlEncode(EllipseProtect.GetMachineRealMACADRESS());
        }
        else
        {
            // Without a valid licence only the machine UUID, MAC address and software name are
            // sent.
            returnValue = returnValue
                + "?&cf-m=" + System.Web.HttpUtility.UrlEncode(EllipseProtect.GetMachineUUID())
                + "&cf-mac=" + System.Web.HttpUtility.UrlEncode(EllipseProtect.GetMachineRealMACADRESS())
                + "&cf-t=" + System.Web.HttpUtility.UrlEncode(protect.software);
        }

        return returnValue;
    }

    public void GoToWebSite()
    {
        System.Diagnostics.Process.Start(GetWebSite());
    }


    // Évènements
    private void ObtenirConfirmationBtn_Click(object sender, EventArgs e)
    {
        GoToWebSite();
    }

    public event EventHandler<AskLicenceEventArgs> ValidateAskLicence;

    protected virtual void OnValidateAskLicence(AskLicenceEventArgs e)
    {
        ValidateAskLicence?.Invoke(this, e);
    }

    private string GetProxyFromDoc()
    {
        try
        {
            string exeConfigPath = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
            XElement appConfig = XElement.Load(exeConfigPath);
            // Single() throws when there are zero or several binding elements; the catch turns
            // that, a missing file or bad XML into an empty proxy string.
            XElement binding = appConfig
                .Elements("system.serviceModel")
                .Elements("bindings")
                .Elements("basicHttpBinding")
                .Elements("binding")
                .Single();

            string proxyAddress = "";
            if (binding.Attribute("proxyAddress") != null)
                proxyAddress = binding.Attribute("proxyAddress").Value;

            return proxyAddress;
        }
        catch (Exception)
        {
            return "";
        }
    }

    private void ValidateBtn_Click(object sender, EventArgs e)
    {
        // The button is disabled while settings are written and re-enabled on both exits, the
        // early return included.
        ValidateBtn.Enabled = false;
        string proxyValue = ProxyTxtBox.Text;

        if (!VerifyCoherentValues())
        {
            ValidateBtn.Enabled = true;
            return;
        }
        string serveurValue = ServeurTxt.Text;
        // The server address is saved before the credentials, whether or not a user name is given.
        ConfigLicenceServer(serveurValue);

        // Préparation des variables
        string name = UserNameTxtBox.Text;
        string code = CodeTxtBox.Text;
        // A non-empty user name means a user account; an empty one clears the stored credentials
        // instead.
        if (name.Length > 0) //A user account
        {
            // Sauvegarde des logins userServer
            bool _successSave = SetServerAuth(name, code);

            bool _successLocalSave = EllipseProtect.SaveLocalUserAuths(name, code, serveurValue);

            // The error label shows only when both the exe config save and the local save fail;
            // one success is enough.
            if (!_successSave && !_successLocalSave)
                ErrorSaveAuthsLbl.Visible = true;

            // Connexion au watcher
            Dictionary<string, string> settings = LoggedWatcher.Instance.GetLicenceSettings();
            // Only the encrypted code goes into the watcher settings, matching what the
            // constructor decrypts on the next opening.
            code = EllipseProtect.Crypt.EncryptString(code);
            settings["Password"] = code;
            settings["Username"] = name;
            LoggedWatcher.Instance.SetLicenceSettings(settings);

            // A proxy is set only when the box is non-empty and differs from the config file; if
            // the box is empty while the config has a proxy, UnsetProxy runs; if the box equals
            // the config value, nothing changes.
            if (proxyValue.Length > 0 && proxyValue != GetProxyFromDoc())
            {
                SetProxy(proxyValue);
            }
            else
            {
                if (proxyValue != GetProxyFromDoc())
                    EllipseProtect.UnsetProxy();
            }

            // The event carries no data; subscribers only learn that a user-account validation
            // finished.
            AskLicenceEventArgs info = new AskLicenceEventArgs();
            OnValidateAskLicence(info);
        }
        else
        {
            // No user name: the saved credentials are removed, and the proxy is unset when the box
            // no longer matches the config file.
            UnsetServerAuth();
            if (proxyValue != GetProxyFromDoc())
                EllipseProtect.UnsetProxy();
        }
        ValidateBtn.Enabled = true;
    }
    private bool VerifyCoherentValues()
    {
        string name = UserNameTxtBox.Text;
        string code = CodeTxtBox.Text;
        // Only a password without a user name is rejected; a name without a password passes.
        if (name.Length == 0 && code.Length != 0)
        {
            MessageBox.Show("Renseignez le nom et le mot de passe de l'utilisateur!", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information);
            return false;
        }
        return true;
    }

    public bool SetServerAuth(string name, string code)
    {
        try
        {
            // Opening the exe configuration and saving it can throw, for example when the process
            // lacks write access to the program folder; any such exception makes this method
            // return false.
            Configuration configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);

            string value = name;
            AppSettingsSection appSettings = configuration.AppSettings;
            // Remove then Add replaces an existing entry instead of adding a second value under
            // the same key.
            appSettings.Settings.Remove(Username);
            appSettings.Settings.Add(Username, value);

            value = EllipseProtect.Crypt.EncryptString(code);
            appSettings.Settings.Remove(Password);
            appSettings.Settings.Add(Password, value);

            configuration.Save(ConfigurationSaveMode.Modified);

            // RefreshSection makes later ConfigurationManager.AppSettings reads see the saved
            // values instead of cached ones.
            ConfigurationManager.RefreshSection("appSettings");
            return true;
        }
        catch (Exception)
        {
            return false;
        }
    }

    private void UnsetServerAuth()
    {
        try
        {
            Configuration configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);

            AppSettingsSection appSettings = configuration.AppSettings;
            // Remove does nothing for a key that is not there, so clearing credentials that were
            // never saved still succeeds.
            appSettings.Settings.Remove(Username);
            appSettings.Settings.Remove(Password);

            configuration.Save(ConfigurationSaveMode.Modified);
            ConfigurationManager.RefreshSection("appSettings");
        }
        catch (Exception)
        {
            MessageBox.Show("Erreur lors de la configuration de la licence!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
        }
    }

    private void UserLicenceReservation_Click(object sender, EventArgs e)
    {
        if (int.TryParse(userLicenceNbDayBorrowTxtBox.Text, out int nbDays))
        {
            if (nbDays < 0)
            {
                MessageBox.Show("Please enter a positive number", "Error", MessageBoxButtons.OK);
            }
            else
            {
                // Zero passes to EmprunteUserLicence as is; values above 15 are capped, so "30"
                // borrows for 15 days.
                nbDays = Math.Min(nbDays, 15);

                if (protect.EmprunteUserLicence(nbDays)) //reservation 
                {
                    LicenceInfo info = protect.GetLicenceInfo();
                    double.TryParse(info.licenceValidity, out double duration);
                    MessageBox.Show("Licence empruntée", "Licence empruntée", MessageBoxButtons.OK);
                }
            }
        }
        else
        {
            MessageBox.Show("License has not been borrowed", "Error", MessageBoxButtons.OK);
        }
    }

    private void MDPForgottenBtn_Click(object sender, EventArgs e)
    {
        System.Diagnostics.Process.Start("https://app.licensing.example");
    }

    private void UserLicenceNbDayBorrowTxtBox_Leave(object sender, EventArgs e)
    {
        // Runs when focus leaves the box: a number above 15 is replaced by "15" with a message in
        // the saved language, while negative or non-numeric text is left for the reservation click
        // to reject.
        TextBox box = (TextBox)sender;
        bool isNumber = int.TryParse(box.Text, out int nbDays);
        if (isNumber && nbDays > 15)
        {
            if (GestionLangues.GestionLangues.lit_langue() == langues.Francais)
                MessageBox.Show("Durée d'emprunt de 15 jours maximum");
            else
                MessageBox.Show("Borrow allowed for max 15 days");
            box.Text = "15";
        }
    }

    private void ConfigChbx_CheckedChanged(object sender, EventArgs e)
    {
        ConfigPnl.Visible = ConfigChbx.Checked;
        if (ConfigChbx.Checked)
        {
            // ValidateBtn moves 130 pixels down when the config panel opens and back up when it
            // closes, so each show must be matched by a hide or the button drifts.
            ValidateBtn.Top += 130;
        }
        else
        {
            ValidateBtn.Top -= 130;
        }
    }

    private void ConfigLicenceServer(string address)
    {
        // Nothing is written when the address is unchanged; otherwise both stores must save before
        // the watcher settings and APIPrefixAddress are updated.
        if (address != APIPrefixAddress)
        {
            bool _successAuthSave = SetServerAddress(address);
            bool _successLocalSave = LocalSaveServerAddress(address);
            if (_successAuthSave && _successLocalSave)
            {
                Dictionary<string, string> settings = LoggedWatcher.Instance.GetLicenceSettings();

                // Removing first lets Add replace an existing ServerAddress without throwing on a
                // duplicate key.
                if (settings.ContainsKey("ServerAddress"))
                    settings.Remove("ServerAddress");
                settings.Add("ServerAddress", address);

                LoggedWatcher.Instance.SetLicenceSettings(settings);

                APIPrefixAddress = address;
            }
            else
                MessageBox.Show("Lancer Ixsato en mode admin pour enregistrer les modifications", "Attention", MessageBoxButtons.OK);
        }
    }

    private void ServeurTxt_Leave(object sender, EventArgs e)
    {
        string value = ServeurTxt.Text;
        // An empty or non-absolute address, such as a bare path "/api", is refused and the box
        // reverts to the current APIPrefixAddress.
        if (value.Length == 0)
        {
            MessageBox.Show("Veuillez renseignez une adresse de serveur !", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information);
            ServeurTxt.Text = APIPrefixAddress;
        }
        else if (!Uri.IsWellFormedUriString(value, UriKind.Absolute))
        {
            MessageBox.Show("L'adresse du serveur n'est pas une url valide !", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information);
            ServeurTxt.Text = APIPrefixAddress;
        }
    }

    public bool SetServerAddress(string address)
    {
        try
        {
            Configuration configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);

            string value = address;
            AppSettingsSection appSettings = configuration.AppSettings;
            appSettings.Settings.Remove("ServerAddress");
            appSettings.Settings.Add("ServerAddress", value);

            configuration.Save(ConfigurationSaveMode.Modified);

            ConfigurationManager.RefreshSection("appSettings");
            return true;
        }
        catch (Exception)
        {
            return false;
        }
    }

    protected static bool LocalSaveServerAddress(string address)
    {
        try
        {
            XmlDocument doc = new XmlDocument();
            // A missing auths.xml or a missing Auths root makes this throw, and the catch returns
            // false; the file is never created here.
            doc.Load(Application.UserAppDataPath + "/auths.xml");

            XmlNode root = doc.SelectSingleNode("Auths");
            XmlElement saved = (XmlElement)root.SelectSingleNode("ServerAddress");
            if (saved == null)
                saved = doc.CreateElement("ServerAddress");

            saved.InnerText = address;
            // AppendChild on an element already under root moves it to the end instead of
            // duplicating it, so one ServerAddress element is kept.
            root.AppendChild(saved);

            doc.Save(Application.UserAppDataPath + "/auths.xml");
            return true;
        }
        catch (Exception)
        {
            return false;
        }
    }

    /// <summary>
    /// Hides only the English radio button and its picture box, leaving French as the only visible
    /// choice.
    /// </summary>
    public void Hide_langage()
    {
        RadioButton_anglais.Visible = false;
        PictureBox5.Visible = false;
    }
    private void Annuler_Click(object sender, EventArgs e)
    {
        cancel = 1;
        this.Close();
    }
    /// <summary>
    /// Replaces label10's text with a French prompt whatever language is selected.
    /// </summary>
    public void Delai_depasse()
    {
        label10.Text = "Date de validité dépassée, veuillez réactiver votre licence en récuperant un code de confirmation sur:";
    }

    private void RadioButton_français_CheckedChanged(object sender, EventArgs e)
    {
        // Choosing English unchecks this button, since both sit in bottomPnl, so this one handler
        // covers both languages.
        if (init)
            return;

        langues langues_system_utilisé;
        System.Globalization.CultureInfo cultureInfo;
        System.ComponentModel.ComponentResourceManager resources;

        if (RadioButton_français.Checked)
        {
            langues_system_utilisé = langues.Francais;
            GestionLangues.GestionLangues.enregistre_langue(langues_system_utilisé);

            cultureInfo = Thread.CurrentThread.CurrentUICulture;
            // The two branches differ only in the language saved; ApplyResources with no culture
            // uses the thread's current UI culture, so the texts follow that culture as it stands
            // after the save.
            resources = new System.ComponentModel.ComponentResourceManager(typeof(askLicence));
            resources.ApplyResources(this, "$this");

            GestionLangues.GestionLangues.applyResources(resources, this.Controls);
            GestionLangues.GestionLangues.applyResources(resources, label10.TopLevelControl.Controls);
        }
        else
        {
            langues_system_utilisé = langues.Anglais;
            GestionLangues.GestionLangues.enregistre_langue(langues_system_utilisé);

            cultureInfo = Thread.CurrentThread.CurrentUICulture;
            resources = new System.ComponentModel.ComponentResourceManager(typeof(askLicence));
            resources.ApplyResources(this, "$this");

            GestionLangues.GestionLangues.applyResources(resources, this.Controls);
            GestionLangues.GestionLangues.applyResources(resources, label10.TopLevelControl.Controls);
        }

        // ApplyResources above also resets the title, the Config panel and ValidateBtn's place:
        // the chosen licence type and a ticked Config box are shown again.
        LicenceTypeRdBtn_CheckedChanged(sender, e);
        if (ConfigChbx.Checked)
            ConfigChbx_CheckedChanged(sender, e);

        // Resources reset the borrow panel and the validate button text, so the constructor's
        // user-server state is applied again.
        if (protect.IsLicenceOK() && LoggedWatcher.Instance.IsUserServer())
        {
            BorrowPanel.Visible = true;
            switch (langues_system_utilisé)
            {
                case langues.Francais:
                    ValidateBtn.Text = "Modifier";
                    break;

                default:
                    ValidateBtn.Text = "Modify";
                    break;
            }
        }
    }

    private void HelpBtn_Click(object sender, EventArgs e)
    {
        System.Diagnostics.Process.Start("https://www.youtube.com/watch?v=IfnCjCPfQTQ");
    }
    private static Dictionary<string, string> ReadAppSettings(string[] keys)
    {
        try
        {
            Configuration config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);

            AppSettingsSection appSettings = (AppSettingsSection)config.GetSection("appSettings");

            // Returns only entries whose key is in keys; for keys {"Username","ServerAddress"}
            // with only Username stored, the dictionary has one entry, and an empty section or any
            // error gives an empty dictionary.
            if (appSettings.Settings.Count != 0)
            {
                string appValue = "";
                Dictionary<string, string> dict = new Dictionary<string, string>();
                foreach (string key in appSettings.Settings.AllKeys)
                {
                    if (Array.Exists(keys, x => x == key))
                    {
                        appValue = appSettings.Settings[key].Value;

                        dict.Add(key, appValue);
                    }
                }

                return dict;
            }
            return new Dictionary<string, string>();
        }
        catch (Exception)
        {
            return new Dictionary<string, string>();
        }
    }
    /// <summary>
    /// All three licence-type buttons share this handler, which fires for the button being
    /// unchecked too, so the state is read from whichever button is now checked and Title2Lbl
    /// copies its text.
    /// </summary>
    private void LicenceTypeRdBtn_CheckedChanged(object sender, EventArgs e)
    {
        // Floating mode hides both panels, leaving only the borrow controls placed directly on
        // panel1.
        if (FlottantesRdBtn.Checked)
        {
            OldLicencesPanel.Visible = false;
            UserLicencesPanel.Visible = false;
            Title2Lbl.Text = FlottantesRdBtn.Text;
        }
        else if (LicenceUserRdBtn.Checked)
        {
            OldLicencesPanel.Visible = false;
            UserLicencesPanel.Visible = true;
            Title2Lbl.Text = LicenceUserRdBtn.Text;
        }
        else if (OldLicencesRdBtn.Checked)
        {
            OldLicencesPanel.Visible = true;
            UserLicencesPanel.Visible = false;
            Title2Lbl.Text = OldLicencesRdBtn.Text;
        }
    }

    /// <summary>
    /// Checking the radio button from the picture box runs the language handler as if the button
    /// itself had been clicked.
    /// </summary>
    private void PictureBox4_Click(object sender, EventArgs e)
    {
        RadioButton_français.Checked = true;
    }

    private void PictureBox5_Click(object sender, EventArgs e)
    {
        RadioButton_anglais.Checked = true;
    }

    /// <summary>
    /// Has no members; it exists only as the payload type of ValidateAskLicence.
    /// </summary>
    public class AskLicenceEventArgs : EventArgs
    {
        public AskLicenceEventArgs()
        {
        }
    }
}
