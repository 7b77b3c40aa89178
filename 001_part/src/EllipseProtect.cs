using CFRCompliance;
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Management;
using System.Net;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;

namespace El_protect
{
    /// <summary>
    /// Vérification de la licence d'un logiciel : un fichier de licence signé, vérifié avec la clef
    /// publique du dossier de licence, sinon le serveur de licences, sinon la fenêtre askLicence.
    /// </summary>
    public class EllipseProtect : Form
    {
        // Nom du logiciel protégé
        public string software = "";
        // Remplis par CheckLicence quand la licence est reconnue
        public string licenceName = "";
        public int maxComputers = 0;
        public int daysLeft = 0;
        public int hoursLeft = 0;
        public int licence_left = -1;
        public string expiration_date = "";
        public bool licenceLocale = false;
        public bool licenceLocaleFast = false;
        // Adresse du serveur de licences
        public string APIPrefixAddress = LoggedWatcher.Instance.GetLicenceSettingValue("ServerAddress");

        // Dossier du fichier de licence et de la clef publique
        private string licence_folder = Application.StartupPath;

        public void Set_licence_folder(string folder)
        {
            licence_folder = folder;
        }

        private string FichierLicence()
        {
            return Path.Combine(licence_folder, "licence" + software + ".lic");
        }

        /// <summary>
        /// Une licence vide quand le fichier de licence ou la clef publique manque ou que la
        /// signature n'est pas bonne.
        /// </summary>
        public LicenceInfo GetLicenceInfo()
        {
            try
            {
                return VerifieLicence(File.ReadAllText(FichierLicence()));
            }
            catch (Exception)
            {
                return new LicenceInfo();
            }
        }

        private LicenceInfo VerifieLicence(string contenu)
        {
            string publicKey = new LicenseAdmin().LoadKeyPairs(licence_folder, software);
            return new License().VerifyXmlDocument(publicKey, contenu);
        }

