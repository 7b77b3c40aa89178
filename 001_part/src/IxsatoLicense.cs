/*
 * Handles local licences for a named piece of software. IxsatoLicense wraps an EllipseProtect
 * instance for checking, installing and web confirmation. License checks an RSA-signed XML licence
 * and maps its elements into a LicenceInfo. It also signs licence XML with a private key, adding
 * the Signature element that the check later looks for. A licence that fails any step of the check
 * comes back as a default LicenceInfo, whose isOK() is false. Callers can therefore test isOK()
 * instead of catching exceptions.
 */
using System;
using System.Security.Cryptography;
using System.Security.Cryptography.Xml;
using System.Text.RegularExpressions;
using System.Xml;
using El_protect;
using System.Management;
using System.Diagnostics;

public class IxsatoLicense
{
    /// <summary>
    /// Stays null until Initialise runs, which both constructors call, so the other methods depend
    /// on construction having finished.
    /// </summary>
    private El_protect.EllipseProtect ep = null;

    public IxsatoLicense()
    {
        Initialise("ELLIPSEII");
    }
    public IxsatoLicense(string nom)
    {
        Initialise(nom);
    }

    /// <summary>
    /// The licence folder is the process's current directory at the time of this call. A later
    /// change of working directory does not move it.
    /// </summary>
    public void Initialise(string nom)
    {
        ep = new El_protect.EllipseProtect();
        ep.software = nom;
        ep.Set_licence_folder(System.IO.Directory.GetCurrentDirectory());
    }


    public bool IsLicenceOK() {

        return ep.IsLicenceOK();
    }

    public string GetMachineName() {
        
        return El_protect.EllipseProtect.GetMachineUUID();
    }

    public string InstallLicence(string name, string email, string code, string confirmationWeb)
    {
        return ep.InstallLicence(name, email, code, confirmationWeb);
    }

    /// <summary>
    /// Builds a query string from the URL-encoded machine UUID, real MAC address and software name.
    /// It then hands the address to Process.Start, which opens it with the system's default
    /// handler.
    /// </summary>
    public void GetConfirmationWeb()
    {
         string url = "http://licence.example/licence_check/";
        url += "?&cf-m=" + System.Web.HttpUtility.UrlEncode(El_protect.EllipseProtect.GetMachineUUID());
        url += "&cf-mac=" + System.Web.HttpUtility.UrlEncode(El_protect.EllipseProtect.GetMachineRealMACADRESS());
        url += "&cf-t=" + System.Web.HttpUtility.UrlEncode(ep.software);
        Process.Start(url);
    }
}

/// <summary>
/// Fields default to empty strings, except lastDate, licenceValidity and okForFast, which default
/// to "0". A freshly built instance therefore stands for "no licence".
/// </summary>
public class LicenceInfo
{
    public string machine = "";
    public string name = "";
    public string lastDate = "0";
    public string licenceValidity = "0";
    public string okForFast = "0";
    public string expirationDate = "";
    public string internetChecked = "";
    public string internetValidation = "";
    public string software = "";
    public string licenceType = "";
    public string activationCode = "";
    public string email = "";
    public bool installExterne = false;
    public string emplacement = "";
    public string nbLicence = "";

    public LicenceInfo()
    {

    }

    /// <summary>
    /// Valid only when both name and activationCode are non-empty. A default instance, as returned
    /// on every verification failure, is not OK.
    /// </summary>
    public bool isOK()
    {
        if (name != "" & activationCode != "")
        {
            return true;
        }
        return false;
    }

    /// <summary>
    /// Parses nbLicence, for example "5" gives 5. Empty or non-numeric text such as "" or "x" gives
    /// 0.
    /// </summary>
    public int getnbLicence()
    {
        if (Int32.TryParse(nbLicence, out int value))
        {
            return value;
        }
        return 0;
    }
}

public class License
{

    /// <summary>
    /// Requires at least one element holding text directly, matched by the regex, and then a full
    /// XML parse. For example, "&lt;a&gt;x&lt;/a&gt;" passes, while "&lt;a&gt;&lt;b/&gt;&lt;/a&gt;"
    /// fails the regex even though it is well-formed.
    /// </summary>
    public static bool IsValidXml(string xmlString)
    {
        Regex _badXmlRegex = new Regex("<\\w+>[^<]+</\\w+>");

        // If string is empty, null or holds no element with text, return false
        if (string.IsNullOrEmpty(xmlString) || !_badXmlRegex.IsMatch(xmlString))
            return false;

        try
        {
            new XmlDocument().LoadXml(xmlString);
            return true;
        }
        catch (Exception)
        {
            return false;
        }
    }

