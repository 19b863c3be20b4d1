/*
 * Calls the AAT v2 web service for four operations: reference versions, the list of reasons,
 * indicative durations and the creation of an AAT flow. Each public method forces TLS 1.2 and
 * builds an LPS context and a message ID. It then takes the first card or cards listed by
 * TLSi_AssertionLibrary, attaches an AssertionMessageInspector built on them to the client
 * endpoint, and calls the service. Successful responses are serialized as XML to the caller's
 * response file and summarized in the return value. Failures are reported in the returned
 * semicolon-separated text or in that file, with GetMessageFault formatting SOAP faults.
 */
using System;
using WelnoVik.ServiceAATv2;
using TLSi_AssertionLibrary;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Text;
using System.Net;
using System.Collections.Generic;

namespace WelnoVik
{
    public class GetAAT
    {
        /// <summary>
        /// Fills the LPS context header; Version and Nature are fixed strings here, while the
        /// Version argument goes into LPS.Version. Id is a new GUID per call, so each request
        /// carries a distinct context identifier.
        /// </summary>
        private static ContexteLPS createContexteLPS(string Emetteur, string IDAM, string Version, string guidinstallation)
        {
            ContexteLPS contexte = new ContexteLPS();
            contexte.Emetteur = Emetteur;
            DateTime temps = DateTime.UtcNow;
            // Formatting and reparsing with one pattern keeps the time only to the millisecond
            // before it is stored.
            temps = DateTime.ParseExact(temps.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture);
            contexte.Temps = temps.ToUniversalTime();
            contexte.Id = Guid.NewGuid().ToString();
            contexte.Version = "01_00";
            contexte.Nature = "CTXLPS";
            contexte.LPS = new LOGICIEL();
            contexte.LPS.IDAM = new IdentiteStringRef();
            contexte.LPS.IDAM.R = "4";
            contexte.LPS.IDAM.Value = IDAM;
            contexte.LPS.Version = Version;
            contexte.LPS.Nom = "SHAMAN";
            contexte.LPS.Instance = guidinstallation;
            return contexte;
        }

        /// <summary>
        /// Builds a message ID of the form uuid: followed by a new GUID, so every request gets its
        /// own value.
        /// </summary>
        private static AttributedURIType createMessageID()
        {
            AttributedURIType messageID = new AttributedURIType();
            messageID.Value = "uuid:" + Guid.NewGuid().ToString();
            return messageID;
        }

        /// <summary>
        /// Builds a text report of a SOAP fault: code namespace, code name and message first, then
        /// one line per element of the fault detail, then either an XML serialization of the
        /// exception or, if that throws, its ToString text.
        /// </summary>
        public static string GetMessageFault(System.ServiceModel.FaultException faultException)
        {
            string MessageError = null;

            MessageFault messageFault = faultException.CreateMessageFault();

            string messageErreur = "EXCEPTION MESSAGE:\r\n" + faultException.Message + "\r\n";
            string faultCodeNS = "CODE NAMESPACE   : " + faultException.Code.Namespace;
            string faultCodeName = "CODE NAME        : " + faultException.Code.Name;
            StringBuilder sb = new StringBuilder();
            try
            {
                // Any exception from creating the serializer or from serializing is swallowed, and
                // the exception's ToString text goes into sb instead.
                System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(ServiceAAT.type_erreur));
	            using (StringWriter stringwriter = new StringWriter(sb))
	            {
		            serializer.Serialize(stringwriter, faultException);
	            }
            }
            catch
            {
                sb.Append(faultException.ToString());
            }
            Dictionary<string, string> dictonnary = new Dictionary<string, string>();
            // Only faults with a detail element add key lines; without one the report holds just
            // the header lines and sb.
            if (messageFault.HasDetail == true)
            {
	            using (XmlDictionaryReader reader = messageFault.GetReaderAtDetailContents())
                {
	                // Each element is read whole with ReadInnerXml, so nested content is kept as
	                // text, and values of a repeated element name are joined under one key.
	                while (!reader.EOF)
		            {
			            // Find start element.
			            if (reader.NodeType == XmlNodeType.Element)
			            {
				            string key = reader.LocalName;
				            string element = reader.ReadInnerXml();
				            // Example: two detail elements named code holding E1 then E2 give the
				            // single entry code: E1 | E2.
				            dictonnary[key] = dictonnary.ContainsKey(key) ? dictonnary[key] + " | " + element : element;
			            }
			            else
				            reader.Read();

		            }
	            }
            }

