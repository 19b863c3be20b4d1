/*
 * Exercises the MICA card interface against plain-text card files in a temporary folder named by
 * the CARTES_TEST environment variable. Before each test, the constructor writes a CPS card and a
 * Vitale card and then calls MICA.Init. Afterwards, Dispose calls MICA.Terminer and deletes the
 * folder, so every test starts with fresh cards and a fresh initialisation. Tests delete card
 * files or call Terminer partway through to drive the absent-card, reset and error paths.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using Assembly_MICA;
using Xunit;

namespace AssemblyMICA.Tests
{
    public class MicaTests : IDisposable
    {
        /// <summary>
        /// A new GUID per instance, and xUnit builds one instance per test, so no two tests share a
        /// card folder.
        /// </summary>
        readonly string dossier = Path.Combine(Path.GetTempPath(), "cartes-" + Guid.NewGuid().ToString("N"));

        public MicaTests()
        {
            Directory.CreateDirectory(dossier);
            // Set before MICA.Init runs, because every assertion below depends on the cards being
            // read from this folder.
            Environment.SetEnvironmentVariable("CARTES_TEST", dossier);
            // Cards are key=value lines: SERIE is the serial that the presence checks compare, and
            // PIN is the code that AssertionSigneeCPS is checked against.
            Carte("cps.txt", "SERIE=CPS001\nPIN=1234\nNOM=MARTIN\nPRENOM=Hélène\n");
            Carte("vitale.txt", "SERIE=VIT001\nNIR=1750599123456\nNOM=DURAND\n");
            MICA.Init();
        }

        public void Dispose()
        {
            // Terminer comes before the folder is deleted, so the card files still exist while
            // MICA shuts down.
            MICA.Terminer();
            Directory.Delete(dossier, true);
        }

        void Carte(string nom, string contenu) => File.WriteAllText(Path.Combine(dossier, nom), contenu);

        [Fact]
        public void PresenceCartes_DonneLEtatSelonLeNumeroDeSerie()
        {
            string serie = "";
            // serie goes in empty and comes back with the card's serial, and an empty serial
            // yields presente.
            MICA.ControlePresenceCarteCPS("CPS", ref serie, out Etat_Carte etat);
            Assert.Equal(Etat_Carte.presente, etat);
            Assert.Equal("CPS001", serie);

            // The same call again with serie now holding CPS001 reports identique.
            MICA.ControlePresenceCarteCPS("CPS", ref serie, out etat);
            Assert.Equal(Etat_Carte.identique, etat);

            // A non-empty serial that differs from the card's gives differente, and serie is
            // overwritten with the card's serial.
            serie = "AUTRE";
            MICA.ControlePresenceCarteVitale("Log_SV", ref serie, out etat);
            Assert.Equal(Etat_Carte.differente, etat);
            Assert.Equal("VIT001", serie);

            // Deleting the file plays the part of pulling the card out, so the next check reports
            // absente.
            File.Delete(Path.Combine(dossier, "vitale.txt"));
            MICA.ControlePresenceCarteVitale("Log_SV", ref serie, out etat);
            Assert.Equal(Etat_Carte.absente, etat);
        }

        [Fact]
        public void Attribut_Marshal_NomPuisValeurSur256OctetsChacun()
        {
            // Worked layout: the 17-byte name fills bytes 0–16 and byte 17 is zero; the value
            // starts at 256, so "80" fills 256–257 and byte 258 is zero, giving two 256-byte
            // fields and 512 bytes in all.
            byte[] octets = new T_Attribute("codeSpecialiteAMO", "80").marshal();
            Assert.Equal(512, octets.Length);
            Assert.Equal("codeSpecialiteAMO", Encoding.ASCII.GetString(octets, 0, 17));
            Assert.Equal(0, octets[17]);
            Assert.Equal("80", Encoding.ASCII.GetString(octets, 256, 2));
            Assert.Equal(0, octets[258]);
        }

        [Fact]
        public void AssertionCPS_GenereePuisRecuperee_PorteCarteEtAttributs_PuisReprendLaMemeEnCache()
        {
            string serie = "";
            var attributs = new List<T_Attribute> { new T_Attribute("identifiantFacturation", "12345678") };
            ushort rc = MICA.AssertionSigneeCPS("CPS", "1234", attributs, out string assertion, out ushort longueur, ref serie);
            Assert.Equal(0, rc);
            Assert.Equal("CPS001", serie);
            // The length is compared with the UTF-8 byte count, not the character count, and the
            // accented given name makes those two differ.
            Assert.Equal(Encoding.UTF8.GetByteCount(assertion), longueur);
            Assert.Contains("Hélène", assertion);
            // Attributes passed in show up as saml2:AttributeValue elements in the returned
            // assertion.
            Assert.Contains("<saml2:AttributeValue>12345678</saml2:AttributeValue>", assertion);

            // Second call with the serial: the cached assertion comes back without the PIN being checked again.
            rc = MICA.AssertionSigneeCPS("CPS", "0000", null, out string seconde, out longueur, ref serie);
            Assert.Equal(0, rc);
            Assert.Equal(assertion, seconde);
        }

        [Fact]
        public void AssertionCPS_ErreurDeCode_VideLeNumeroEtLeCache()
        {
            string serie = "";
            Assert.Equal(0, MICA.AssertionSigneeCPS("CPS", "1234", null, out string premiere, out ushort lg, ref serie));
            MICA.Terminer();

            // The cache is tried first and fails (middleware reset), then the wrong PIN is refused.
            ushort rc = MICA.AssertionSigneeCPS("CPS", "9999", null, out string assertion, out lg, ref serie);
            // A wrong PIN returns 0xA002 and also empties both serie and the assertion text.
            Assert.Equal(0xA002, rc);
            Assert.Equal("", serie);
            Assert.Equal("", assertion);
            // serie is already empty here, so no cached assertion applies, and an empty PIN
            // returns 0xA003.
            Assert.Equal(0xA003, MICA.AssertionSigneeCPS("CPS", "", null, out assertion, out lg, ref serie));

            File.Delete(Path.Combine(dossier, "cps.txt"));
            // Without the card file, even the right PIN gets 0xA000.
            Assert.Equal(0xA000, MICA.AssertionSigneeCPS("CPS", "1234", null, out assertion, out lg, ref serie));
        }

        [Fact]
        public void AssertionVitale_SigneeParLaCPS_EtRefuseeSansCarte()
        {
            string serie = "";
            // The Vitale assertion succeeds with null for both optional arguments, and it needs
            // the CPS card as well, whose serial becomes the Issuer.
            Assert.Equal(0, MICA.AssertionVitale("Log_SV", "CPS", null, null, out string assertion, out ushort lg, ref serie));
            Assert.Equal("VIT001", serie);
            Assert.Contains("<saml2:Issuer>CPS001</saml2:Issuer>", assertion);
            Assert.Contains("1750599123456", assertion);

            MICA.Terminer();
            File.Delete(Path.Combine(dossier, "vitale.txt"));
            serie = "";
            // After a reset and with the Vitale file removed, the call returns 0xA001.
            Assert.Equal(0xA001, MICA.AssertionVitale("Log_SV", "CPS", null, null, out assertion, out lg, ref serie));
        }

        [Fact]
        public void ListeLecteurs_LitLesNomsDesEnregistrements()
        {
            // Each line of lecteurs.txt is one reader name, and the trailing newline adds no empty
            // entry to the list.
            File.WriteAllText(Path.Combine(dossier, "lecteurs.txt"), "Lecteur CPS\nLog_SV\nTroisieme\n");
            Assert.Equal(new[] { "Lecteur CPS", "Log_SV", "Troisieme" }, MICA.ListeLecteurs());
        }
    }
}
