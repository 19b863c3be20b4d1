/*
 * Runs AnnuaireMSSante directory searches and GetRapport certificate lookups against a local LDAP
 * server. The server is started once per test class by the Annuaire fixture. The assertions pin
 * down each method's output format: newline-led semicolon lines for Recherche and GetCategories,
 * labelled lines joined by Environment.NewLine for SearchUserLDAP, and a certificate or null for
 * GetCESIorAMX_Certificate.
 */
using System;
using System.Diagnostics;
using System.IO;
using WelnoVik;
using Xunit;

namespace WelnoVik.Tests
{
    /// <summary>Starts the directory stand-in (stubs/ldap/start: slapd on 127.0.0.1:389, /etc/hosts names).</summary>
    public class Annuaire
    {
        public Annuaire()
        {
            string dossier = AppDomain.CurrentDomain.BaseDirectory;
            // Climbs parent folders from the build output until it reaches the one that holds the
            // start script.
            while (!File.Exists(Path.Combine(dossier, "stubs", "ldap", "start")))
                dossier = Path.GetDirectoryName(dossier);
            // UseShellExecute is false so bash runs the script directly, and WaitForExit keeps the
            // fixture from finishing before the script does.
            using (Process demarrage = Process.Start(new ProcessStartInfo("bash", Path.Combine(dossier, "stubs", "ldap", "start")) { UseShellExecute = false }))
                demarrage.WaitForExit();
        }
    }

    /// <summary>
    /// xUnit builds a single Annuaire before the first test of this class and shares it across all
    /// of them.
    /// </summary>
    public class AnnuaireTests : IClassFixture<Annuaire>
    {
        [Fact]
        public void Recherche_UneLigneParPersonne_ParPrefixeDeNom()
        {
            string lignes = new AnnuaireMSSante().Recherche("annuaire", "Medecin", "Generaliste", "DU", "");

            // Each result line starts with a newline, so splitting with RemoveEmptyEntries counts
            // people; two entries match the "DU" prefix.
            Assert.Equal(2, lignes.Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries).Length);
            // Fields are title;full name;mail;address, and a $ separates the street from the city.
            Assert.Contains("\nDocteur;Marie DUPONT;marie.dupont@medecin.mssante.fr;3 rue Haute$75011 PARIS;", lignes);
            Assert.Contains("\nDocteur;Paul DURAND;paul.durand@medecin.mssante.fr;8 avenue Foch$69006 LYON;", lignes);
            // A search with no match returns an empty string, not a lone newline.
            Assert.Equal("", new AnnuaireMSSante().Recherche("partenaire", "Medecin", "Generaliste", "ZZZ", ""));
        }

        [Fact]
        public void SearchUserLDAP_LesApprentisDuNomSeulement()
        {
            string fiches = new AnnuaireMSSante().SearchUserLDAP("MARTY");

            Assert.Contains("Nom : MARTY" + Environment.NewLine + "Prénom : Blanche" + Environment.NewLine + "Username : blanche.marty", fiches);
            Assert.Contains("OU : structure", fiches);
            Assert.Contains("Mail : blanche.marty@sagefemme.mssante.fr", fiches);
            // A surname that Recherche does find still yields an empty string here.
            Assert.Equal("", new AnnuaireMSSante().SearchUserLDAP("DUPONT"));
        }

        [Fact]
        public void GetCategories_ListeLesCategoriesDeLaStructure()
        {
            string categories = new AnnuaireMSSante().GetCategories("annuaire", "Medecin");

            // Categories come back as distinguished names with ; in place of commas, each on its
            // own newline-led line.
            Assert.Contains("\nou=Generaliste;ou=Medecin;ou=personnelle;ou=bal;o=mssante;c=fr", categories);
            Assert.Contains("\nou=Cardiologue;ou=Medecin;ou=personnelle;ou=bal;o=mssante;c=fr", categories);
            Assert.DoesNotContain("Officine", categories);
        }

        [Fact]
        public void Certificat_DuDestinataireConnu_NullPourUnInconnu()
        {
            var rapport = new GetRapport();

            Assert.Contains("CN=amo_pj.vn@debug.rss.fr", rapport.GetCESIorAMX_Certificate("amo_pj.vn@debug.rss.fr").Subject);
            // An unknown address gives null rather than throwing.
            Assert.Null(rapport.GetCESIorAMX_Certificate("inconnu@test.rss.fr"));
        }
    }
}
