using System.Collections.Generic;
using System.Configuration;

namespace CFRCompliance
{
    /// <summary>
    /// Les réglages de licence (Username, Password chiffré, ServerAddress, LicenceName, Code,
    /// IsNewServer), lus au départ dans les appSettings du fichier de configuration de l'exe.
    /// </summary>
    public sealed class LoggedWatcher
    {
        private static readonly string[] cles = { "Username", "Password", "ServerAddress", "LicenceName", "Code", "IsNewServer" };
        public static LoggedWatcher Instance { get; } = new LoggedWatcher();

        private Dictionary<string, string> licenceSettings = new Dictionary<string, string>();

        private LoggedWatcher()
        {
            foreach (string cle in cles)
            {
                string valeur = ConfigurationManager.AppSettings[cle];
                if (valeur != null)
                    licenceSettings[cle] = valeur;
            }
        }

        /// <summary>
        /// Une copie : la modifier ne change rien avant SetLicenceSettings.
        /// </summary>
        public Dictionary<string, string> GetLicenceSettings()
        {
            return new Dictionary<string, string>(licenceSettings);
        }

        public void SetLicenceSettings(Dictionary<string, string> settings)
        {
            licenceSettings = new Dictionary<string, string>(settings);
        }

        /// <summary>
        /// "" quand la clef manque.
        /// </summary>
        public string GetLicenceSettingValue(string key)
        {
            return licenceSettings.TryGetValue(key, out string valeur) && valeur != null ? valeur : "";
        }

        // Un compte utilisateur du serveur est renseigné.
        public bool IsUserServer()
        {
            return GetLicenceSettingValue("Username") != "";
        }

        // Le drapeau IsNewServer des réglages.
        public bool GetIsNewServer()
        {
            return GetLicenceSettingValue("IsNewServer").ToLowerInvariant() == "true";
        }

        // Les réglages tiennent ce que le nouveau service demande : LicenceName et Code.
        public bool IsNewServer()
        {
            return GetLicenceSettingValue("LicenceName") != "" && GetLicenceSettingValue("Code") != "";
        }
    }
}