            // Header lines are separated by CRLF, and since messageErreur already ends with CRLF,
            // a blank line follows it before the detail entries.
            MessageError = faultCodeNS + "\r\n" + faultCodeName + "\r\n" + messageErreur + "\r\n";
            foreach (KeyValuePair<string, string> item in dictonnary)
            {
                MessageError += item.Key + ": " + item.Value + "\r\n";
            }
            MessageError += sb.ToString();
            return MessageError;
        }

        /// <summary>
        /// Reads a CreerFluxAATv2Request from an XML file, with the given namespace as default. On
        /// a deserialization error the exception is printed and null is returned. The reader is
        /// opened before the try, so an exception from opening the file reaches the caller.
        /// </summary>
        private static CreerFluxAATv2Request deserializeCreerFluxAATRequest(string fichier)
        {
            CreerFluxAATv2Request creerfluxaat = null;
            StreamReader reader = null;
            reader = new StreamReader(fichier);
            try
            {
                XmlSerializer x = new XmlSerializer(typeof(CreerFluxAATv2Request), "http://www.cnamts.fr/CertificatMedical");
                creerfluxaat = (CreerFluxAATv2Request)x.Deserialize(reader);
            }
            catch (Exception ex)
            {
                System.Console.WriteLine(ex);
            }
            finally
            {
                if (reader != null)
                    reader.Close();
            }
            return creerfluxaat;
        }


        /// <summary>
        /// Returns versionMotifs;versionDurees; on success, or NOK;message;; when no CPS is listed
        /// or the call throws; on success the response is also written as XML to fichierreponse.
        /// </summary>
        public static string demandereferentiel(string emetteur, string fichierreponse, bool RazCodePorteurCPS,string guidinstallation)
        {
            // ServicePointManager settings are process-wide and are set here before the client
            // opens any connection.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ContexteLPS contexte = createContexteLPS(emetteur, "SHM01NF14EW1", "2.86", guidinstallation);
            AttributedURIType messageID = createMessageID();
            // A one-element array whose entry is null is passed as the assertions argument of the
            // service call.
            AssertionType[] assertions = new AssertionType[1];
            AATv2ServiceClient factory = new AATv2ServiceClient();
            // The reader list is assigned on the library's static property before CpsList is read.
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV"};
            List<Cps> cpss = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            // Every call checks for an empty card list before indexing cpss[0], so a missing
            // card is reported instead of throwing ArgumentOutOfRangeException.
            if(cpss.Count==0)
            {
                return "NOK;La carte CPS est absente !;;";
            }
            // Only the first CPS listed is used, with no Vitale card; RazCodePorteurCPS is
            // forwarded to the library factory.
            TLSi_AssertionLibrary.AssertionFactory assertionFactory = new TLSi_AssertionLibrary.AssertionFactory(cpss[0], null, RazCodePorteurCPS, "");
            assertionFactory.avecSignatureVitale = false;
            // WCF endpoint behaviors take effect only if added before the client's channel opens,
            // which happens at the first service call below.
            TLSi_AssertionLibrary.AssertionMessageInspector assertionDecorator = new TLSi_AssertionLibrary.AssertionMessageInspector(assertionFactory);
            factory.Endpoint.Behaviors.Add(assertionDecorator);

            GetVersionsReferentielResponse reponse = null;
            GetVersionsReferentielRequest requete = new GetVersionsReferentielRequest();
            try
            {
                reponse = factory.GetVersionsReferentiel(assertions, contexte, messageID, requete);
            }
            catch (AssertionException ae)
            {
                return "NOK;"+ae.erreur+";;";
            }
            catch (Exception ex)
            {
                return "NOK;" + ex.Message + ";;";
            }
            XmlSerializer reponseserializer = new XmlSerializer(typeof(GetVersionsReferentielResponse));
            // FileMode.Create replaces any earlier content of the response file.
            FileStream reponsefs = new FileStream(fichierreponse, FileMode.Create);
            reponseserializer.Serialize(reponsefs, reponse);
            reponsefs.Dispose();
            string versionmotifs = reponse.GetVersionReferentielReturn.VersionMotifs;
            string versiondurees = reponse.GetVersionReferentielReturn.VersionDureesIndicatives;
            return versionmotifs + ";" + versiondurees+";";
        }

