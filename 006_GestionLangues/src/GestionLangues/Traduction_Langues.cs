/*
 * Stores the chosen language (French or English) as its integer value in a "langues" file in both
 * the common and the per-user application data folders, and sets the current thread's culture and
 * UI culture to match. Reading prefers the user file, then the common file. If the user file is
 * missing, both files are first written from the system culture. Translated strings come from a
 * ResourceManager tied to Traductions, and form controls are re-localized recursively from a
 * ComponentResourceManager.
 */
using System;
using System.Text;
using System.Windows;
using System.Windows.Forms;
using System.ComponentModel;
using System.IO;
using System.Resources;
using System.Globalization;
namespace GestionLangues
{
    public enum langues {Francais=0,Anglais=1}
    public class GestionLangues
    {
        /// <summary>
        /// Shared by every getString call; it looks up strings in the resources associated with the
        /// Traductions type.
        /// </summary>
        static ResourceManager RM = new ResourceManager(typeof(Traductions));
        /// <summary>
        /// Writes the common file first, then the user file. Each write swallows its own
        /// exceptions, so if the common folder cannot be written the user file is still attempted.
        /// Returns its argument unchanged.
        /// </summary>
        public static langues enregistre_langue(langues l)
        {
            string sAppDataPath = System.Windows.Forms.Application.CommonAppDataPath;
            string sLangues = sAppDataPath + "\\" + "langues";
            enregistre_langue(sLangues, l);
            sAppDataPath = System.Windows.Forms.Application.UserAppDataPath;
            sLangues = sAppDataPath + "\\" + "langues";
            enregistre_langue(sLangues, l);
            return l;
        }
        static private void enregistre_langue(string filename, langues l)
        {
            try
            {
                // Passing false overwrites any previous content, so the file only ever holds the
                // last language saved.
                StreamWriter sw = new StreamWriter(filename, false);
                sw.WriteLine(((int)l).ToString());
                // Runs only if the write above succeeded, so a failed write leaves the thread
                // culture as it was.
                change_culture_thread(l);
                sw.Close();
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Checks only the per-user file, so an existing common file alone still leads lit_langue
        /// to rewrite both files.
        /// </summary>
        static public bool existeLangue()
        {
            string sUserAppDataPath = System.Windows.Forms.Application.UserAppDataPath;
            string sLangues = sUserAppDataPath + "\\" + "langues";
            return File.Exists(sLangues);
        }
        static public langues lit_langue()
        {
            if (!existeLangue())
            {
                CultureInfo currentCulture = CultureInfo.CurrentCulture;
                // For example, a system culture of fr-CA gives "fr" and selects Francais, while
                // de-DE gives "de" and selects Anglais.
                if (currentCulture.TwoLetterISOLanguageName == "fr")
                {
                    enregistre_langue(langues.Francais);
                }
                else
                {
                    enregistre_langue(langues.Anglais);
                }
            }
            string sUserAppDataPath = System.Windows.Forms.Application.UserAppDataPath;
            string sLangues = sUserAppDataPath + "\\" + "langues";
            if (File.Exists(sLangues))
            {
                return lit_langues(sLangues);
            }
            else
            {
                sUserAppDataPath = System.Windows.Forms.Application.CommonAppDataPath;
                sLangues = sUserAppDataPath + "\\" + "langues";
                if (File.Exists(sLangues))
                {
                    return lit_langues(sLangues);
                }
                else
                    return langues.Anglais;
            }
        }
        static private langues lit_langues(string filename)
        {
            try
            {
                using (StreamReader sr = new StreamReader(filename, false))
                {
                    string s = sr.ReadLine();
                    // For example, a file holding "1" gives Anglais. Text that is not numeric
                    // throws and is caught below.
                    langues l = (langues)Convert.ToInt16(s);
                    change_culture_thread(l);
                    return l;
                }
            }
            catch (Exception)
            {
                // Any read or parse failure yields English, and the thread culture is left
                // unchanged.
                return langues.Anglais;
            }
        }
        static private void change_culture_thread(langues langue)
        {
            switch (langue)
            {

                case langues.Francais: change_culture_thread("fr"); break;
                case langues.Anglais: change_culture_thread("en"); break;
                // Values outside the enum fall back to English.
                default: change_culture_thread("en"); break;
            }
        }
        /// <summary>
        /// CurrentCulture drives number and date formatting. CurrentUICulture drives which
        /// satellite resources RM and ApplyResources pick.
        /// </summary>
        static private void change_culture_thread(string s)
        {
            System.Threading.Thread.CurrentThread.CurrentCulture = new CultureInfo(s);
            System.Threading.Thread.CurrentThread.CurrentUICulture = new CultureInfo(s);
        }
        static public string getString(string s)
        {
            try
            {
                // The lookup follows the UI culture set by change_culture_thread. The key itself
                // is returned only when the lookup throws.
                return RM.GetString(s);
            }
            catch (Exception)
            {
                return s;
            }
        }
        /// <summary>
        /// Depth-first: each control gets its resources by name, then its children are processed,
        /// with layout suspended until that whole subtree is done.
        /// </summary>
        static public void applyResources(ComponentResourceManager resources, System.Windows.Forms.Control.ControlCollection ctls)
        {
            foreach (Control c in ctls)
            {
                c.SuspendLayout();
                // Apply Culture resources of current class to the controls
                resources.ApplyResources(c, c.Name);

                // Apply Language to UserDefined and 3rd Part Controls.
                applyResources(resources, c.Controls);
                c.ResumeLayout();
            }
        }
    }
}
