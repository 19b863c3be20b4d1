// Stand-in for SubSystems.RP, a licensed document-to-PDF converter that cannot be had here.
// It keeps the licence in force: no key is valid for a stand-in, so every conversion is refused.
using System;

namespace SubSystems.RP
{
    public class Rpn
    {
        static string cleLicence;

        public static void RpsSetLicenseKey(string cle)
        {
            cleLicence = cle;
        }

        /// <summary>Refuses the conversion: the licence key cannot be checked without the vendor's library.</summary>
        public bool RpsConvertFile(string source, string destination)
        {
            Console.Error.WriteLine("Rpn: licence refusée (" + (cleLicence ?? "aucune clé") + "), conversion de " + source + " non faite");
            return false;
        }
    }
}
