/*
 * Tests the GetDMT card checks and MICA_Check against card files in a temporary folder owned by
 * Cartes. Cartes sets CARTES_TEST and CODE_PORTEUR_CPS and writes one CPS card and one Vitale
 * card. CartesTests creates a Cartes per test instance and deletes its folder in Dispose. The
 * checks return "serial;state;" strings, with the serial left empty when the card is absent.
 */
using System;
using System.IO;
using WelnoVik;
using Xunit;

namespace WelnoVik.Tests
{
    /// <summary>A card folder of its own for each test: the CPS and Vitale cards of the readers.</summary>
    public class Cartes : IDisposable
    {
        public readonly string Dossier = Path.Combine(Path.GetTempPath(), "cartes-" + Guid.NewGuid().ToString("N"));

        public Cartes()
        {
            Directory.CreateDirectory(Dossier);
            Environment.SetEnvironmentVariable("CARTES_TEST", Dossier);
            // Matches the PIN=1234 line written to cps.txt just below.
            Environment.SetEnvironmentVariable("CODE_PORTEUR_CPS", "1234");
            Ecrire("cps.txt", "SERIE=CPS001\nPIN=1234\nNOM=LEGRAND\n");
            Ecrire("vitale.txt", "SERIE=VIT001\nNIR=1850575123456\nNOM=DUPONT\n");
        }

        public void Ecrire(string carte, string contenu) => File.WriteAllText(Path.Combine(Dossier, carte), contenu);

        /// <summary>
        /// Removing a card file makes the checks report an empty serial and Absent.
        /// </summary>
        public void Retirer(string carte) => File.Delete(Path.Combine(Dossier, carte));

        public void Dispose() => Directory.Delete(Dossier, true);
    }

    public class CartesTests : IDisposable
    {
        readonly Cartes cartes = new Cartes();

        public void Dispose() => cartes.Dispose();

        [Fact]
        public void VerifCps_MemeCarteIdentique_SinonPresente_SansCarteAbsente()
        {
            // The serial passed in decides the state: the same serial gives Identique, an empty
            // one gives Present, and any other gives Different.
            Assert.Equal("CPS001;Identique;", GetDMT.verifcps("CPS001"));
            Assert.Equal("CPS001;Present;", GetDMT.verifcps(""));
            Assert.Equal("CPS001;Different;", GetDMT.verifcps("CPS999"));
            cartes.Retirer("cps.txt");
            Assert.Equal(";Absent;", GetDMT.verifcps("CPS001"));
        }

        [Fact]
        public void VerifVitale_AutreCarteDifferente_SansCarteAbsente()
        {
            // Unlike verifcps, a matching serial reports Present rather than Identique.
            Assert.Equal("VIT001;Present;", GetDMT.verifvitale("VIT001"));
            Assert.Equal("VIT001;Different;", GetDMT.verifvitale("VIT999"));
            cartes.Retirer("vitale.txt");
            Assert.Equal(";Absent;", GetDMT.verifvitale("VIT001"));
        }

        [Fact]
        public void MicaCheck_EcritSaTrace()
        {
            string trace = Path.Combine(cartes.Dossier, "trace.txt");

            // MICA_Check returns "OK" and writes its trace to the given path, mixing the GetDMT
            // state words (Present) with MICA's lower-case ones (presente) and an assertion whose
            // NameID is the CPS serial.
            Assert.Equal("OK", GetDMT.MICA_Check(trace));

            string texte = File.ReadAllText(trace);
            Assert.Contains("CPS001;Present;", texte);
            Assert.Contains("VIT001;presente;", texte);
            Assert.Contains("VIT001;Present;", texte);
            Assert.Contains("<saml2:NameID>CPS001</saml2:NameID>", texte);
        }
    }
}
