/*
 * Looks up and checks INS identities through the CIR service client, signing requests with cards
 * read by the assertion library. demandefluxINS and verifierINS share one path. They build a
 * ContexteLPS and message id, point AssertionFactory at the "Log_SV" reader, build a factory from
 * the first CPS card (plus the first Vitale card when used) and attach an
 * AssertionMessageInspector. They then call the service, serialise the Resultat to fichierreponse
 * and return a ";"-separated status. verifcps and verifvitale instead ask MICA directly, each
 * inside its own Init and Terminer pair. MessageInspectorForAMC is a separate endpoint behaviour
 * that strips the headers from outgoing messages and keeps text copies of both request and reply.
 */
using WelnoVik.ServiceINSI;
using System;
using System.Collections.Generic;

using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using TLSi_AssertionLibrary;
using System.Linq;
using System.Runtime.InteropServices;
using System.Globalization;

namespace WelnoVik
{
	public class GetINSI
	{
        private static string pkcs11LibraryPath = @"cps3_pkcs11_w32.dll";

		/// <summary>
		/// Same context as GetDMT builds, except that no Nature is set.
		/// </summary>
		private static ContexteLPS createContexteLPS(string Emetteur, string IDAM, string Version, string guidinstallation)
		{
			var ctxlps = new ContexteLPS();

			ctxlps.Emetteur = Emetteur;
			var moment = DateTime.UtcNow;
			// Keeps only whole milliseconds, since the pattern has no finer field.
			moment = DateTime.ParseExact(moment.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", CultureInfo.InvariantCulture);
			ctxlps.Temps = moment.ToUniversalTime();
			ctxlps.Id = System.Guid.NewGuid().ToString();
			ctxlps.Version = "01_00";

			ctxlps.LPS = new LOGICIEL();
			ctxlps.LPS.IDAM = new IdentiteStringRef();
			ctxlps.LPS.IDAM.R = "4";
			ctxlps.LPS.IDAM.Value = IDAM;
			ctxlps.LPS.Version = Version;
			ctxlps.LPS.Nom = "SHAMAN";
			ctxlps.LPS.Instance = guidinstallation;

			return ctxlps;
		}

		private static AttributedURIType createMessageID()
		{
			var messageid = new AttributedURIType();
			messageid.Value = "uuid:" + System.Guid.NewGuid().ToString();

			return messageid;
		}

		/// <summary>
		/// Same text layout as GetDMT.GetMessageFault, but each detail node is read with
		/// ReadElementString and stored with Add.
		/// </summary>
		public static string GetMessageFault(FaultException faultException)
		{
			string responseException = null;
			System.ServiceModel.Channels.MessageFault msgFault = faultException.CreateMessageFault();
			string exceptionMsg = "EXCEPTION MESSAGE:" + "\r\n" + faultException.Message + "\r\n";

			string strECodeNamespace = "CODE NAMESPACE   : " + faultException.Code.Namespace;
			string strECodeName = "CODE NAME        : " + faultException.Code.Name;

			StringBuilder sb = new StringBuilder();

			try
			{
				XmlSerializer xmlSer = new XmlSerializer(typeof(ServiceAAT.type_erreur));
				using (StringWriter sw = new StringWriter(sb))
				{
					xmlSer.Serialize(sw, faultException);
				}
			}
			catch
			{
				sb.Append(faultException.ToString());
			}


			Dictionary<string, string> details = new Dictionary<string, string>();

			if (msgFault.HasDetail)
			{
				using (System.Xml.XmlDictionaryReader reader = msgFault.GetReaderAtDetailContents())
				{
					while (!reader.EOF)
					{
						// Each node other than an end tag is read as a text-only element. A detail
						// child with nested elements makes ReadElementString throw XmlException,
						// and a repeated name makes Add throw ArgumentException; neither is caught
						// here.
						if (reader.NodeType != XmlNodeType.EndElement)
						{
							string localName = reader.LocalName;
							string value = reader.ReadElementString();
							details.Add(localName, value);
						}
						else
						{
							// Consumes a closing tag so the loop keeps moving toward EOF.
							reader.ReadEndElement();
						}
					}
				}
			}

			responseException = strECodeNamespace + "\r\n" + strECodeName + "\r\n" + exceptionMsg + "\r\n";
			foreach (KeyValuePair<string, string> detail in details)
			{
				responseException += detail.Key + ": " + detail.Value + "\r\n";
			}
			responseException += sb.ToString();

			return responseException;
		}

		/// <summary>
		/// Asks MICA about the card in the "CPS" reader. numseriecps goes in by ref, so the
		/// returned "number;state;" carries what MICA wrote back, not necessarily the caller's
		/// value.
		/// </summary>
		public static string verifcps(string numseriecps)
        {
            Assembly_MICA.MICA.Init();
            Assembly_MICA.Etat_Carte etatLect;

            Assembly_MICA.MICA.ControlePresenceCarteCPS("CPS", ref numseriecps, out etatLect);

            Assembly_MICA.MICA.Terminer();

			return numseriecps + ";" + etatLect+";";
		}

		/// <summary>
		/// Same as verifcps, but for the Vitale card in the "Log_SV" reader.
		/// </summary>
		public static string verifvitale(string numserie)
        {
            Assembly_MICA.MICA.Init();
            Assembly_MICA.Etat_Carte etatLect;

			Assembly_MICA.MICA.ControlePresenceCarteVitale("Log_SV", ref numserie, out etatLect);

            Assembly_MICA.MICA.Terminer();

            return numserie + ";" + etatLect+";";		
		}

        /// <summary>
        /// Searches for an INS and writes the Resultat to fichierreponse. bulktraitpatient is split
        /// on ';'. Without a Vitale card it holds
        /// NomNaissance;Prenom;DateNaissance;Sexe;LieuNaissance. With one it holds
        /// NomNaissance;DateNaissance;RangNaissance;MatriculeOD, an unread field, then
        /// MatriculeIndividu. The split and factory setup run outside the try blocks, so too few
        /// fields or a factory error throw to the caller.
        /// </summary>
        public static string demandefluxINS(bool PasDeCarteVitale, string emetteur, ContexteBAM ctxbam, string fichierreponse, bool RazCodePorteurCPS, string NumSerieVitaleInitialeBrute, string guidinstallation, string bulktraitpatient, string adrinfo)
		{
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			ContexteLPS ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER_2", "3.30", guidinstallation);

			AttributedURIType messageid = createMessageID();
            // A one-slot array whose entry stays null is passed as the assertion argument of each
            // call.
            AssertionType[] asser = new AssertionType[1];
            CIRServiceClient cir = new CIRServiceClient();

            Assembly_MICA.MICA.Init();


            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss= new[] { "Log_SV" };
            TLSi_AssertionLibrary.AssertionFactory factory;
            var CPSList = TLSi_AssertionLibrary.AssertionFactory.CpsList;

            if (!PasDeCarteVitale) {
                var VitaleList = TLSi_AssertionLibrary.AssertionFactory.VitaleList;

                factory = new TLSi_AssertionLibrary.AssertionFactory(
                    CPSList[0],
                    VitaleList[0],
                    RazCodePorteurCPS,
                    adrinfo
                );
                factory.avecSignatureVitale = true;
            }
            else {
                factory = new TLSi_AssertionLibrary.AssertionFactory(
                    CPSList[0],
                    null,
                    RazCodePorteurCPS,
                    adrinfo
                );
                factory.avecSignatureVitale = false;
            }


            AssertionMessageInspector inspector = new AssertionMessageInspector(factory);
			cir.Endpoint.Behaviors.Add(inspector);

            Resultat fluxinsversantretourne = null;

            if (PasDeCarteVitale)
            {
                var insversantdemandee = new rechercherInsAvecTraitsIdentite();
                insversantdemandee.ContexteLPS = ctxlps;
                insversantdemandee.ContexteBAM = ctxbam;
                TraitsDIdentite1 trait = new TraitsDIdentite1();

                var tabtempo = bulktraitpatient.Split(';').ToList();
                // An empty name leaves NomNaissance unset rather than empty; LieuNaissance below
                // works the same way.
                if (tabtempo[0].Length > 0) {
                    trait.NomNaissance = tabtempo[0];
                }

                trait.Prenom = tabtempo[1];
                trait.DateNaissance = tabtempo[2];
                trait.Sexe = tabtempo[3];
                if (tabtempo[4].Length > 0) {
                    trait.LieuNaissance = tabtempo[4];
                }

                insversantdemandee.RECSANSVITALE =trait;

                try {
                    fluxinsversantretourne = cir.rechercherInsAvecTraitsIdentite(asser, ctxlps, messageid, ctxbam, trait);
                    XmlSerializer xfluxinsversantretourne = new XmlSerializer(typeof(ServiceINSI.Resultat));
                    FileStream ffluxinsversantretourne = new FileStream(fichierreponse, FileMode.Create);
                    xfluxinsversantretourne.Serialize(ffluxinsversantretourne, fluxinsversantretourne);
                    ffluxinsversantretourne.Dispose();

                    // Example: with no individual, CodeCR "C" and LibelleCR "L" give "OK;C;L;". A
                    // found individual gives "L;NumIdentifiant;Cle;OID;" with no OK prefix.
                    if (fluxinsversantretourne.INDIVIDU == null) {
                        return "OK;" + fluxinsversantretourne.CR.CodeCR + ";" + fluxinsversantretourne.CR.LibelleCR + ";";
                    }
                    else {
                        return
                            fluxinsversantretourne.CR.LibelleCR + ";" + fluxinsversantretourne.INDIVIDU.INSACTIF.IdIndividu.NumIdentifiant + ";" +
                            fluxinsversantretourne.INDIVIDU.INSACTIF.IdIndividu.Cle + ";" + fluxinsversantretourne.INDIVIDU.INSACTIF.OID + ";";

                    }
                }
                catch (AssertionException ex)
                {
                    return @"NOK;ASSERTION;" + ex.erreur + ";;"; 
                } catch (Exception ex)
                {
                    // Unlike the other results, this one has no trailing ';'.
                    return @"NOK;EXCEPTION;"+ex.Message;
                }


            }
            else
            {
                var insversantdemandee = new rechercherInsAvecCarteVitale();
                insversantdemandee.ContexteLPS = ctxlps;
                insversantdemandee.ContexteBAM = ctxbam;
                Beneficiaire beneficiaire = new Beneficiaire();

                // Index 4 is never read, but index 5 must exist, so the string needs at least six
                // fields. Example: "N;D;1;M;;I" sets MatriculeIndividu to "I"; "N;D;1;M;;" leaves
                // it unset.
                var tabtempo = bulktraitpatient.Split(';').ToList();

                if (tabtempo[0].Length > 0) {
                    beneficiaire.NomNaissance = tabtempo[0];
                }
                beneficiaire.DateNaissance = tabtempo[1];
                beneficiaire.RangNaissance= tabtempo[2];
                beneficiaire.MatriculeOD = new Matricule();
                beneficiaire.MatriculeOD.NumIdentifiant = tabtempo[3];
                if (tabtempo[5].Length > 0)
                {
                    beneficiaire.MatriculeIndividu=new Matricule();
                    beneficiaire.MatriculeIndividu.NumIdentifiant = tabtempo[5];
                }

                insversantdemandee.RECVITALE = beneficiaire;
              

                try {
                    fluxinsversantretourne = cir.rechercherInsAvecCarteVitale(asser, ctxlps, messageid, ctxbam, beneficiaire);
                    XmlSerializer xfluxinsversantretourne = new XmlSerializer(typeof(ServiceINSI.Resultat));
                    FileStream ffluxinsversantretourne = new FileStream(fichierreponse, FileMode.Create);
                    xfluxinsversantretourne.Serialize(ffluxinsversantretourne, fluxinsversantretourne);
                    ffluxinsversantretourne.Dispose();

                    // No individual found gives "OK;CodeCR;LibelleCR;", as in the branch above.
                    if (fluxinsversantretourne.INDIVIDU == null) {
                        return "OK;" + fluxinsversantretourne.CR.CodeCR + ";" + fluxinsversantretourne.CR.LibelleCR + ";";
                    }
                    return
                        fluxinsversantretourne.CR.LibelleCR + ";"+fluxinsversantretourne.INDIVIDU.INSACTIF.IdIndividu.NumIdentifiant + ";" +
                        fluxinsversantretourne.INDIVIDU.INSACTIF.IdIndividu.Cle + ";" + fluxinsversantretourne.INDIVIDU.INSACTIF.OID + ";"; 

                }
                catch (AssertionException ex) {
                    return @"NOK;ASSERTION;" + ex.erreur + ";;";
                }
                catch (Exception ex)
                {
                    return @"NOK;EXCEPTION;" + ex.Message;
                }

            }
		}
	        /// <summary>
        /// Asks the INSi service to verify an identity given as
        /// "INS;Cle;OID;NomNaissance;Prenom;Sexe;DateNaissance;LieuNaissance;" (the CPS card alone
        /// signs). Writes the Resultat to fichierreponse and returns "OK;CodeCR;LibelleCR;".
        /// </summary>
        public static string verifierINS(string emetteur, ContexteBAM ctxbam, string fichierreponse, bool RazCodePorteurCPS, string guidinstallation, string traits, string adrinfo)
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ContexteLPS ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER_2", "3.30", guidinstallation);
            AttributedURIType messageid = createMessageID();
            CIRServiceClient cir = new CIRServiceClient();
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] { "Log_SV" };
            // Built outside the try, so an error while reading the CPS list or creating the
            // factory reaches the caller.
            var factory = new TLSi_AssertionLibrary.AssertionFactory(TLSi_AssertionLibrary.AssertionFactory.CpsList[0], null, RazCodePorteurCPS, adrinfo);
            factory.avecSignatureVitale = false;
            cir.Endpoint.Behaviors.Add(new AssertionMessageInspector(factory));

