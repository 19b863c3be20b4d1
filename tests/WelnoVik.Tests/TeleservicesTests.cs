/*
 * xUnit tests that call the GetADR, GetALD, GetAAT, GetDMT and GetINSI entry points against a
 * local teleservices server on port 8090. ServeurTeleservices makes sure that server is running
 * and is shared through the "Teleservices" collection, so it starts at most once for all tests in
 * that collection. Each test builds a request and calls a static method with the path of
 * reponse.xml inside the Cartes folder. It then checks both the semicolon-separated string
 * returned and the text the call wrote to that file. A test instance owns its Cartes and disposes
 * it when the test ends.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Net.Sockets;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using System.Xml;
using WelnoVik;
using Xunit;
using AAT = WelnoVik.ServiceAATv2;
using ADR = WelnoVik.ServiceADR;
using ALD = WelnoVik.ServiceALD;
using DMT = WelnoVik.ServiceDMT;
using INSI = WelnoVik.ServiceINSI;

namespace WelnoVik.Tests
{
    /// <summary>Starts the teleservices stand-in (stubs/Teleservices) on 127.0.0.1:8090 unless one already listens there.</summary>
    public class ServeurTeleservices : IDisposable
    {
        /// <summary>
        /// Stays null when a listener was already found, so Dispose then leaves that foreign
        /// process alone.
        /// </summary>
        readonly Process serveur;

        /// <summary>
        /// If the port already accepts connections, an existing server is reused. Otherwise mono
        /// runs Teleservices.exe from the test output directory. The constructor then polls up to
        /// 100 times at 100 ms, about 10 seconds, and returns even if nothing ever listens.
        /// </summary>
        public ServeurTeleservices()
        {
            if (Ecoute())
                return;
            serveur = Process.Start(new ProcessStartInfo("mono", "Teleservices.exe http://127.0.0.1:8090/")
            { UseShellExecute = false, WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory });
            for (int i = 0; i < 100 && !Ecoute(); i++)
                Thread.Sleep(100);
        }

        /// <summary>
        /// A completed TCP connect, closed at once, means something listens. Only SocketException,
        /// such as a refused connection, maps to false; other exceptions propagate.
        /// </summary>
        static bool Ecoute()
        {
            try { using (new TcpClient("127.0.0.1", 8090)) return true; }
            catch (SocketException) { return false; }
        }

        /// <summary>
        /// Kills only the process this fixture launched, and only while it is still running.
        /// </summary>
        public void Dispose()
        {
            if (serveur != null && !serveur.HasExited)
                serveur.Kill();
        }
    }

    /// <summary>
    /// The collection fixture makes xUnit build one ServeurTeleservices before the first test of
    /// the collection and dispose it after the last.
    /// </summary>
    [CollectionDefinition("Teleservices")]
    public class TeleservicesCollection : ICollectionFixture<ServeurTeleservices> { }

    [Collection("Teleservices")]
    public class TeleservicesTests : IDisposable
    {
        /// <summary>
        /// A new test class instance, and so a new Cartes, is created for every test.
        /// </summary>
        readonly Cartes cartes = new Cartes();
        readonly string reponse;

        public TeleservicesTests()
        {
            // The calls under test write their outcome to this file, and Reponse reads it back.
            reponse = Path.Combine(cartes.Dossier, "reponse.xml");
        }

        public void Dispose() => cartes.Dispose();

        /// <summary>
        /// Read after each call, because every call overwrites the file. It throws if the call
        /// wrote no file.
        /// </summary>
        string Reponse() => File.ReadAllText(reponse);

        /// <summary>
        /// Uses a fixed reference date and birth rank 1. A null nir leaves NIRassure null, which
        /// the desir_530 test relies on.
        /// </summary>
        static ADR.Requete_SE_REQ_ADR DemandeAdr(string nir, string naissance) => new ADR.Requete_SE_REQ_ADR
        {
            DatedeReference = new DateTime(2026, 12, 15),
            BeneficiaireDeSoins = new ADR.BeneficiaireDeSoins_SE_REQ_ADR
            {
                DatedeNaissance = naissance,
                SituationAdministrativeAMO = new ADR.SituationAdministrativeAMO_SE_REQ_ADR { RangdeNaissance = "1" },
                Assure = new ADR.Assure_SE_REQ_ADR { NIRassure = nir == null ? null : new ADR.Matricule_SE_REQ_ADR { Num = nir } }
            }
        };

        [Fact]
        public void Adr_DroitsDeLAssure()
        {
            // A success returns plain "OK", with no trailing separator. The beneficiary XML lands
            // in the file.
            Assert.Equal("OK", GetADR.demandefluxadr("E", new ADR.ContexteBAM(), DemandeAdr("1850575123456", "1985-05-15"), reponse, false, "", "guid", "12345678;80"));
            Assert.Contains("<NomdeFamille>DUPONT</NomdeFamille>", Reponse());
            Assert.Contains("<CodeduDiagnostic>00</CodeduDiagnostic>", Reponse());
        }

        [Fact]
        public void Adr_FauteDesir530_RendLeDetail()
        {
            // Without a NIR the service faults. The return carries "NOK;", the fault code and its
            // reason, while the file starts with the code.
            string retour = GetADR.demandefluxadr("E", new ADR.ContexteBAM(), DemandeAdr(null, "1985-05-15"), reponse, false, "", "guid", "12345678;80");

            Assert.StartsWith("NOK;desir_530;Requête incomplète", retour);
            Assert.StartsWith("desir_530;", Reponse());
        }

        [Fact]
        public void Adr_CodePorteurFaux_RendLErreurDAssertion()
        {
            // The variable is process-wide. With the fifth argument true, the call reports an
            // ASSERTION error whose text names the wrong code.
            Environment.SetEnvironmentVariable("CODE_PORTEUR_CPS", "0000");

            string retour = GetADR.demandefluxadr("E", new ADR.ContexteBAM(), DemandeAdr("1850575123456", "1985-05-15"), reponse, true, "", "guid", "12345678;80");

            Assert.StartsWith("NOK;ASSERTION;", retour);
            Assert.Contains("code porteur CPS faux", retour);
        }

        [Fact]
        public void Ald_ListeLesAffectionsDeLaPersonne()
        {
            var demande = new ALD.SE_ReqALD_SE_REQALD { NIRBeneficiaire = "2920269456789", DateNaissance = "1992-02-12", RangNaissance = "1" };

            // ALD success ends with a separator, "OK;", unlike ADR.
            Assert.Equal("OK;", GetALD.demandeALDi("E", new ALD.ContexteBAM(), demande, reponse, false, "VIT001", "guid"));

            Assert.Contains("<CIM10>E10</CIM10>", Reponse());
            Assert.Contains("<CIM10>J45</CIM10>", Reponse());
        }

        [Fact]
        public void Aat_ReferentielMotifsEtDurees()
        {
            // The referentiel call returns versions each followed by ';'. The motifs and durees
            // calls return counts: 3 motifs and 2 durations. The file checks after each call see
            // only that call's output.
            Assert.Equal("2026.2;2026.1;", GetAAT.demandereferentiel("E", reponse, false, "guid"));
            Assert.Equal(3, GetAAT.demandermotifs("E", reponse, false, "guid"));
            Assert.Contains("Lombalgie commune", Reponse());
            Assert.Equal(2, GetAAT.demanderdurees("E", reponse, false, "guid"));
            Assert.Contains("<Duree>15</Duree>", Reponse());
        }

        [Fact]
        public void Aat_SansCarteCps_LeDitSansAppeler()
        {
            // Removing cps.txt makes each call report the missing card; the asserts check the
            // result.
            cartes.Retirer("cps.txt");

            Assert.Equal("NOK;La carte CPS est absente !;;", GetAAT.demandereferentiel("E", reponse, false, "guid"));
            Assert.Equal(0, GetAAT.demandermotifs("E", reponse, false, "guid"));
            Assert.Equal("La carte CPS est absente !", Reponse());
            // The notice call reports a broader message naming either card, in the second field of
            // its result.
            Assert.Equal("NOK;;La carte CPS ou la carte Vitale est absente !;",
                GetAAT.demandefluxaat("E", new AAT.ContexteBAM { Nature = "CTXBAM" }, Avis(DateTime.Today, DateTime.Today), reponse, false, "", "guid"));
        }

        /// <summary>
        /// Only the dates vary, so the same beneficiary can be sent with valid or reversed periods.
        /// </summary>
        static AAT.AvisArretTravail_SE_AvisArretTravail Avis(DateTime debut, DateTime fin) => new AAT.AvisArretTravail_SE_AvisArretTravail
        {
            Identification = "AAT-LPS",
            Beneficiaire = new AAT.Beneficiaire_SE_AvisArretTravail
            {
                NIR = "1850575123456", NomFamille = "DUPONT", Prenom = "Jean",
                ArretDeTravail = new AAT.ArretDeTravail_SE_AvisArretTravail { Nature = "TC", DateDeb = debut, DateFin = fin }
            }
        };

        [Fact]
        public void Aat_EnvoiDeLAvis_NumeroEtBeneficiaire_OuLaFauteDuService()
        {
            // The success string is OK; notice number; family name; first name; send date in the
            // current culture's short format.
            string retour = GetAAT.demandefluxaat("E", new AAT.ContexteBAM { Nature = "CTXBAM" }, Avis(DateTime.Today, DateTime.Today.AddDays(3)), reponse, false, "", "guid");

            string[] champs = retour.Split(';');
            Assert.Equal("OK", champs[0]);
            Assert.StartsWith("AAT", champs[1]);
            Assert.Equal("DUPONT", champs[2]);
            Assert.Equal("Jean", champs[3]);
            Assert.Equal(DateTime.Now.ToShortDateString(), champs[4]);

            // An end date three days before the start yields the AAT_02 fault, followed by two
            // empty fields.
            retour = GetAAT.demandefluxaat("E", new AAT.ContexteBAM { Nature = "CTXBAM" }, Avis(DateTime.Today, DateTime.Today.AddDays(-3)), reponse, false, "", "guid");
            Assert.Equal("NOK;AAT_02;La date de fin de l'arrêt précède sa date de début;;", retour);
        }

        static DMT.SI_REQMT_SI_REQMT LectureMt(string nir) => new DMT.SI_REQMT_SI_REQMT
        {
            BENEFICIAIRE = new DMT.Beneficiaire_SI_REQMT { Nir = new DMT.Matricule_SI_REQMT { Num = nir }, DateNai = "1985-05-15", RangNai = "1" }
        };

        [Fact]
        public void Dmt_LireMT_RendLeMedecinDeclare()
        {
            // Success here is plain "OK", and the declared doctor's XML goes to the file.
            Assert.Equal("OK", GetDMT.demandeliremt("E", new DMT.ContexteBAM(), LectureMt("1850575123456"), reponse, false, "", "guid", true));
            Assert.Contains("<NomUsage>LEGRAND</NomUsage>", Reponse());
        }

        [Fact]
        public void Dmt_Declaration()
        {
            // The declaration carries only the insured NIR with key 44 and the practitioner's
            // name.
            var declaration = new DMT.type_teledeclarerMT
            {
                donneesVitale = new DMT.type_donnees_vitale { contratAMO = new DMT.type_contratAMO { matriculeAssure = new DMT.type_NIR_cle_required { Value = "2920269456789", cle = "44" } } },
                donneesCPS = new DMT.type_donnees_CPS { porteur = new DMT.type_porteur { nomPatronymique = "NOUVEAU", prenomUsuel = "Marc" } }
            };

            Assert.Equal("OK", GetDMT.demandefluxdmt("E", new DMT.ContexteBAM(), declaration, reponse, false, "VIT001", "guid"));
            Assert.Contains("<Organisme>691</Organisme>", Reponse());
            // The assigned number is only checked to begin with MT.
            Assert.Contains("<Numero>MT", Reponse());        }

        [Fact]
        public void Insi_ParTraitsEtParCarte()
        {
            // The first argument true sends the traits string: name, first name, birth date, sex,
            // place code. The reply is OK; NIR; key; OID.
            Assert.Equal("OK;1850575123456;73;1.2.250.1.213.1.4.8;",
                GetINSI.demandefluxINS(true, "E", new INSI.ContexteBAM(), reponse, false, "", "guid", "DUPONT;Jean;1985-05-15;M;75056", "12345678;80"));
            Assert.Equal("OK;2920269456789;44;1.2.250.1.213.1.4.8;",
                GetINSI.demandefluxINS(false, "E", new INSI.ContexteBAM(), reponse, false, "VIT001", "guid", "MARTIN;1992-02-12;1;2920269456789;;", "12345678;80"));
            // This NIR differs from the previous one only in its last digit, and the service
            // answers code 01 with no identity.
            Assert.Equal("OK;01;Aucune identité trouvée;",
                GetINSI.demandefluxINS(false, "E", new INSI.ContexteBAM(), reponse, false, "VIT001", "guid", "MARTIN;1992-02-12;1;2920269456780;;", "12345678;80"));
        }

        [Fact]
        public void GetMessageFault_EcritCodeRaisonEtDetail()
        {
            // GetMessageFault writes the fault code name, the reason text and each detail element
            // as "name: content".
            string texte = GetAAT.GetMessageFault(Faute("<code>M12</code>"));

            Assert.Contains("CODE NAME        : Sender", texte);
            Assert.Contains("Motif refusé", texte);
            Assert.Contains("code: M12", texte);

            // Two detail elements sharing a name are merged on one line, with their contents
            // joined by " | ".
            texte = GetAAT.GetMessageFault(Faute("<type_erreur><code>M12</code></type_erreur> <type_erreur><code>M13</code></type_erreur>"));
            Assert.Contains("type_erreur: <code>M12</code> | <code>M13</code>", texte);
        }

        /// <summary>
        /// Parses a SOAP 1.2 envelope with code Sender and a French reason, inserting detail
        /// verbatim. 65536 bounds header size and the fault buffer.
        /// </summary>
        static FaultException Faute(string detail) => new FaultException(MessageFault.CreateFault(Message.CreateMessage(XmlReader.Create(new StringReader(
            "<s:Envelope xmlns:s='http://www.w3.org/2003/05/soap-envelope'><s:Body><s:Fault><s:Code><s:Value>s:Sender</s:Value></s:Code>" +
            "<s:Reason><s:Text xml:lang='fr'>Motif refusé</s:Text></s:Reason><s:Detail>" + detail + "</s:Detail></s:Fault></s:Body></s:Envelope>")),
            65536, MessageVersion.Soap12WSAddressing10), 65536));
    }
}