    /// <summary>
    /// Needs a public key in RSA XML form. Returns the filled licence only when the signature
    /// checks out against that key. Empty, null or invalid content, a bad key, or a failed check
    /// all lead to a default LicenceInfo.
    /// </summary>
    public LicenceInfo VerifyXmlDocument(string publicKey, string licenseContent)
    {
        try
        {
            // Create a new RSACryptoServiceProvider class.
            System.Security.Cryptography.RSA rsa = System.Security.Cryptography.RSA.Create();

            // Import the key information.
            rsa.FromXmlString(publicKey);

            // Create a new XmlDocument object.
            XmlDocument xmlDocument = new XmlDocument();

            // Check Empty License
            if (licenseContent.Length < 1 || licenseContent == "")
            {
                return new LicenceInfo();
            }
            if (!IsValidXml(licenseContent))
            {
                return new LicenceInfo();
            }

            // Load license from XML.
            xmlDocument.LoadXml(licenseContent);

            // Only the first element named Signature is loaded. If none exists, the cast yields
            // null, LoadXml throws, and the catch returns an empty licence.
            SignedXml signedXml = new SignedXml(xmlDocument);

            // Find Signature node
            XmlNode node = xmlDocument.GetElementsByTagName("Signature")[0];

            // Load signature
            signedXml.LoadXml((XmlElement)node);

            // Verify signature
            if (signedXml.CheckSignature(rsa))
            {
                // Each field copies the inner text of the first element with its tag name. A tag
                // that is absent leaves that field at its LicenceInfo default.
                LicenceInfo licence_info = new LicenceInfo();

                XmlNode machineNode = xmlDocument.GetElementsByTagName("XJUIL")[0];
                if (machineNode != null)
                {
                    licence_info.machine = machineNode.InnerText;
                }

                XmlNode lastDateNode = xmlDocument.GetElementsByTagName("EIRPOKD")[0];
                if (lastDateNode != null)
                {
                    licence_info.lastDate = lastDateNode.InnerText;
                }
                XmlNode internetCheckedNode = xmlDocument.GetElementsByTagName("EOALDAFEW")[0];
                if (internetCheckedNode != null)
                {
                    licence_info.internetChecked = internetCheckedNode.InnerText;
                }
                XmlNode licenceValidityNode = xmlDocument.GetElementsByTagName("OREATQEE")[0];
                if (licenceValidityNode != null)
                {
                    licence_info.licenceValidity = licenceValidityNode.InnerText;
                }
                XmlNode internetValidationNode = xmlDocument.GetElementsByTagName("NVURODKJ")[0];
                if (internetValidationNode != null)
                {
                    licence_info.internetValidation = internetValidationNode.InnerText;
                }
                XmlNode dateNode = xmlDocument.GetElementsByTagName("Date")[0];
                if (dateNode != null)
                {
                    licence_info.expirationDate = dateNode.InnerText;
                }
                XmlNode nameNode = xmlDocument.GetElementsByTagName("IKDFPW")[0];
                if (nameNode != null)
                {
                    licence_info.name = nameNode.InnerText;
                }
                XmlNode softwareNode = xmlDocument.GetElementsByTagName("NBHJRL")[0];
                if (softwareNode != null)
                {
                    licence_info.software = softwareNode.InnerText;
                }
                XmlNode licenceTypeNode = xmlDocument.GetElementsByTagName("IOEJRT")[0];
                if (licenceTypeNode != null)
                {
                    licence_info.licenceType = licenceTypeNode.InnerText;
                }
                XmlNode activationCodeNode = xmlDocument.GetElementsByTagName("IKDEF")[0];
                if (activationCodeNode != null)
                {
                    licence_info.activationCode = activationCodeNode.InnerText;
                }
                XmlNode emailNode = xmlDocument.GetElementsByTagName("BHRYDS")[0];
                if (emailNode != null)
                {
                    licence_info.email = emailNode.InnerText;
                }
                XmlNode installExterneNode = xmlDocument.GetElementsByTagName("CUEJDK")[0];
                if (installExterneNode != null)
                {
                    // Only the exact text "true" sets the flag, so "True" or "1" give false.
                    licence_info.installExterne = installExterneNode.InnerText == "true" ? true : false;
                }
                XmlNode emplacementNode = xmlDocument.GetElementsByTagName("UDPWD")[0];
                if (emplacementNode != null)
                {
                    licence_info.emplacement = emplacementNode.InnerText;
                }

                XmlNode NbLicenceNode = xmlDocument.GetElementsByTagName("PRVNDO")[0];
                if (NbLicenceNode != null)
                {
                    licence_info.nbLicence = NbLicenceNode.InnerText;
                }


                return licence_info;
            }

        }
        catch (Exception)
        {
        }
        // If the signature could not be verified, or if an exception was thrown,
        // return an empty licence.
        return new LicenceInfo();
    }

    /// <summary>
    /// Needs an RSA private key in XML form. Parse or key errors are not caught here and reach the
    /// caller.
    /// </summary>
    public XmlDocument SignXmlDocument(string licenseContent, string privateKey)
    {

        // Create a new RSACryptoServiceProvider class.
        System.Security.Cryptography.RSA rSA = System.Security.Cryptography.RSA.Create();

        // Import the key information.
        rSA.FromXmlString(privateKey);

        // Create a new XmlDocument object.
        XmlDocument xmlDocument = new XmlDocument();

        // Load license from XML.
        xmlDocument.LoadXml(licenseContent);

        // The reference with an empty URI covers the whole document. The enveloped transform
        // leaves the appended Signature out of the digest, so VerifyXmlDocument can check the
        // document with the signature inside it.
        SignedXml signedXml = new SignedXml(xmlDocument);

        // Add the key to the SignedXml document.
        signedXml.SigningKey = rSA;

        // Specify a canonicalization method.
        signedXml.SignedInfo.CanonicalizationMethod = SignedXml.XmlDsigC14NTransformUrl;

        // Define a reference to be signed.
        Reference reference = new Reference("");

        // Add our enveloped transform
        reference.AddTransform(new XmlDsigEnvelopedSignatureTransform());

        // Add the reference to the SignedXml object.
        signedXml.AddReference(reference);

       
        // Compute the signature.
        signedXml.ComputeSignature();

        // Get the XML representation of the signature and save
        // it to an XmlElement object.
        XmlElement xmlDigitalSignature = signedXml.GetXml();

        // Append the element to the XML document.
        xmlDocument.DocumentElement.AppendChild(xmlDocument.ImportNode(xmlDigitalSignature, true));

        // The returned document has the Signature element appended as the last child of its root.
        return xmlDocument;
    }

}