        /// <summary>
        /// Écrit la licence dans le dossier de licence seulement si elle est vérifiée.
        /// </summary>
        private bool EnregistreLicence(string contenu)
        {
            if (!VerifieLicence(contenu).isOK())
                return false;
            try
            {
                File.WriteAllText(FichierLicence(), contenu);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        public bool IsLicenceOK()
        {
            LicenceInfo info = GetLicenceInfo();
            return info.isOK() && info.software == software && info.machine == GetMachineUUID() && !Expiree(info);
        }

        // Une date vide ne limite pas la licence ; une date illisible la refuse.
        private static bool Expiree(LicenceInfo info)
        {
            if (info.expirationDate == "")
                return false;
            if (!DateTime.TryParse(info.expirationDate, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime fin))
                return true;
            return fin < DateTime.Now;
        }

        /// <summary>
        /// Appelée quand la licence est reconnue, après que les champs de la licence sont remplis.
        /// </summary>
        public virtual void LicenceRecognized()
        {
        }

        private void Reconnue(bool locale)
        {
            LicenceInfo info = GetLicenceInfo();
            licenceName = info.name;
            maxComputers = info.getnbLicence();
            licence_left = info.nbLicence == "" ? -1 : info.getnbLicence();
            expiration_date = info.expirationDate;
            daysLeft = 0;
            hoursLeft = 0;
            if (DateTime.TryParse(info.expirationDate, CultureInfo.InvariantCulture, DateTimeStyles.None, out DateTime fin))
            {
                TimeSpan reste = fin - DateTime.Now;
                daysLeft = reste.Days;
                hoursLeft = reste.Hours;
            }
            licenceLocale = locale;
            licenceLocaleFast = info.okForFast == "1";
            LicenceRecognized();
        }

        // Demande une licence au serveur et la garde si elle est vérifiée.
        private bool DemandeServeur()
        {
            return EnregistreLicence(ConnectServer.GetLicenceCoop(GetMachineUUID(), GetMachineRealMACADRESS(), GetIP())) && IsLicenceOK();
        }

        /// <summary>
        /// Licence locale, sinon licence du serveur (compte serveur), sinon askLicence en modal ; la
        /// vérification est refaite à sa fermeture, sauf si l'utilisateur a annulé.
        /// </summary>
        public void CheckLicence(Control control)
        {
            if (IsLicenceOK())
            {
                Reconnue(true);
                return;
            }
            if (LoggedWatcher.Instance.IsUserServer() && DemandeServeur())
            {
                Reconnue(false);
                return;
            }
            askLicence ask = new askLicence(this, control);
            if (Expiree(GetLicenceInfo()))
                ask.Delai_depasse();
            bool serveur = false;
            ask.ValidateAskLicence += (sender, e) =>
            {
                serveur = DemandeServeur();
                if (serveur)
                    ask.Close();
            };
            ask.ShowDialog();
            if (ask.cancel == 1)
                return;
            if (IsLicenceOK())
                Reconnue(!serveur);
            else if (LoggedWatcher.Instance.IsUserServer() && DemandeServeur())
                Reconnue(false);
        }

        /// <summary>
        /// Installe la confirmation obtenue sur la page web de licence comme fichier de licence.
        /// </summary>
        public string InstallLicence(string name, string email, string code, string confirmation)
        {
            LicenceInfo info = VerifieLicence(confirmation);
            if (!info.isOK())
                return "Confirmation invalide : la licence n'a pas été installée.";
            if (info.software != software || info.machine != GetMachineUUID())
                return "Cette confirmation est pour un autre logiciel ou un autre ordinateur.";
            if (!EnregistreLicence(confirmation))
                return "La licence n'a pas pu être enregistrée.";
            return "Licence installée.";
        }

        public bool EmprunteLicenceCooperative(int days)
        {
            return EnregistreLicence(ConnectServer.EmprunteLicence(GetMachineUUID(), GetMachineRealMACADRESS(), GetIP(), days * 86400));
        }

        public bool EmprunteUserLicence(int days)
        {
            return EmprunteLicenceCooperative(days);
        }

        /// <summary>
        /// Écrit l'utilisateur, le mot de passe chiffré et le serveur dans auths.xml (racine Auths).
        /// </summary>
        public static bool SaveLocalUserAuths(string name, string code, string server)
        {
            try
            {
                string fichier = Application.UserAppDataPath + "/auths.xml";
                XElement auths = new XElement("Auths",
                    new XElement("Username", name),
                    new XElement("Password", Crypt.EncryptString(code)),
                    new XElement("ServerAddress", server));
                auths.Save(fichier);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        // Le binding basicHttpBinding du fichier de configuration de l'exe
        private static void ModifieProxy(string address)
        {
            string exeConfigPath = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile;
            XElement appConfig = XElement.Load(exeConfigPath);
            XElement binding = appConfig.Elements("system.serviceModel").Elements("bindings")
                .Elements("basicHttpBinding").Elements("binding").Single();
            binding.SetAttributeValue("proxyAddress", address);
            binding.SetAttributeValue("useDefaultWebProxy", address == null ? null : "false");
            appConfig.Save(exeConfigPath);
        }

        public void SetProxy(string address)
        {
            try { ModifieProxy(address); }
            catch (Exception) { MessageBox.Show("Erreur lors de la configuration du proxy!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand); }
        }

        public static void UnsetProxy()
        {
            try { ModifieProxy(null); }
            catch (Exception) { MessageBox.Show("Erreur lors de la configuration du proxy!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand); }
        }

        /// <summary>
        /// L'UUID de la machine (WMI) ; sans WMI (Mono), celui du système d'exploitation.
        /// </summary>
        public static string GetMachineUUID()
        {
            try
            {
                foreach (ManagementObject mo in new ManagementObjectSearcher("SELECT UUID FROM Win32_ComputerSystemProduct").Get())
                    return mo["UUID"].ToString();
            }
            catch (Exception) { }
            try
            {
                return new Guid(File.ReadAllText("/etc/machine-id").Trim()).ToString().ToUpperInvariant();
            }
            catch (Exception)
            {
                return "";
            }
        }

        /// <summary>
        /// L'adresse MAC de la première vraie carte réseau (ni boucle locale ni tunnel).
        /// </summary>
        public static string GetMachineRealMACADRESS()
        {
            try
            {
                foreach (NetworkInterface carte in NetworkInterface.GetAllNetworkInterfaces())
                {
                    string mac = carte.GetPhysicalAddress().ToString();
                    if ((carte.NetworkInterfaceType == NetworkInterfaceType.Ethernet || carte.NetworkInterfaceType == NetworkInterfaceType.Wireless80211)
                        && mac != "" && mac != "000000000000")
                        return mac;
                }
            }
            catch (Exception) { }
            return "";
        }

        private static string GetIP()
        {
            try
            {
                foreach (IPAddress adresse in Dns.GetHostAddresses(Dns.GetHostName()))
                    if (adresse.AddressFamily == AddressFamily.InterNetwork)
                        return adresse.ToString();
            }
            catch (Exception) { }
            return "";
        }

        /// <summary>
        /// Chiffrement réversible du mot de passe enregistré, pour l'utilisateur courant.
        /// </summary>
        public static class Crypt
        {
            public static string EncryptString(string text)
            {
                byte[] chiffre = ProtectedData.Protect(Encoding.UTF8.GetBytes(text ?? ""), null, DataProtectionScope.CurrentUser);
                return Convert.ToBase64String(chiffre);
            }

            // "" quand le texte ne se déchiffre pas.
            public static string DecryptString(string text)
            {
                try
                {
                    byte[] clair = ProtectedData.Unprotect(Convert.FromBase64String(text), null, DataProtectionScope.CurrentUser);
                    return Encoding.UTF8.GetString(clair);
                }
                catch (Exception)
                {
                    return "";
                }
            }
        }
    }
}
