/*
 * Prints the machine name and licence state from IxsatoLicense, then runs EllipseProtect's full
 * check against the current directory and prints what it found.
 */
using System;
using System.IO;

static class ElProtectExample
{
    // args[1]: the software name (SIMDI by default). With no licence, CheckLicence opens askLicence.
    public static void Run(string[] args)
    {
        string software = args.Length > 1 ? args[1] : "SIMDI";
        IxsatoLicense licence = new IxsatoLicense(software);
        Console.WriteLine("machine: " + licence.GetMachineName());
        Console.WriteLine("IsLicenceOK: " + licence.IsLicenceOK());
        El_protect.EllipseProtect protect = new El_protect.EllipseProtect { software = software };
        protect.Set_licence_folder(Directory.GetCurrentDirectory());
        // The protect form itself is passed as the control handed on to askLicence.
        protect.CheckLicence(protect);
        // licenceName stays empty unless CheckLicence recognised a licence.
        Console.WriteLine("after CheckLicence: IsLicenceOK = " + protect.IsLicenceOK() + ", licenceName = \"" + protect.licenceName + "\"");
    }
}
