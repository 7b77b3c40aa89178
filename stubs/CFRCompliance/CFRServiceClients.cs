// Stand-in for the licence server's two service clients (the service references CFRService and
// CFRLicences), written from ConnectServer's calls. Each call posts to the endpoint address that
// the exe config gives for its contract, on this machine where no licence server listens, and
// always refuses: it throws as a client meeting an unreachable server would.
using System;
using System.Linq;
using System.Net;
using System.ServiceModel;
using System.Xml.Linq;

namespace CFRCompliance
{
    static class ServeurLicences
    {
        internal static T Appelle<T>(string contract, string operation)
        {
            XElement endpoint = XElement.Load(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile)
                .Elements("system.serviceModel").Elements("client").Elements("endpoint")
                .FirstOrDefault(e => (string)e.Attribute("contract") == contract);
            if (endpoint == null)
                throw new InvalidOperationException("Could not find default endpoint element that references contract '" + contract + "' in the ServiceModel client configuration section.");
            string address = (string)endpoint.Attribute("address");
            try
            {
                HttpWebRequest request = (HttpWebRequest)WebRequest.Create(address);
                request.Method = "POST";
                request.ContentType = "text/xml; charset=utf-8";
                request.Headers.Add("SOAPAction", "\"http://tempuri.org/" + contract + "/" + operation + "\"");
                // Proxy is null here, so the proxyAddress that SetProxy writes to the
                // basicHttpBinding is not used, whereas a WCF client built on that binding follows
                // it.
                request.Proxy = null;
                request.Timeout = 10000;
                // The body is empty and the call's arguments are never sent, unlike a generated
                // WCF client, which wraps them in a SOAP envelope.
                request.ContentLength = 0;
                request.GetResponse().Close();
            }
            catch (WebException e)
            {
                throw new EndpointNotFoundException("There was no endpoint listening at " + address + " that could accept the message.", e);
            }
            // Even when something answers, the call throws instead of returning the result a real
            // client would read from the reply.
            throw new ProtocolException("No licence service answers at " + address + ".");
        }
    }
}

namespace CFRCompliance.CFRService
{
    public class CFRServiceClient
    {
        const string contract = "CFRService.ICFRService";
        public string getLicence(string ordinateur, string mac, string ip) { return ServeurLicences.Appelle<string>(contract, "getLicence"); }
        public string removeLicence(string ordinateur, string mac, string ip) { return ServeurLicences.Appelle<string>(contract, "removeLicence"); }
        public string emprunteLicence(string ordinateur, string mac, string ip, int seconds) { return ServeurLicences.Appelle<string>(contract, "emprunteLicence"); }
        public string getConnected() { return ServeurLicences.Appelle<string>(contract, "getConnected"); }
        public string[] GetLicenceInfos() { return ServeurLicences.Appelle<string[]>(contract, "GetLicenceInfos"); }
    }
}

namespace CFRCompliance.CFRLicences
{
    public class CFRLicencesClient
    {
        const string contract = "CFRLicences.ICFRLicences";
        public string GetLicence(string ordinateur, string mac, string ip, string licenceName, string code) { return ServeurLicences.Appelle<string>(contract, "GetLicence"); }
        public string RemoveLicence(string ordinateur, string mac, string ip, string licenceName) { return ServeurLicences.Appelle<string>(contract, "RemoveLicence"); }
        public string EmprunteLicence(string ordinateur, string mac, string ip, string licenceName, string code, int seconds) { return ServeurLicences.Appelle<string>(contract, "EmprunteLicence"); }
        public string GetConnected(string licenceName) { return ServeurLicences.Appelle<string>(contract, "GetConnected"); }
        public string[] GetLicenceInfos(string licenceName) { return ServeurLicences.Appelle<string[]>(contract, "GetLicenceInfos"); }
    }
}
