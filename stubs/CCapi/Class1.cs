// Stand-in for CCapi, the card-signing library (it signs with the CPS card, a device).
// Plain stand-in: the "signature" is a SHA-256 digest of the file kept beside it in <file>.sig,
// so that a signed file can be checked again and a changed file fails.
using System;
using System.IO;
using System.Security.Cryptography;

namespace CCapi
{
    public class Class1
    {
        static string Empreinte(string fichier)
        {
            using (var sha = SHA256.Create())
                return Convert.ToBase64String(sha.ComputeHash(File.ReadAllBytes(fichier)));
        }

        public void SignerPDF(string source, string destination)
        {
            File.Copy(source, destination, true);
            File.WriteAllText(destination + ".sig", Empreinte(destination));
        }

        public bool VerifySignatureFichier(string fichier)
        {
            string sig = fichier + ".sig";
            return File.Exists(fichier) && File.Exists(sig) && File.ReadAllText(sig) == Empreinte(fichier);
        }
    }
}
