/*
 * Calls the long-term-condition (ALD) listing service with CPS and Vitale card assertions, and
 * saves the request and the response as XML files. demandeALDi builds the LPS context and message
 * ID, creates an assertion factory from the first CPS and first Vitale card, and adds an inspector
 * to the client endpoint. It writes the request to demandeald.xml and calls lister. The result is
 * "OK;" with the serialized response in the caller's file, or a "NOK;"-prefixed string with the
 * error text. An outer handler turns any other exception into "NOK;;message;".
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.Xml;
using System.ServiceModel.Channels;
using System.IO;
using WelnoVik.localizedstring;
using System.Xml.Schema;
using System.Resources;
using System.ServiceModel;
using TLSi_AssertionLibrary;
using Assembly_MICA;
using WelnoVik.proxyconfig;
using WelnoVik.ServiceALD;

namespace WelnoVik
{
    public class GetALD
    {
        #region Helper functions

        /// <summary>
        /// Builds the same kind of LPS context as the ADR caller, with a new GUID, Temps truncated
        /// to milliseconds through the format round trip, and the caller's issuer, IDAM, version
        /// and installation GUID.
        /// </summary>
        private static ContexteLPS createContexteLPS(string Emetteur, string IDAM, string Version, string guidinstallation)
        {
            ContexteLPS ctxlps = new ContexteLPS();

            ctxlps.Emetteur = Emetteur;
            DateTime date = DateTime.UtcNow;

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

        private static AttributedURIType createMessageID()
        {
            AttributedURIType messageID = new AttributedURIType();
            messageID.Value = "uuid:" + Guid.NewGuid().ToString();
            return messageID;
        }

        /// <summary>
        /// Reads a listerRequest from an XML file whose default namespace is the certificate
        /// namespace given to the serializer. A deserialization error is printed to the console and
        /// gives null.
        /// </summary>
        private static WelnoVik.ServiceALD.listerRequest deserializeCreerFluxALDRequest(string fichier)
        {
            ServiceALD.listerRequest creerfluxrequest = null;

            // The reader is opened before the try, so a missing or unreadable file throws straight
            // to the caller instead of returning null.
            StreamReader sr = new StreamReader(fichier);

            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(WelnoVik.ServiceALD.listerRequest), "http://www.cnamts.fr/CertificatMedical");
                creerfluxrequest = (WelnoVik.ServiceALD.listerRequest)serializer.Deserialize(sr);

            }
            catch (Exception executionFailed)
            {
                Console.WriteLine(executionFailed);
            }
            finally
            {
                if (sr != null)
                {
                    sr.Close();
                }
            }

            return creerfluxrequest;
        }



        /// <summary>
        /// Always signs with the first CPS card and the first Vitale card, so both lists must hold
        /// at least one card. An empty list throws here, before the outer handler is entered.
        /// </summary>
        public static string demandeALDi(string emetteur, ContexteBAM ctxbam, SE_ReqALD_SE_REQALD reqald, string fichierreponse, bool RazCodePorteurCPS, String NumSerieVitaleInitialeBrute, String guidinstallation)
        {

            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12;
            ContexteLPS ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER","2.87.1",guidinstallation);
            AttributedURIType messageID = createMessageID();
            // A one-element array whose element is left unset. It is passed to lister as it
            // stands.
            ServiceALD.AssertionType[] lstassertions = new ServiceALD.AssertionType[1];
            AffectionLongueDureeServiceClient proxyobject = new AffectionLongueDureeServiceClient();
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new string[] { "Log_SV" };
            List<Cps> lstdprs = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            List<CarteVitale> lstvitale = TLSi_AssertionLibrary.AssertionFactory.VitaleList;
            TLSi_AssertionLibrary.AssertionFactory asserfactory=null;
            asserfactory = new TLSi_AssertionLibrary.AssertionFactory(lstdprs[0], lstvitale[0], RazCodePorteurCPS, "");
            asserfactory.avecSignatureVitale = true;

            // Any exception not handled inside, such as a failure to write demandeald.xml or the
            // response file, ends MICA and returns "NOK;;<message>;".
            try
            {

                // Création d'un inspecteur de messages. Il va se charger d'insérer les assertions au dernier moment.

                AssertionMessageInspector inspector = new AssertionMessageInspector(asserfactory);
                proxyobject.Endpoint.Behaviors.Add(inspector);


                // Appel du WS :

                listerResponse retourreptype = null;

                listerRequest listerreq = new listerRequest();

                listerreq.request = reqald;

                #region Sérialisation de l'objet en XML (pour génération de la requête)

                // The request is written to demandeald.xml in the current directory, replacing any
                // earlier copy.
                XmlSerializer x = new XmlSerializer(typeof(WelnoVik.ServiceALD.listerRequest));
                FileStream w = new FileStream("demandeald.xml", FileMode.Create);
                x.Serialize(w, listerreq);
                w.Dispose();
                #endregion

                try
                {
                    retourreptype = (listerResponse)proxyobject.lister(ctxlps, lstassertions, ctxbam, messageID, listerreq);
                }
                catch (AssertionException ex)
                {
                    return ("NOK;" + "ASSERTION" + ";" + ex.erreur + ";" + ";");
                }
                catch (Exception e)
                {
                    // Opening the writer truncates fichierreponse, so the failure text below
                    // replaces any earlier content.
                    StreamWriter sw = new StreamWriter(fichierreponse);

                    FaultException faultex = e as FaultException;
                    if (faultex != null)
                    {
                        String msgerr = "\n";
                        System.ServiceModel.Channels.MessageFault mf = faultex.CreateMessageFault();
                        // The detail is appended after the reason. For code "C", reason "R",
                        // attribute text "a" and detail text "t", the file gets "C;R\nDétail
                        // :\na\nt;;" and the return value adds "NOK;" in front and ";" at the end.
                        if (mf.HasDetail)
                        {
                            XmlElement ele = mf.GetDetail<XmlElement>();
                            // The detail is added to the reason text, with its first attribute when it has one.
                            msgerr = "\nDétail :\n" + (ele.Attributes.Count > 0 ? ele.Attributes[0].FirstChild.InnerText : "") + "\n" + ele.InnerText + ";";
                        }

                        // Uses the SubCode name when there is one, else the code name.
                        String str = (faultex.Code.SubCode != null ? faultex.Code.SubCode.Name : faultex.Code.Name) + ";" + faultex.Reason.ToString() + msgerr + ";";
                        sw.Write(str);
                        sw.Flush();
                        sw.Close();
                        TLSi_AssertionLibrary.Mica.Instance.Terminer();
                        return ("NOK;" + str + ";");
                    }

                    Exception ex1 = e;

                    // Every branch returns, so the loop body runs once at most. The file gets the
                    // outer message, while the returned text uses the inner exception's message
                    // when there is one.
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

                // Sauvegarde de la réponse en XML
                XmlSerializer xrep = new XmlSerializer(typeof(WelnoVik.ServiceALD.listerResponse));
                // FileMode.Create replaces the file's earlier content with the XML of the
                // listerResponse.
                FileStream fs = new FileStream(fichierreponse, FileMode.Create);
                xrep.Serialize(fs, retourreptype);
                fs.Dispose();


                // MICA is ended after the response is saved, and then the success marker "OK;" is
                // returned.
                TLSi_AssertionLibrary.Mica.Instance.Terminer();
                return ("OK;");
            }
            catch (Exception e)
            {
                TLSi_AssertionLibrary.Mica.Instance.Terminer();
                return ("NOK;" + ";" + e.Message + ";");
            }

        }

        #endregion
    }
}
