// Stand-in for the insurers' SOAP teleservices (ADR rights, ALD long-term illnesses, AAT sick-leave
// notices, DMT attending doctor, INSi national identifier). It is not the insurers' service: one HTTP
// server on this machine, one path per service (/adr, /ald, /aat, /dmt, /insi), answering from the
// request and the small data set of donnees/. Every request must carry the CPS assertion that the
// TLSi library puts in its WS-Security header; without it the answer is a SOAP fault.
// /licence stands in for the software maker's licence service: it refuses every request.
// Start: mono Teleservices.exe [http://127.0.0.1:8090/] [data folder]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using System.Xml.Serialization;
using WelnoVik.ServiceAATv2;
using ADR = WelnoVik.ServiceADR;
using ALD = WelnoVik.ServiceALD;
using DMT = WelnoVik.ServiceDMT;
using INSI = WelnoVik.ServiceINSI;

namespace Teleservices
{
    /// <summary>A SOAP fault: code (sent as the fault's subcode), reason, and a detail naming the error.</summary>
    class Faute : Exception
    {
        public readonly string Code;
        public Faute(string code, string raison) : base(raison) { Code = code; }
    }

    /// <summary>One insured person of donnees/assures.txt.</summary>
    class Assure
    {
        public string NIR, Cle, Rang, DateNaissance, NomFamille, NomUsuel, Prenom, Sexe, LieuNaissance,
            Regime, Caisse, Centre, Qualite, DebutDroits, FinDroits, CodeCouverture, CodeALD, AMC, DebutAMC, FinAMC;

        public Assure(string[] c)
        {
            NIR = c[0]; Cle = c[1]; Rang = c[2]; DateNaissance = c[3]; NomFamille = c[4]; NomUsuel = c[5]; Prenom = c[6];
            Sexe = c[7]; LieuNaissance = c[8]; Regime = c[9]; Caisse = c[10]; Centre = c[11]; Qualite = c[12];
            DebutDroits = c[13]; FinDroits = c[14]; CodeCouverture = c[15]; CodeALD = c[16]; AMC = c[17]; DebutAMC = c[18]; FinAMC = c[19];
        }
    }

    class Serveur
    {
        static readonly XNamespace Soap11 = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Wsse = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";
        static readonly XNamespace Saml = "urn:oasis:names:tc:SAML:2.0:assertion";
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static string dossier;
        static int dernierAvis, derniereDeclaration;
        /// <summary>Attending doctors declared through TeledeclarerMT since the start, by NIR.</summary>
        static readonly Dictionary<string, string[]> declarations = new Dictionary<string, string[]>();

        static void Main(string[] args)
        {
            string adresse = args.Length > 0 ? args[0] : "http://127.0.0.1:8090/";
            dossier = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "donnees");
            var ecoute = new HttpListener();
            ecoute.Prefixes.Add(adresse);
            ecoute.Start();
            Console.WriteLine("Téléservices à l'écoute sur " + adresse);
            while (true)
            {
                HttpListenerContext contexte = ecoute.GetContext();
                try { Traiter(contexte); }
                catch (Exception ex) { Console.Error.WriteLine(ex); contexte.Response.Abort(); }
            }
        }