            try
            {
                // Needs eight fields; fewer make an index throw, which is caught below as
                // "NOK;EXCEPTION;...". Example: "1;2;3;N;P;M;D;L;" gives IdIndividu 1 with key 2,
                // OID 3 and traits N, P, M, D, L.
                var champs = traits.Split(';');
                var identite = new IdentiteAVerifier();
                identite.IdIndividu = new Matricule { NumIdentifiant = champs[0], Cle = champs[1] };
                identite.OID = champs[2];
                identite.TIQ = new TraitsDIdentite { NomNaissance = champs[3], Prenom = champs[4], Sexe = champs[5], DateNaissance = champs[6], LieuNaissance = champs[7] };
                Resultat resultat = cir.verifierIns(new AssertionType[1], ctxlps, messageid, ctxbam, identite);
                // The using block closes the file even if serialisation throws.
                using (var fichier = new FileStream(fichierreponse, FileMode.Create))
                    new XmlSerializer(typeof(Resultat)).Serialize(fichier, resultat);
                return "OK;" + resultat.CR.CodeCR + ";" + resultat.CR.LibelleCR + ";";
            }
            catch (AssertionException ex)
            {
                return "NOK;ASSERTION;" + ex.erreur + ";;";
            }
            catch (Exception ex)
            {
                return "NOK;EXCEPTION;" + ex.Message;
            }
        }
	}

	/// <summary>
	/// WCF endpoint behaviour that installs itself as a client message inspector and records the
	/// last request and reply as text; the dispatch, binding and validation hooks do nothing.
	/// </summary>
	internal class MessageInspectorForAMC

      : IEndpointBehavior, IClientMessageInspector
	{
		public string RequestMessage
		{
			get;
			set;
		}

		public string ResponseMessage
		{
			get;
			set;
		}

		public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters)
		{ }

		public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
		{
			// Registers this same instance, so RequestMessage and ResponseMessage hold the most
			// recent call made on this endpoint.
			clientRuntime.MessageInspectors.Add(this);
		}

		public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher)
		{ }

		public void Validate(ServiceEndpoint endpoint)
		{ }

		public void AfterReceiveReply(ref System.ServiceModel.Channels.Message reply, object correlationState)
		{
			// Stores the reply's text form; the reply passed on is not replaced.
			ResponseMessage = reply.ToString();
		}

		public object BeforeSendRequest(ref System.ServiceModel.Channels.Message request, IClientChannel channel)
		{

			// Removes every header, walking from the last index down so removals don't shift the
			// ones still to visit; the body is kept.
			int headerCount = request.Headers.Count;
			for (int i = headerCount - 1; i > -1; i--)
			{
				request.Headers.RemoveAt(i);
			}

			// The header-less message is turned into text, parsed, and saved unformatted to
			// messageInspector.xml in the working directory, replacing any earlier file.
			string requestXml = request.ToString();

			XDocument doc = XDocument.Parse(requestXml);
			MemoryStream ms = new MemoryStream();
			StreamWriter sw = new StreamWriter("messageInspector.xml");
			doc.Save(sw, SaveOptions.DisableFormatting);
            sw.Close();

            XmlReader xreader = XmlReader.Create("messageInspector.xml");

			// Rebuilds the message from that file with the original message version; assigning to
			// the ref parameter makes the rebuilt message the one that is sent. Int32.MaxValue is
			// the largest header size allowed.
			request = System.ServiceModel.Channels.Message.CreateMessage(xreader, Int32.MaxValue, request.Version);

			RequestMessage = request.ToString();

			XDocument xdoc = XDocument.Parse(RequestMessage);
			// A formatted copy of the message being sent also goes to MessageSOAPEnvoye.xml.
			xdoc.Save("MessageSOAPEnvoye.xml");

			// No correlation state is kept, so AfterReceiveReply receives null.
			return null;
		}
	}
}