        /// <summary>
        /// Returns the number of reasons received, or 0 on failure with the error text written to
        /// fichierreponse; an empty list also returns 0, so only the file tells these cases apart.
        /// </summary>
        public static int demandermotifs(string emetteur, string fichierreponse, bool RazCodePorteurCPS,string guidinstallation)
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ContexteLPS contexte = createContexteLPS(emetteur, "SHM01NF14EW1","2.86",guidinstallation);
            AttributedURIType messageID = createMessageID();
            AssertionType[] assertions = new AssertionType[1];
            AATv2ServiceClient factory = new AATv2ServiceClient();
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV" };
            List<Cps> cpss = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            if (cpss.Count == 0)
            {
                File.WriteAllText(fichierreponse, "La carte CPS est absente !");
                return 0;
            }
            TLSi_AssertionLibrary.AssertionFactory assertionFactory = new TLSi_AssertionLibrary.AssertionFactory(cpss[0], null, RazCodePorteurCPS, "");
            assertionFactory.avecSignatureVitale = false;
            TLSi_AssertionLibrary.AssertionMessageInspector assertionDecorator = new TLSi_AssertionLibrary.AssertionMessageInspector(assertionFactory);
            factory.Endpoint.Behaviors.Add(assertionDecorator);

            GetListeMotifsResponse reponse = null;
            GetListeMotifsRequest requete = new GetListeMotifsRequest();
            try
            {
                reponse = factory.GetListeMotifs(assertions, contexte, messageID, requete);
            }
            catch (Exception ex)
            {
                // The writer is created before the type test, so fichierreponse is overwritten for
                // both fault and non-fault errors.
                StreamWriter sw = new StreamWriter(fichierreponse);
                FaultException fe = ex as FaultException;

                if (fe != null)
                {
                    
                    // SOAP faults are written as the full GetMessageFault report and also echoed
                    // to the console.
                    String serializedErrorCode = GetMessageFault(fe);
                    sw.Write(serializedErrorCode);
                    sw.Close();
                    System.Console.WriteLine(serializedErrorCode);
                    return 0;
                }

                // Writes every message down the InnerException chain; Write followed by
                // WriteLine(NewLine) leaves a blank line after each. For example, an outer A with
                // an inner B gives A, a blank line, B, a blank line.
                while (ex != null)
                {
                    sw.Write(ex.Message);
                    sw.WriteLine(sw.NewLine);
                    ex = ex.InnerException;
                }
                sw.Flush();
                sw.Close();
                return 0;
            }
            XmlSerializer reponseserializer = new XmlSerializer(typeof(GetListeMotifsResponse));
            FileStream reponsefs = new FileStream(fichierreponse, FileMode.Create);
            reponseserializer.Serialize(reponsefs, reponse);
            reponsefs.Dispose();
            // The count is the length of the returned array of reasons, read after the XML copy
            // has been saved.
            int nbmotifs = reponse.GetListeMotifsReturn.Length;
            return nbmotifs;
        }

        /// <summary>
        /// Same flow as demandermotifs, but for indicative durations; the returned count is the
        /// number of MotifDureesIndicatives entries.
        /// </summary>
        public static int demanderdurees(string emetteur, string fichierreponse, bool RazCodePorteurCPS,string guidinstallation)
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            ContexteLPS contexte = createContexteLPS(emetteur, "SHM01NF14EW1","2.86",guidinstallation);
            AttributedURIType messageID = createMessageID();
            AssertionType[] assertions = new AssertionType[1];
            AATv2ServiceClient factory = new AATv2ServiceClient();
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV" };
            List<Cps> cpss = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            if (cpss.Count == 0)
            {
                File.WriteAllText(fichierreponse, "La carte CPS est absente !");
                return 0;
            }
            TLSi_AssertionLibrary.AssertionFactory assertionFactory = new TLSi_AssertionLibrary.AssertionFactory(cpss[0], null, RazCodePorteurCPS, "");
            assertionFactory.avecSignatureVitale = false;
            TLSi_AssertionLibrary.AssertionMessageInspector assertionDecorator = new TLSi_AssertionLibrary.AssertionMessageInspector(assertionFactory);
            factory.Endpoint.Behaviors.Add(assertionDecorator);

            GetDureesIndicativesResponse reponse = null;
            GetDureesIndicativesRequest requete = new GetDureesIndicativesRequest();
            try
            {
                reponse = factory.GetDureesIndicatives(assertions, contexte, messageID, requete);
            }
            catch (Exception ex)
            {
                StreamWriter sw = new StreamWriter(fichierreponse);
                FaultException fe = ex as FaultException;

                if (fe != null)
                {
                    String serializedErrorCode = GetMessageFault(fe);
                    sw.Write(serializedErrorCode);
                    sw.Close();
                    System.Console.WriteLine(serializedErrorCode);
                    return 0;
                }

                while (ex != null)
                {
                    sw.Write(ex.Message);
                    sw.WriteLine(sw.NewLine);
                    ex = ex.InnerException;
                }
                sw.Flush();
                sw.Close();
                return 0;
            }
            XmlSerializer reponseserializer = new XmlSerializer(typeof(GetDureesIndicativesResponse));
            FileStream reponsefs = new FileStream(fichierreponse, FileMode.Create);
            reponseserializer.Serialize(reponsefs, reponse);
            reponsefs.Dispose();
            int nbmotifs = reponse.GetDureesIndicativesReturn.MotifDureesIndicatives.Length;
            return nbmotifs;
        }

        /// <summary>
        /// Creates an AAT flow from avisarret and ctxbam using both a CPS and a Vitale card.
        /// Returns OK; followed by the identification, the beneficiary's last and first names and
        /// the deposit date and time. On failure it returns a NOK; string whose field layout
        /// depends on where the failure happened. Most exits end the MICA session through Terminer.
        /// </summary>
        public static string demandefluxaat(string emetteur, ContexteBAM ctxbam, AvisArretTravail_SE_AvisArretTravail avisarret,
            string fichierreponse, bool RazCodePorteurCPS, string NumSerieVitaleInitialeBrute, string guidinstallation)
        {
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

            ContexteLPS contexte = createContexteLPS(emetteur, "SHM01NF14EW1", "2.86", guidinstallation);
            AttributedURIType messageID = createMessageID();
            AssertionType[] assertions = new AssertionType[1];
            AATv2ServiceClient factory = new AATv2ServiceClient();
             TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV" };
             List<Cps> cpss = TLSi_AssertionLibrary.AssertionFactory.CpsList;
             List<CarteVitale> vitales = TLSi_AssertionLibrary.AssertionFactory.VitaleList;
             // Takes the first CPS and first Vitale card; an empty list ends the session and
             // returns a NOK string.
             if (cpss.Count == 0 || vitales.Count == 0)
             {
                 TLSi_AssertionLibrary.Mica.Instance.Terminer();
                 return "NOK;;La carte CPS ou la carte Vitale est absente !;";
             }
             TLSi_AssertionLibrary.AssertionFactory assertionFactory = new TLSi_AssertionLibrary.AssertionFactory(cpss[0], vitales[0], RazCodePorteurCPS, "");
             // Unlike the three query methods, this call asks the library to include the Vitale
             // signature.
             assertionFactory.avecSignatureVitale = true;
             try
             {
                 TLSi_AssertionLibrary.AssertionMessageInspector assertionDecorator = new TLSi_AssertionLibrary.AssertionMessageInspector(assertionFactory);
                 factory.Endpoint.Behaviors.Add(assertionDecorator);

                 CreerFluxAATv2Response reponse = null;
                 CreerFluxAATv2Request requete = new CreerFluxAATv2Request();
                 requete.AvisArretTravail = avisarret;
                 XmlSerializer requeteserializer = new XmlSerializer(typeof(CreerFluxAATv2Request));
                 // The request is also saved to demandeaat.xml, a relative path resolved against
                 // the current working directory, and overwritten on every call.
                 FileStream requetefs = new FileStream("demandeaat.xml", FileMode.Create);
                 requeteserializer.Serialize(requetefs, requete);
                 requetefs.Dispose();
                 
                 try
                 {
                     reponse = factory.CreerFluxAAT(assertions, contexte, messageID, ctxbam, requete);
                 }
                 catch (AssertionException ae)
                 {
                     // Assertion failures are returned with ASSERTION in the second field, as
                     // NOK;ASSERTION;erreur;;.
                     return "NOK;ASSERTION;" + ae.erreur + ";;";
                 }
                 catch (Exception ex)
                 {
                     StreamWriter sw = new StreamWriter(fichierreponse);
                     FaultException fe = ex as FaultException;

                     if (fe != null)
                     {
                        // SubCode is null for faults without a subcode; the code name is used then.
                        string fe_code = (fe.Code.SubCode != null ? fe.Code.SubCode.Name : fe.Code.Name) + ";";
                        // Example: subcode name X and reason Y give the file text X;Y; and the
                        // return value NOK;X;Y;;.
                        string fe_message = fe.Reason.ToString() + ";";
                         sw.Write(fe_code + fe_message);
                         sw.Flush();
                         sw.Close();
                         TLSi_AssertionLibrary.Mica.Instance.Terminer();
                         return "NOK;" + fe_code + fe_message + ";";
                     }
                     // The loop body returns on its first pass. The outer message goes to the
                     // file, while the returned text uses the inner message when there is one. For
                     // example, an outer A with an inner B writes A and returns NOK;B;.
                     while (ex != null)
                     {
                         sw.Write(ex.Message);
                         sw.WriteLine(sw.NewLine);
                         sw.Flush();
                         sw.Close();
                         if (ex.InnerException != null)
                         {
                             ex = ex.InnerException;
                             TLSi_AssertionLibrary.Mica.Instance.Terminer();
                             return "NOK;" + ex.Message + ";";
                         }
                         TLSi_AssertionLibrary.Mica.Instance.Terminer();
                         return "NOK;" + ex.Message + ";";
                     }
                 }
                 // Reached only when the service call succeeded; the XML response is saved and the
                 // session ended before the summary fields are read.
                 XmlSerializer reponseserializer = new XmlSerializer(typeof(CreerFluxAATv2Response));
                 FileStream reponsefs = new FileStream(fichierreponse, FileMode.Create);
                 reponseserializer.Serialize(reponsefs, reponse);
                 reponsefs.Dispose();
                 TLSi_AssertionLibrary.Mica.Instance.Terminer();
                 string textesnd = reponse.CreerFluxAATiReturn.AvisArretTravail.Identification+";"+
                     reponse.CreerFluxAATiReturn.Beneficiaire.NomBeneficiaire+";"+
                     reponse.CreerFluxAATiReturn.Beneficiaire.PrenomBeneficiaire;
                 // Date and time use the current culture's short formats, and the result ends with
                 // two semicolons, e.g. OK;id;name;firstname;date;time;;.
                 textesnd +=";" + reponse.CreerFluxAATiReturn.AvisArretTravail.DateDepot.ToShortDateString() +
                     ";" + reponse.CreerFluxAATiReturn.AvisArretTravail.DateDepot.ToShortTimeString()+";";
                 return "OK;"+textesnd+";";
             }
             catch (Exception ex)
             {
                 TLSi_AssertionLibrary.Mica.Instance.Terminer();
                 return "NOK;;" + ex.Message + ";";
             }
             
        }
    }
}