        static void Traiter(HttpListenerContext contexte)
        {
            XDocument requete;
            using (var lecteur = new StreamReader(contexte.Request.InputStream, Encoding.UTF8))
                requete = XDocument.Load(lecteur);
            // The answer is in the request's SOAP version (the clients are configured for SOAP 1.2).
            XNamespace Soap = requete.Root.Name.Namespace;
            XElement entetes = requete.Root.Element(Soap + "Header");
            XElement corps = requete.Root.Element(Soap + "Body").Elements().First();
            XElement reponse;
            int statut = 200;
            try
            {
                if (contexte.Request.Url.AbsolutePath.Trim('/').ToLowerInvariant() == "licence")
                {
                    reponse = Licence(corps);
                    goto Repondre;
                }
                XElement cps = Assertion(entetes, "CPS");
                if (cps == null)
                    throw new Faute("ASSERTION", "Assertion CPS absente de l'en-tête de sécurité");
                if (Entete(entetes, "ContexteLPS") == null)
                    throw new Faute("CTXLPS", "Contexte LPS absent");
                switch (contexte.Request.Url.AbsolutePath.Trim('/').ToLowerInvariant())
                {
                    case "adr": reponse = Adr(entetes, Lire<ADR.Requete_SE_REQ_ADR>(corps)); break;
                    case "ald": reponse = Ald(entetes, Lire<ALD.listerRequest>(corps)); break;
                    case "aat": reponse = Aat(entetes, corps); break;
                    case "dmt": reponse = Dmt(entetes, corps, cps); break;
                    case "insi": reponse = Insi(entetes, corps); break;
                    default: throw new Faute("SERVICE", "Service inconnu : " + contexte.Request.Url.AbsolutePath);
                }
            }
            catch (Faute f)
            {
                statut = 500;
                var detail = new XElement("erreur", new XAttribute("code", f.Code), f.Message);
                reponse = Soap == Soap11
                    ? new XElement(Soap + "Fault",
                        new XElement("faultcode", new XAttribute(XNamespace.Xmlns + "err", "urn:teleservices:erreurs"), "err:" + f.Code),
                        new XElement("faultstring", f.Message), new XElement("detail", detail))
                    : new XElement(Soap + "Fault",
                        new XElement(Soap + "Code", new XElement(Soap + "Value", "s:Sender"),
                            new XElement(Soap + "Subcode", new XElement(Soap + "Value", new XAttribute(XNamespace.Xmlns + "err", "urn:teleservices:erreurs"), "err:" + f.Code))),
                        new XElement(Soap + "Reason", new XElement(Soap + "Text", new XAttribute(XNamespace.Xml + "lang", "fr"), f.Message)),
                        new XElement(Soap + "Detail", detail));
            }
            Repondre:
            var enveloppe = new XDocument(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Soap), new XElement(Soap + "Body", reponse)));
            byte[] octets = new UTF8Encoding(false).GetBytes(enveloppe.ToString(SaveOptions.DisableFormatting));
            contexte.Response.StatusCode = statut;
            // Each answer closes its connection: a client never sends its next request on one that this server has dropped.
            contexte.Response.KeepAlive = false;
            contexte.Response.ContentType = Soap == Soap11 ? "text/xml; charset=utf-8" : "application/soap+xml; charset=utf-8";
            contexte.Response.ContentLength64 = octets.Length;
            contexte.Response.OutputStream.Write(octets, 0, octets.Length);
            contexte.Response.Close();
        }

        // ---------- SOAP helpers ----------

        static XElement Assertion(XElement entetes, string typeCarte)
        {
            XElement securite = entetes?.Element(Wsse + "Security");
            return securite?.Elements(Saml + "Assertion").FirstOrDefault(a => AttributAssertion(a, "typeCarte") == typeCarte);
        }

        static string AttributAssertion(XElement assertion, string nom)
        {
            return assertion.Descendants(Saml + "Attribute").Where(a => (string)a.Attribute("Name") == nom)
                .Select(a => a.Element(Saml + "AttributeValue")?.Value).FirstOrDefault() ?? "";
        }

        /// <summary>A header by its local name (headers are written by WCF's DataContract serializer).</summary>
        static XElement Entete(XElement entetes, string nom)
        {
            return entetes?.Elements().FirstOrDefault(e => e.Name.LocalName == nom);
        }

        static string Valeur(XElement parent, params string[] chemin)
        {
            XElement e = parent;
            foreach (string nom in chemin)
                e = e?.Elements().FirstOrDefault(x => x.Name.LocalName == nom);
            return e?.Value ?? "";
        }

        static T Lire<T>(XElement corps)
        {
            var serialiseur = new XmlSerializer(typeof(T), new XmlRootAttribute(corps.Name.LocalName) { Namespace = corps.Name.NamespaceName });
            using (var lecteur = corps.CreateReader())
                return (T)serialiseur.Deserialize(lecteur);
        }

        /// <summary>The answer body: root unqualified, named as the client's body member.</summary>
        static XElement Ecrire<T>(string racine, T valeur)
        {
            var serialiseur = new XmlSerializer(typeof(T), new XmlRootAttribute(racine) { Namespace = "" });
            var doc = new XDocument();
            using (var ecrivain = doc.CreateWriter())
                serialiseur.Serialize(ecrivain, valeur);
            return doc.Root;
        }

        // ---------- data set ----------

        static IEnumerable<string[]> Lignes(string fichier)
        {
            return File.ReadAllLines(Path.Combine(dossier, fichier), Encoding.UTF8)
                .Where(l => l.Trim().Length > 0 && !l.StartsWith("#")).Select(l => l.Split(';'));
        }

        static List<Assure> Assures()
        {
            return Lignes("assures.txt").Select(c => new Assure(c)).ToList();
        }

        static DateTime Date(string texte)
        {
            return DateTime.ParseExact(texte, "yyyy-MM-dd", Inv);
        }

        static string Iso(string date)
        {
            DateTime d;
            if (DateTime.TryParseExact(date, new[] { "yyyy-MM-dd", "yyyyMMdd", "dd/MM/yyyy" }, Inv, DateTimeStyles.None, out d))
                return d.ToString("yyyy-MM-dd");
            throw new Faute("DATE", "Date invalide : " + date);
        }

        // ---------- licence service: always refuses ----------

        static XElement Licence(XElement corps)
        {
            XNamespace ns = corps.Name.Namespace;
            string demande = corps.Elements().FirstOrDefault()?.Value ?? "";
            return new XElement(ns + (corps.Name.LocalName + "Response"),
                new XElement(ns + (corps.Name.LocalName + "Result"), "NOK;Licence refusée pour " + demande.Replace(';', ' ').Trim() + ";"));
        }

        // ---------- ADR: rights ----------

        static XElement Adr(XElement entetes, ADR.Requete_SE_REQ_ADR requete)
        {
            var reponse = new ADR.Reponse_SE_INFO_ADR { DatedelaReponse = DateTime.Now, DatedeReference = requete.DatedeReference };
            ADR.BeneficiaireDeSoins_SE_REQ_ADR demande = requete.BeneficiaireDeSoins;
            if (demande?.Assure?.NIRassure?.Num == null || string.IsNullOrEmpty(demande.DatedeNaissance))
                throw new Faute("desir_530", "Requête incomplète : NIR de l'assuré et date de naissance obligatoires");
            string naissance = Iso(demande.DatedeNaissance);
            string rang = demande.SituationAdministrativeAMO?.RangdeNaissance ?? "1";
            Assure a = Assures().FirstOrDefault(x => x.NIR == demande.Assure.NIRassure.Num && x.DateNaissance == naissance && x.Rang == rang);
            if (a == null)
            {
                reponse.CompteRendu = new ADR.CompteRendu_SE_INFO_ADR { CodeduDiagnostic = "02", LibelleduDiagnostic = "Bénéficiaire inconnu" };
                return Ecrire("Reponse", reponse);
            }
            DateTime debut = Date(a.DebutDroits), fin = Date(a.FinDroits);
            bool ouverts = requete.DatedeReference.Date >= debut && requete.DatedeReference.Date <= fin;
            reponse.CompteRendu = ouverts
                ? new ADR.CompteRendu_SE_INFO_ADR { CodeduDiagnostic = "00", LibelleduDiagnostic = "Droits ouverts à la date de référence" }
                : new ADR.CompteRendu_SE_INFO_ADR { CodeduDiagnostic = "01", LibelleduDiagnostic = "Droits fermés à la date de référence" };
            var organisme = new ADR.OrganismeAMO_SE_INFO_ADR { CodeRegime = a.Regime, CodeCaisseGestionnaire = a.Caisse, CodeCentreGestionnaire = a.Centre, CodePresentationSupportAMO = "1" };
            var b = new ADR.BeneficiaireDeSoins_SE_INFO_ADR
            {
                NIRcertifie = new ADR.Matricule_SE_INFO_ADR { Num = a.NIR, Cle = a.Cle },
                NomdeFamille = a.NomFamille,
                NomUsuel = a.NomUsuel,
                Prenom = a.Prenom,
                DatedeNaissance = a.DateNaissance,
                SituationAdministrativeAMO = new ADR.SituationAdministrativeAMO_SE_INFO_ADR
                {
                    RangDeNaissance = a.Rang,
                    CodeQualite = a.Qualite,
                    CodeExistenceDeclarationdeMTt = MedecinDeclare(a.NIR) != null ? "1" : "0"
                },
                Assure = new ADR.Assure_SE_INFO_ADR
                {
                    NIRassure = new ADR.Matricule_SE_INFO_ADR { Num = a.NIR, Cle = a.Cle },
                    CodeGestionAMassure = "10",
                    OrganismeAMO = organisme
                },
                PeriodesDroitsAMO = new[] { new ADR.PeriodesDroitsAMO_SE_INFO_ADR { DatedeDebutdeDroitsAMO = debut, DatedeDebutdeDroitsAMOSpecified = true, DatedeFindeDroitsAMO = fin, DatedeFindeDroitsAMOSpecified = true } },
                PeriodesDeCodeCouverture = new[] { new ADR.PeriodesDeDroitsCouverture_SE_INFO_ADR { CodeSituation = a.CodeCouverture, CodeALD = a.CodeALD, DatedeDebutdeCouverture = debut, DatedeDebutdeCouvertureSpecified = true, DatedeFindeCouverture = fin, DatedeFindeCouvertureSpecified = true } },
                AccidentDeTravailParDefaut = organisme
            };
            if (a.AMC.Length > 0)
                b.OrganismeComplementaire = new ADR.OrganismeComplementaire_SE_INFO_ADR
                {
                    CodeModedeGestionComplementaire = "1",
                    ContratComplementaireEnGU = new ADR.ContratComplementaireEnGU_SE_INFO_ADR
                    {
                        IdentifiantdeOrganismeComplementaire = a.AMC,
                        PeriodesDeDroitsEnGU = new ADR.PeriodesDeDroitsEnGU_SE_INFO_ADR { DatedeDebutdesdroitsGU = Date(a.DebutAMC), DatedeDebutdesdroitsGUSpecified = true, DatedeFindesdroitsGU = Date(a.FinAMC), DatedeFindesdroitsGUSpecified = true }
                    }
                };
            reponse.BeneficiaireDeSoins = b;
            return Ecrire("Reponse", reponse);
        }

        // ---------- ALD: long-term illnesses ----------

        static XElement Ald(XElement entetes, ALD.listerRequest requete)
        {
            string nir = requete.request?.NIRBeneficiaire;
            if (string.IsNullOrEmpty(nir))
                throw new Faute("ALD_REQ", "NIR du bénéficiaire absent");
            var reponse = new ALD.SE_RepALD_SE_REPALD();
            if (!Assures().Any(a => a.NIR == nir))
            {
                reponse.CodeRetour = "02";
                reponse.LibelleRetour = "Bénéficiaire inconnu";
            }
            else
            {
                reponse.ALD = Lignes("ald.txt").Where(c => c[0] == nir)
                    .Select(c => new ALD.ALD_SE_REPALD { Libelle = c[1], CIM10 = c[2], DateFin = c[3], Etat = c[4] }).ToArray();
                reponse.CodeRetour = "00";
                reponse.LibelleRetour = reponse.ALD.Length + " ALD";
            }
            return Ecrire("listerResponse", new ALD.listerResponse { response = reponse });
        }

        // ---------- AAT: referential and sick-leave notices ----------

        static XElement Aat(XElement entetes, XElement corps)
        {
            List<string[]> referentiel = Lignes("aat.txt").ToList();
            switch (corps.Name.LocalName)
            {
                case "GetVersionsReferentielRequest":
                    string[] v = referentiel.First(c => c[0] == "VERSIONS");
                    return Ecrire("GetVersionsReferentielResponse", new GetVersionsReferentielResponse
                    { GetVersionReferentielReturn = new VersionsReferentiel { VersionMotifs = v[1], VersionDureesIndicatives = v[2] } });
                case "GetListeMotifsRequest":
                    List<string[]> motifs = referentiel.Where(c => c[0] == "MOTIF").ToList();
                    Func<string, MotifUnique[]> enfants = null;
                    enfants = parent => motifs.Where(c => c[5] == parent).Select(c => new MotifUnique
                    { Code = c[1], Libelle = c[2], Codification = c[3], NecessitePrecision = c[4] == "true", ListeSousMotifs = enfants(c[1]) }).ToArray();
                    return Ecrire("GetListeMotifsResponse", new GetListeMotifsResponse { GetListeMotifsReturn = enfants("") });
                case "GetDureesIndicativesRequest":
                    var durees = referentiel.Where(c => c[0] == "DUREE").GroupBy(c => c[1]).Select(m => new MotifDureesIndicatives
                    {
                        Identification = m.Key,
                        URL = m.First()[2],
                        Critere = m.GroupBy(c => c[3]).Select(groupe => new TypeCritere
                        {
                            Text = groupe.Key,
                            Critere = groupe.Select(c => new TypeCritere
                            {
                                Text = c[4],
                                Critere = new[] { new TypeCritere { Text = "", Critere = new[] { new TypeCritere { Text = c[5], DureeIndicative = new DureeIndicative { Duree = c[6], Unite = c[7] } } } } }
                            }).ToArray()
                        }).ToArray()
                    }).ToArray();
                    return Ecrire("GetDureesIndicativesResponse", new GetDureesIndicativesResponse { GetDureesIndicativesReturn = new ListeDureesIndicatives { MotifDureesIndicatives = durees } });
                case "CreerFluxAATv2Request":
                    AvisArretTravail_SE_AvisArretTravail avis = Lire<CreerFluxAATv2Request>(corps).AvisArretTravail;
                    Beneficiaire_SE_AvisArretTravail b = avis?.Beneficiaire;
                    if (b == null || string.IsNullOrEmpty(b.NIR) || b.ArretDeTravail == null)
                        throw new Faute("AAT_01", "Avis d'arrêt de travail incomplet : bénéficiaire, NIR et arrêt obligatoires");
                    if (b.ArretDeTravail.DateFin < b.ArretDeTravail.DateDeb)
                        throw new Faute("AAT_02", "La date de fin de l'arrêt précède sa date de début");
                    if (Entete(entetes, "ContexteBAM") == null)
                        throw new Faute("CTXBAM", "Contexte BAM absent");
                    dernierAvis++;
                    return Ecrire("CreerFluxAATv2Response", new CreerFluxAATv2Response
                    {
                        CreerFluxAATiReturn = new ReponseCreerFluxAAT
                        {
                            AvisArretTravail = new AvisDepose { Identification = string.Format("AAT{0:yyyyMMdd}{1:D6}", DateTime.Now, dernierAvis), DateDepot = DateTime.Now },
                            Beneficiaire = new BeneficiaireDepose { NomBeneficiaire = string.IsNullOrEmpty(b.NomUsage) ? b.NomFamille : b.NomUsage, PrenomBeneficiaire = b.Prenom }
                        }
                    });
                default:
                    throw new Faute("AAT_OP", "Opération inconnue : " + corps.Name.LocalName);
            }
        }

        // ---------- DMT: attending doctor ----------

        /// <summary>The doctor declared for a NIR: by TeledeclarerMT since the start, else in donnees/medecins.txt.</summary>
        static string[] MedecinDeclare(string nir)
        {
            string[] medecin;
            if (declarations.TryGetValue(nir, out medecin))
                return medecin;
            return Lignes("medecins.txt").FirstOrDefault(c => c[0] == nir);
        }

        static XElement Dmt(XElement entetes, XElement corps, XElement cps)
        {
            if (corps.Name.LocalName == "SI_REQMT")
            {
                DMT.SI_REQMT_SI_REQMT demande = Lire<DMT.SI_REQMT_SI_REQMT>(corps);
                string nir = demande.BENEFICIAIRE?.Nir?.Num ?? demande.BENEFICIAIRE?.NirOD?.Num;
                if (string.IsNullOrEmpty(nir))
                    throw new Faute("DMT_REQ", "NIR du bénéficiaire absent");
                var reponse = new DMT.SI_INFOMT_SI_INFOMT { Temps = DateTime.UtcNow, BENEFICIAIRE = new DMT.Beneficiaire_SI_INFOMT { DateNai = demande.BENEFICIAIRE.DateNai, RangNai = demande.BENEFICIAIRE.RangNai } };
                string[] m = Assures().Any(a => a.NIR == nir) ? MedecinDeclare(nir) : null;
                if (m == null)
                    reponse.MESSAGE = new DMT.Message_SI_INFOMT { Code = "01", Libelle = Assures().Any(a => a.NIR == nir) ? "Aucun médecin traitant déclaré" : "Bénéficiaire inconnu" };
                else
                {
                    reponse.MESSAGE = new DMT.Message_SI_INFOMT { Code = "00", Libelle = "Médecin traitant déclaré" };
                    reponse.BENEFICIAIRE.IMT = new DMT.MedecinTraitant_SI_INFOMT
                    {
                        NomUsage = m[1],
                        Prenom = m[2],
                        Identifiant = new[] { new DMT.IdentiteStringRef_SI_INFOMT { R = "RPPS", Value = m[3] }, new DMT.IdentiteStringRef_SI_INFOMT { R = "AM", Value = m[4] } },
                        Adresse = new DMT.Adresse_SI_INFOMT { numeroVoie = m[5], typeVoie = m[6], nomVoie = m[7], codePostal = m[8], commune = m[9] }
                    };
                }
                return Ecrire("SI_INFOMT", reponse);
            }
            DMT.type_teledeclarerMT declaration = Lire<DMT.type_teledeclarerMT>(corps);
            DMT.type_contratAMO contrat = declaration.donneesVitale?.contratAMO;
            string nirAssure = contrat?.matriculeAssure?.Value;
            DMT.type_porteur medecin = declaration.donneesCPS?.porteur;
            if (string.IsNullOrEmpty(nirAssure) || medecin == null)
                throw new Faute("DMT_01", "Déclaration incomplète : données Vitale et CPS obligatoires");
            Assure assure = Assures().FirstOrDefault(a => a.NIR == nirAssure);
            if (assure == null)
                throw new Faute("DMT_02", "Assuré inconnu : " + nirAssure);
            string nirBeneficiaire = declaration.donneesVitale.beneficiaire?.identite?.NIRcertifie?.Value ?? nirAssure;
            declarations[nirBeneficiaire] = new[] { nirBeneficiaire, medecin.nomPatronymique, medecin.prenomUsuel,
                AttributAssertion(cps, "IDNAT"), medecin.situationExercice?.situationFacturation?.identifiantFacturation?.Value ?? "", "", "", "", "", "" };
            derniereDeclaration++;
            return Ecrire("TeledeclarerMTResponse", new DMT.type_teledeclarerMTResponse
            {
                REPMTRAIT = new DMT.REPMTRAIT
                {
                    Nature = "REPMTRAIT",
                    Version = "01_00",
                    Identification = Guid.NewGuid().ToString(),
                    Temps = DateTime.UtcNow,
                    TempsSpecified = true,
                    DECLARATION = new DMT.Declaration
                    {
                        Numero = string.Format("MT{0:yyyyMMdd}{1:D6}", DateTime.Now, derniereDeclaration),
                        ORGANISME = new DMT.Organisme { GrandRegime = assure.Regime, Organisme1 = assure.Caisse, CodeCentre = assure.Centre, Nom = "CPAM " + assure.Caisse }
                    }
                }
            });
        }

        // ---------- INSi: national identifier ----------

        static XElement Insi(XElement entetes, XElement corps)
        {
            List<Assure> assures = Assures();
            Assure trouve;
            if (corps.Name.LocalName == "RECSANSVITALE")
            {
                INSI.TraitsDIdentite1 traits = Lire<INSI.TraitsDIdentite1>(corps);
                if (string.IsNullOrEmpty(traits.Prenom) || string.IsNullOrEmpty(traits.Sexe) || string.IsNullOrEmpty(traits.DateNaissance))
                    throw new Faute("INSI_01", "Traits d'identité incomplets : prénom, sexe et date de naissance obligatoires");
                string naissance = Iso(traits.DateNaissance);
                trouve = assures.FirstOrDefault(a => a.DateNaissance == naissance && a.Sexe == traits.Sexe
                    && string.Equals(a.Prenom, traits.Prenom.Split(' ')[0], StringComparison.OrdinalIgnoreCase)
                    && (traits.NomNaissance == null || string.Equals(a.NomFamille, traits.NomNaissance, StringComparison.OrdinalIgnoreCase))
                    && (traits.LieuNaissance == null || a.LieuNaissance == traits.LieuNaissance));
            }
            else if (corps.Name.LocalName == "INSVERIF")
            {
                INSI.IdentiteAVerifier identite = Lire<INSI.IdentiteAVerifier>(corps);
                if (identite.IdIndividu?.NumIdentifiant == null || identite.TIQ == null)
                    throw new Faute("INSI_03", "INS et traits d'identité obligatoires");
                Assure a = assures.FirstOrDefault(x => x.NIR == identite.IdIndividu.NumIdentifiant && x.Cle == identite.IdIndividu.Cle);
                bool concordants = a != null && string.Equals(a.NomFamille, identite.TIQ.NomNaissance, StringComparison.OrdinalIgnoreCase)
                    && string.Equals(a.Prenom, identite.TIQ.Prenom, StringComparison.OrdinalIgnoreCase)
                    && a.Sexe == identite.TIQ.Sexe && a.DateNaissance == Iso(identite.TIQ.DateNaissance);
                return Ecrire("Resultat", new INSI.Resultat
                {
                    CR = a == null ? new INSI.CompteRendu { CodeCR = "01", LibelleCR = "INS inconnu" }
                        : concordants ? new INSI.CompteRendu { CodeCR = "00", LibelleCR = "Identité vérifiée" }
                        : new INSI.CompteRendu { CodeCR = "02", LibelleCR = "Traits d'identité non concordants" }
                });
            }
            else
            {
                INSI.Beneficiaire b = Lire<INSI.Beneficiaire>(corps);
                if (b.MatriculeOD?.NumIdentifiant == null || string.IsNullOrEmpty(b.DateNaissance))
                    throw new Faute("INSI_02", "Matricule et date de naissance obligatoires");
                string naissance = Iso(b.DateNaissance);
                string nir = b.MatriculeIndividu?.NumIdentifiant ?? b.MatriculeOD.NumIdentifiant;
                trouve = assures.FirstOrDefault(a => a.NIR == nir && a.DateNaissance == naissance);
            }
            var resultat = new INSI.Resultat();
            if (trouve == null)
                resultat.CR = new INSI.CompteRendu { CodeCR = "01", LibelleCR = "Aucune identité trouvée" };
            else
            {
                resultat.CR = new INSI.CompteRendu { CodeCR = "00", LibelleCR = "OK" };
                resultat.INDIVIDU = new INSI.Individu
                {
                    INSACTIF = new INSI.INSActif { IdIndividu = new INSI.Matricule { NumIdentifiant = trouve.NIR, Cle = trouve.Cle }, OID = "1.2.250.1.213.1.4.8" },
                    TIQ = new INSI.TraitsDIdentite { NomNaissance = trouve.NomFamille, Prenom = trouve.Prenom, ListePrenom = trouve.Prenom, Sexe = trouve.Sexe, DateNaissance = trouve.DateNaissance, LieuNaissance = trouve.LieuNaissance }
                };
            }
            return Ecrire("Resultat", resultat);
        }
    }
}
