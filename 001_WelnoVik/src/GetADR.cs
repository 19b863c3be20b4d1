/*
 * Calls the ADR rights web service with smart-card assertions and reports the outcome as a
 * semicolon-separated status string, alongside helpers that check card presence and format faults.
 * demandefluxadr drives the flow: it opens the MICA session, builds the LPS context and message
 * ID, builds an assertion factory from the first CPS card and, when asked, the first Vitale card,
 * and hangs an inspector on the client endpoint. The request is saved to demandeadr.xml before the
 * call. On success the response is serialized to the caller's file and "OK" is returned. On
 * failure the file receives the error text and the string starts with "NOK;". Every path except
 * the assertion-error one ends the MICA session.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using System.Xml;
using System.ServiceModel.Channels;
using System.IO;
using WelnoVik.localizedstring;
using TLSi_AssertionLibrary;
using Assembly_MICA;
using System.DirectoryServices;
using System.DirectoryServices.Protocols;
using System.ServiceModel;
using WelnoVik.ServiceADR;

namespace WelnoVik
{
    public class GetADR
    {
        #region Helper functions

        /// <summary>
        /// Fills a fresh LPS context for one call with a new GUID as Id, fixed version and nature
        /// values, a fixed software name, and the caller's issuer, IDAM, software version and
        /// installation GUID as instance.
        /// </summary>
        private static ContexteLPS createContexteLPS(string Emetteur,string IDAM,string Version,string guidinstallation)
        {
            ContexteLPS ctxlps = new ContexteLPS();

            ctxlps.Emetteur = Emetteur;
            DateTime date = DateTime.UtcNow; 

            // Formatting the current UTC time and parsing it back with the same pattern keeps the
            // time only to the millisecond. For example, 12:00:00.1234567 comes back as
            // 12:00:00.123, so Temps never carries finer ticks.
            string output = date.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}");
            DateTime _date;
            _date = DateTime.ParseExact(output, "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.AssumeUniversal | System.Globalization.DateTimeStyles.AdjustToUniversal);

            ctxlps.Temps = _date.ToUniversalTime();
            ctxlps.Id = Guid.NewGuid().ToString();
            ctxlps.Version = "01_00";
            ctxlps.Nature = "CTXLPS";
            ctxlps.LPS = new LOGICIEL();
            ctxlps.LPS.IDAM = new IdentiteStringRef();

            ctxlps.LPS.IDAM.R = "4";
            ctxlps.LPS.IDAM.Value = IDAM;
           
            ctxlps.LPS.Version = Version;
            ctxlps.LPS.Nom = "SHAMAN";

            ctxlps.LPS.Instance = guidinstallation;

            return ctxlps;

        }

        /// <summary>
        /// Each call returns a new ID made of "uuid:" and a new GUID, so no two requests share a
        /// message ID.
        /// </summary>
        private static AttributedURIType createMessageID()
        {
            AttributedURIType messageID = new AttributedURIType();
            messageID.Value = "uuid:" + Guid.NewGuid().ToString();
            return messageID;
        }
        /// <summary>
        /// Builds a readable report from a SOAP fault. It holds the code namespace and name, then
        /// the exception message, then one "name: value" line per element in the fault detail, then
        /// a serialized or textual dump of the exception.
        /// </summary>
        public static String GetMessageFault(FaultException faultException)
        {
            string retour = null;
            System.ServiceModel.Channels.MessageFault MessageFault = faultException.CreateMessageFault();

            string RecuperationErreur = "EXCEPTION MESSAGE:\r\n" + faultException.Message + "\r\n";
            string RecuperationErreurCode1 = "CODE NAMESPACE   : " + faultException.Code.Namespace;
            string RecuperationErreurCode2 = "CODE NAME        : " + faultException.Code.Name;

            StringBuilder sbExceptionDetail = new StringBuilder();

            // If XML serialization of the exception throws, the catch puts the exception's
            // ToString() text in the dump instead, so the report always ends with some detail.
            try
            {
                XmlSerializer faultExSerializer = new XmlSerializer(typeof(ServiceAAT.type_erreur));
                using (StringWriter sw = new StringWriter(sbExceptionDetail))
                {
                    faultExSerializer.Serialize(sw, faultException);
                }
            }
            catch
            {
                sbExceptionDetail.Append(faultException.ToString());
            }
            
            // Keyed by element local name, so a detail with two elements of the same name makes
            // Add throw out of this method.
            Dictionary<string, string> conformityErrorData = new Dictionary<string, string>();
            
            if (MessageFault.HasDetail)
            {

                using (XmlDictionaryReader reader = MessageFault.GetReaderAtDetailContents())
                {
                    // Every non-end node is read as a whole element with ReadElementString, which
                    // moves the reader past it. End tags are consumed separately, so the loop
                    // moves forward until EOF.
                    while (!reader.EOF)
                    {
                        if (reader.NodeType != XmlNodeType.EndElement)
                        {
                            String key = reader.LocalName;
                            String value = reader.ReadElementString();

                            conformityErrorData.Add(key, value);
                        }
                        else
                        {
                            reader.ReadEndElement();
                        }
                    }
                }
            }

            retour = RecuperationErreurCode1 + "\r\n" + RecuperationErreurCode2 + "\r\n" + RecuperationErreur + "\r\n";

            foreach (KeyValuePair<string, string> entry in conformityErrorData)
            {
                retour += entry.Key + ": " + entry.Value + "\r\n";
            }

            retour += sbExceptionDetail.ToString();

            return (retour);
        }

        /// <summary>
        /// Opens MICA, checks the CPS reader for a card and closes MICA. It returns
        /// "serial;state;", where the serial is the value after the call, because it is passed by
        /// ref and the call may replace it.
        /// </summary>
        public static string verifcps(string numseriecps)
        {
            Assembly_MICA.MICA.Init();

            Assembly_MICA.Etat_Carte EtatCarteCPS = new Assembly_MICA.Etat_Carte();
            Assembly_MICA.MICA.ControlePresenceCarteCPS("CPS", ref numseriecps, out EtatCarteCPS);

            MICA.Terminer();

            return (numseriecps + ";" + EtatCarteCPS.ToString() + ";");

        }

        /// <summary>
        /// Same pattern as verifcps, but for the Vitale card on the "Log_SV" reader. The result is
        /// "serial;state;".
        /// </summary>
        public static string verifvitale(string numserie)
        {

            Assembly_MICA.MICA.Init();

            Assembly_MICA.Etat_Carte EtatCarteVitale = new Assembly_MICA.Etat_Carte();
            Assembly_MICA.MICA.ControlePresenceCarteVitale("Log_SV", ref numserie, out EtatCarteVitale);

            MICA.Terminer();

             return (numserie + ";" + EtatCarteVitale.ToString() + ";");

        }


        /// <summary>
        /// Returns "OK" on success. Otherwise it returns a "NOK;"-prefixed string, with the error
        /// text also written to fichierreponse except for assertion errors. On success
        /// fichierreponse instead holds the XML-serialized Reponse_SE_INFO_ADR.
        /// </summary>
        public static string demandefluxadr(string emetteur, ContexteBAM ctxbam, Requete_SE_REQ_ADR reqadr, string fichierreponse, bool RazCodePorteurCPS, String NumSerieVitaleInitialeBrute, String guidinstallation,String adrinfo)
        {

            // Sets the protocol for the whole process, not just this client, so later HTTPS calls
            // from the process also use TLS 1.2.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;

            Assembly_MICA.MICA.Init();

            ContexteLPS ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER","3.10",guidinstallation);
            AttributedURIType messageID = createMessageID();
            SecurityHeaderType secuheadertype = new SecurityHeaderType();
            ADRServicePortTypeClient proxyobject = new ADRServicePortTypeClient();
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV" };
            // Only the first CPS card in the list is used. An empty list makes the indexing below
            // throw before any call is made.
            List<Cps> lstdprs = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            TLSi_AssertionLibrary.AssertionFactory asserfactory=null;
            // A Vitale card and its signature join the assertions only when an initial Vitale
            // serial is given. An empty or null serial sends the request with the CPS card alone.
            if (!String.IsNullOrEmpty(NumSerieVitaleInitialeBrute))
            {
                List<CarteVitale> lstvitale = TLSi_AssertionLibrary.AssertionFactory.VitaleList;
                asserfactory = new TLSi_AssertionLibrary.AssertionFactory(lstdprs[0], lstvitale[0], RazCodePorteurCPS, adrinfo);
                asserfactory.avecSignatureVitale = true;
            }
            else
            {
                asserfactory = new TLSi_AssertionLibrary.AssertionFactory(lstdprs[0], null, RazCodePorteurCPS, adrinfo);
                asserfactory.avecSignatureVitale = false;
            }

            // Création d'un inspecteur de messages. Il va se charger d'insérer les assertions au dernier moment.

            AssertionMessageInspector inspector = new AssertionMessageInspector(asserfactory);
            proxyobject.Endpoint.Behaviors.Add(inspector);

            // Appel du WS :

            Reponse_SE_INFO_ADR retourreptype = null;

            acquerirLesDroitsRequest acquisition = new acquerirLesDroitsRequest();

            acquisition.Requete = reqadr;

            // The request is written to demandeadr.xml in the current directory, replacing any
            // earlier copy, before the service is called.
            XmlSerializer x = new XmlSerializer(typeof(acquerirLesDroitsRequest));
            FileStream w = new FileStream("demandeadr.xml", FileMode.Create);
            x.Serialize(w, acquisition);
            w.Dispose();

            try
            {
                retourreptype = proxyobject.acquerirLesDroits(secuheadertype, ctxlps, messageID, ctxbam, reqadr);
            }
            catch (AssertionException ex)
            {
                // Assertion failures return "NOK;ASSERTION;<erreur>;;" without writing
                // fichierreponse or ending the MICA session.
                return ("NOK;" + "ASSERTION" + ";" + ex.erreur + ";" + ";");
            }
            catch (Exception e)
            {
                // Creating the writer truncates fichierreponse, so every failure branch below
                // replaces whatever the file held.
                StreamWriter sw = new StreamWriter(fichierreponse);

                FaultException faultex = e as FaultException;
                // For an ordinary fault whose SubCode is "S" with reason "R", the file gets "S;R;"
                // and the method returns "NOK;S;R;;".
                if (faultex != null)
                {
                    String strsousdetail = "\n";
                    System.ServiceModel.Channels.MessageFault mf = faultex.CreateMessageFault();
                    if (mf.HasDetail)
                    {
                        XmlElement ele = mf.GetDetail<XmlElement>();
                        // The first attribute's text is taken as the error code. A detail with no
                        // attributes has no error code.
                        var localmsgerr = ele.Attributes.Count > 0 ? ele.Attributes[0].FirstChild.InnerText : null;
                        // A desir_530 fault is reported with the detail text. For detail text "T",
                        // the file gets "desir_530;T;" and the method returns "NOK;desir_530;T;;".
                        if (localmsgerr == "desir_530")
                        {
                            strsousdetail =  ele.InnerText + ";";
                            localmsgerr = "desir_530" + ";" + strsousdetail;
                            sw.Write(localmsgerr);
                            sw.Flush();
                            sw.Close();
                            TLSi_AssertionLibrary.Mica.Instance.Terminer();
                            return ("NOK;" + localmsgerr + ";");
                        }
                    }

                    // Uses the SubCode name when there is one, else the code name.
                    String str =(faultex.Code.SubCode != null ? faultex.Code.SubCode.Name : faultex.Code.Name) + ";" + faultex.Reason.ToString()  + ";";
                    sw.Write(str);
                    sw.Flush();
                    sw.Close();
                    TLSi_AssertionLibrary.Mica.Instance.Terminer();
                    return ("NOK;" + str + ";");
                }

                Exception ex1 = e;

                // Both branches return, so the body runs at most once. The file gets the outer
                // exception's message, but when there is an inner exception the returned text
                // carries only the inner message.
                while (ex1 != null)
                {
                    sw.Write(ex1.Message);
                    sw.WriteLine(sw.NewLine);
                    sw.Flush();
                    sw.Close();
                    if (ex1.InnerException != null)
                    {
                        ex1 = ex1.InnerException;
                        TLSi_AssertionLibrary.Mica.Instance.Terminer();
                        return ("NOK;" + ex1.Message + ";");
                    }
                    TLSi_AssertionLibrary.Mica.Instance.Terminer();
                    return ("NOK;" + ex1.Message + ";");
                }
            }
            // Reached only after a successful call. MICA is closed before the response is saved.
            TLSi_AssertionLibrary.Mica.Instance.Terminer();

            XmlSerializer xrep = new XmlSerializer(typeof(Reponse_SE_INFO_ADR));
            // FileMode.Create replaces any earlier content of fichierreponse with the XML of the
            // response.
            FileStream fs = new FileStream(fichierreponse, FileMode.Create);
            xrep.Serialize(fs, retourreptype);
            fs.Dispose();

            return "OK";
        }

        #endregion
    }
}
