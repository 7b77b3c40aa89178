/*
 * Wraps the licence web services behind static methods that each pick one of two generated
 * clients. Each call first asks LoggedWatcher whether the new server is in use, via either of its
 * two checks. If so, it calls CFRLicencesClient and adds the LicenceName setting, plus Code for
 * get and borrow. Otherwise it calls CFRServiceClient with the bare machine name, MAC and IP. A
 * fresh client is built on every call and left in the static fields. Failures come back as text
 * starting with ServerNotFound() rather than as exceptions.
 */
using CFRCompliance;
using El_protect;
using System;
using System.Collections.Generic;

class ConnectServer
{
    /// <summary>
    /// Each public method overwrites these before use, so no connection state is carried from one
    /// call to the next.
    /// </summary>
    static CFRCompliance.CFRService.CFRServiceClient client;
    static CFRCompliance.CFRLicences.CFRLicencesClient client2;

    /// <summary>
    /// Returns the stored licence-server credentials under the keys "username" and "password". The
    /// dictionary is empty when the old server is in use, or when reading or decrypting the
    /// settings fails.
    /// </summary>
    internal static Dictionary<string, string> GetLicenceUserInfo() {
        Dictionary<string, string> li = new Dictionary<string, string>();
        if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer()) { 
            try
            {
                string userName = LoggedWatcher.Instance.GetLicenceSettingValue("Username");
                string password = LoggedWatcher.Instance.GetLicenceSettingValue("Password");
                // The stored password is encrypted and is decrypted before use.
                password = EllipseProtect.Crypt.DecryptString(password);
                // An empty decrypted password is thrown so that the catch returns an empty
                // dictionary instead of half-filled credentials.
                if(password == "" || password == string.Empty) throw new Exception();
                li.Add("username",userName);
                li.Add("password",password);
            }
            catch (Exception e)
            {
                li = new Dictionary<string, string>();
                return li;
            }
        }
        return li;
    }

    /// <summary>
    /// Returns the server's reply to a licence request for this machine, or "Server Error :"
    /// followed by the exception message.
    /// </summary>
    public static string GetLicenceCoop(string ordinateur,string mac, string ip) {

        try
        {
            if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer())
            {
                client2 = new CFRCompliance.CFRLicences.CFRLicencesClient();
                return client2.GetLicence(ordinateur, mac, ip, LoggedWatcher.Instance.GetLicenceSettingValue("LicenceName"), LoggedWatcher.Instance.GetLicenceSettingValue("Code"));
            }
            else
            {
                client = new CFRCompliance.CFRService.CFRServiceClient();
                return client.getLicence(ordinateur, mac, ip);
            }
 
        }
        catch (Exception e)
        {
            Console.WriteLine(e);
            return ServerNotFound() + e.Message;
        }
    }

    public static string RemoveLicenceCoop(string ordinateur, string mac, string ip)  {

        try
        {
            if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer())
            {
                client2 = new CFRCompliance.CFRLicences.CFRLicencesClient();
                return client2.RemoveLicence(ordinateur, mac, ip, LoggedWatcher.Instance.GetLicenceSettingValue("LicenceName"));
            }
            else
            {
                client = new CFRCompliance.CFRService.CFRServiceClient();
                return client.removeLicence(ordinateur, mac, ip);
            }

        }
        catch (Exception e) {Console.WriteLine(e.Message);}
        // Reached only after an exception, which is written to the console. Unlike the other
        // methods, the message is not appended here.
        return ServerNotFound();
    }

    public static string EmprunteLicence(string ordinateur, string mac, string ip, int seconds)
    {
        try       
        {
            if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer())
            {
                client2 = new CFRCompliance.CFRLicences.CFRLicencesClient();
                return client2.EmprunteLicence(ordinateur, mac, ip, LoggedWatcher.Instance.GetLicenceSettingValue("LicenceName"), LoggedWatcher.Instance.GetLicenceSettingValue("Code"), seconds);
            }
            else
            {
                client = new CFRCompliance.CFRService.CFRServiceClient();
                return client.emprunteLicence(ordinateur, mac, ip, seconds);
            }

        }
        catch (Exception e) { return ServerNotFound() + e.Message; }
    }

    public static string GetConnected()
    {
        try
        {
            if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer())
            {
                client2 = new CFRCompliance.CFRLicences.CFRLicencesClient();
                 return client2.GetConnected(LoggedWatcher.Instance.GetLicenceSettingValue("LicenceName"));
                
            }
            else
            {
                client = new CFRCompliance.CFRService.CFRServiceClient();
                return client.getConnected();
            }
        }
        catch (Exception e) { return ServerNotFound() + " - " + e.Message; }

    }

    public static String[] GetLicenceInfo()
    {
        try
        {
            if (LoggedWatcher.Instance.GetIsNewServer() || LoggedWatcher.Instance.IsNewServer())
            {
                client2 = new CFRCompliance.CFRLicences.CFRLicencesClient();
                return client2.GetLicenceInfos(LoggedWatcher.Instance.GetLicenceSettingValue("LicenceName"));
             
            }
            else
            {
                client = new CFRCompliance.CFRService.CFRServiceClient();
                return client.GetLicenceInfos();
            }
        }
        catch (Exception e) { return new[] {  ServerNotFound()," - ",e.Message }; }

    }

    /// <summary>
    /// Shared prefix that lets callers recognise a failed server call in the returned text.
    /// </summary>
    public static string ServerNotFound()
    {
        return "Server Error :";
    }
}
