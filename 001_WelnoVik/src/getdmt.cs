/*
 * Drives the DMT web service and the card readers that sign its calls. Both request methods follow
 * the same path. They build a ContexteLPS and a fresh message id, point AssertionFactory at the
 * "Log_SV" reader and build a factory from the first CPS card, adding the first Vitale card when
 * one is used. They then attach an AssertionMessageInspector to the client endpoint, call the
 * service and serialise the reply into fichierreponse. Callers get "OK" or a "NOK;...;" string,
 * and most exits call Mica.Instance.Terminer first. MICA_Check and the verif methods read the same
 * readers to produce diagnostics.
 */
using WelnoVik.ServiceDMT;
using System;
using System.Collections.Generic;

using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using System.ServiceModel;
using TLSi_AssertionLibrary;
using System.Security.Cryptography;

using System.Runtime.InteropServices;
using System.Globalization;

namespace WelnoVik
{
	public class GetDMT
	{
	    /// <summary>
	    /// Appends a timed trace to FileTrace in this order: MICA version, CPS check, Vitale check
	    /// through MICA, a second CPS check, Vitale check through the assertion library, then a CPS
	    /// signature test. Each entry is a label line followed by the time and the result. It
	    /// returns "OK" whenever it reaches the end, so results appear only in the trace.
	    /// </summary>
	    public static string MICA_Check(string FileTrace) {
	        var tw = new StreamWriter(FileTrace, true);

	        // The version read and the MICA Vitale check run between this Init and the Terminer
	        // call below.
	        Assembly_MICA.MICA.Init();
	        var version = Assembly_MICA.MICA.LireVersion();

	        tw.WriteLine("Version :\n"+DateTime.Now.ToLongTimeString()+' '+version);

	        // Left empty, so verifcps reports the card's CN as "Present" instead of comparing it
	        // with a known number.
	        var numCPS = "";
	        var ret = verifcps(numCPS);
	        tw.WriteLine("CPS Infos :\n"+DateTime.Now.ToLongTimeString()+' '+ret);

	        var numvitale = "";
	        Assembly_MICA.Etat_Carte etatLect;

	        // numvitale is passed by ref, so after the call it holds what MICA wrote back for the
	        // card in "Log_SV"; etatLect holds its state.
	        Assembly_MICA.MICA.ControlePresenceCarteVitale("Log_SV", ref numvitale, out etatLect);

	        tw.WriteLine("Vitale AP1 :\n"+DateTime.Now.ToLongTimeString()+ ' '+ numvitale+";"+ etatLect+";");

	        Assembly_MICA.MICA.Terminer();

	        // Repeats the CPS check once MICA is closed; numCPS is still empty, so the result has
	        // the same form as the first entry.
	        ret = verifcps(numCPS);
            tw.WriteLine("CPS Infos :\n" + DateTime.Now.ToLongTimeString() + ' ' + ret);

	        // Compares the assertion library's first Vitale card with the serial MICA returned
	        // above, so "Different" appears only when the two readings disagree.
	        var ret2 = verifvitale(numvitale);
	        tw.WriteLine("Vitale AP2 :\n"+DateTime.Now.ToLongTimeString()+ ' '+ ret2);



	        var ret3 = verifsigncps();
	        tw.WriteLine("CPS Sign :\n"+DateTime.Now.ToLongTimeString()+' '+ret3);

	        tw.Close();

	        return "OK";
	    }

	    /// <summary>
	    /// Builds the context header sent with each DMT call: the emitter, the current UTC time, a
	    /// new GUID as Id, fixed version "01_00" and nature "CTXLPS", and a LOGICIEL block with the
	    /// software version and installation GUID passed in.
	    /// </summary>
	    private static ContexteLPS createContexteLPS(string Emetteur, string IDAM, string Version, string guidinstallation)
		{
			var ctxlps = new ContexteLPS();

			ctxlps.Emetteur = Emetteur;
			var moment = DateTime.UtcNow;
			// Formatting and parsing with the same pattern keeps only whole milliseconds, so
			// 10:00:00.1234567 becomes 10:00:00.123.
			moment = DateTime.ParseExact(moment.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", CultureInfo.InvariantCulture);
			ctxlps.Temps = moment.ToUniversalTime();
			ctxlps.Id = System.Guid.NewGuid().ToString();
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
		/// Each call yields a new "uuid:"-prefixed GUID, so no two requests share a message id.
		/// </summary>
		private static AttributedURIType createMessageID()
		{
			var messageid = new AttributedURIType();
			messageid.Value = "uuid:" + System.Guid.NewGuid().ToString();

			return messageid;
		}

		/// <summary>
		/// Turns a SOAP fault into text: code namespace, code name, exception message, one "name:
		/// value" line per top-level detail element, then an XML serialisation of the exception, or
		/// its ToString if that serialisation throws.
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
				// The StringWriter writes straight into sb, so anything written before a failure
				// stays ahead of the ToString text added in the catch.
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
					// ReadInnerXml moves the reader past the whole element and other nodes are
					// skipped with Read, so each turn advances and the loop ends at EOF.
					while (!reader.EOF)
					{
						if (reader.NodeType == XmlNodeType.Element)
						{
							string localName = reader.LocalName;
							// Read whole, so nested content is kept as text; a repeated name joins its values.
							string value = reader.ReadInnerXml();
							// Example: detail <Code>12</Code><Code>34</Code> ends as Code = "12 |
							// 34".
							details[localName] = details.ContainsKey(localName) ? details[localName] + " | " + value : value;
						}
						else
						{
							reader.Read();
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
	    /// Reads MT data for sireqmt through LireMT and writes the SI_INFOMT reply as XML to
	    /// fichierreponse. With novitale the factory gets no Vitale card and avecSignatureVitale is
	    /// false. Returns "OK", "NOK;status;message;" for a WebException,
	    /// "NOK;erreur;TLSi_AssertionLibrary;" for an assertion error during the call,
	    /// "NOK;SOAPEX;message;" for a SOAP fault and "NOK;EXCEPTION;inner message;" otherwise.
	    /// Errors outside the call give "NOK;erreur;;" or "NOK;EX4;message;".
	    /// </summary>
	    public static string demandeliremt(string emetteur, ContexteBAM ctxbam, SI_REQMT_SI_REQMT sireqmt, string fichierreponse, bool RazCodePorteurCPS, string NumSerieVitaleInitialeBrute, string guidinstallation, bool novitale)
	    {
            // SecurityProtocol is a static ServicePointManager setting, so this switches the whole
            // process to TLS 1.2 before the client connects.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
	        var ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER_1", "2.82", guidinstallation);
	        var messageid = createMessageID();
	        var securityheader = new SecurityHeaderType();
	        var dmt = new DMTServiceClient();

	        TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] {"Log_SV"};
	        var CPSList = TLSi_AssertionLibrary.AssertionFactory.CpsList;
	        // The factory is built before the try, so an exception while building it reaches the
	        // caller.
	        TLSi_AssertionLibrary.AssertionFactory factory;
	        if (!novitale) {
	            var VitaleList = TLSi_AssertionLibrary.AssertionFactory.VitaleList;

	            factory = new TLSi_AssertionLibrary.AssertionFactory(
	                CPSList[0],
	                VitaleList[0],
	                RazCodePorteurCPS
	                , ""
	                );
	            factory.avecSignatureVitale = true;
	        }
	        else {
	            factory = new TLSi_AssertionLibrary.AssertionFactory(
	                CPSList[0],
	                null,
	                RazCodePorteurCPS
	                , ""
	                );
	            factory.avecSignatureVitale = false;
	        }

	        try {
	            // Added before LireMT so the inspector takes part in that request.
	            var inspector = new AssertionMessageInspector(factory);
	            dmt.Endpoint.Behaviors.Add(inspector);

	            SI_INFOMT_SI_INFOMT se = null;

	            // Writes an empty Telecommunication_SI_INFOMT to demandeliremt.xml in the working
	            // directory, replacing any earlier file; sireqmt is not written into it.
	            var eff = new Telecommunication_SI_INFOMT();
	            var si = new XmlSerializer(typeof (Telecommunication_SI_INFOMT));
	            var fs = new FileStream("demandeliremt.xml", FileMode.Create);
	            si.Serialize(fs, eff);
	            fs.Dispose();


	            try {
	                se = dmt.LireMT(ctxlps, securityheader, ctxbam, messageid, sireqmt);
	            }
	            catch (WebException wex) {
	                var wrep = new StreamWriter(fichierreponse);
	                var wres = "ERREUR !";
	                wrep.Write(wres);
	                wrep.Write(wex.Status);
	                wrep.Write(wex.Message);
	                wrep.Flush();
	                wrep.Close();
	                Mica.Instance.Terminer();
	                return "NOK;" + wex.Status + ";" + wex.Message + ";";
	            }
	            catch (AssertionException aex) {
	                Mica.Instance.Terminer();
	                return "NOK;" + aex.erreur + ";TLSi_AssertionLibrary;";
	            }
	            catch (Exception ex) {
	                // Opening the writer truncates fichierreponse, so on every failure path below
	                // the file holds only the error text.
	                var rep = new StreamWriter(fichierreponse);
	                var faultException = ex as FaultException;
	                if (faultException != null) {
	                    var exString = GetMessageFault(faultException);
	                    rep.Write(exString);
	                    rep.Write(ex.Message);
	                    rep.Flush();
	                    rep.Close();
	                    Mica.Instance.Terminer();
	                    return "NOK;" + "SOAPEX;" + faultException.Message + ";";
	                }

	                // The outer exception's message is written first; when an inner exception
	                // exists, the returned string carries the inner message instead.
	                var innerException = ex;
	                while (innerException != null) {
	                    rep.Write(innerException.Message);
	                    rep.WriteLine(rep.NewLine);
	                    rep.Flush();
	                    rep.Close();

	                    if (innerException.InnerException != null) {
	                        innerException = innerException.InnerException;
	                        Mica.Instance.Terminer();
	                        return "NOK;" + "EXCEPTION;" + innerException.Message + ";";
	                    }
	                }
	            }


	            // MICA is closed before the reply is written, so a serialisation error reaches the
	            // outer catch with MICA already closed.
	            Mica.Instance.Terminer();

	            var siSer = new XmlSerializer(typeof (SI_INFOMT_SI_INFOMT));
	            var siStream = new FileStream(fichierreponse, FileMode.Create);
	            siSer.Serialize(siStream, se);
	            siStream.Dispose();

	            return "OK";
	        }
	        catch (AssertionException aex) {
	            Mica.Instance.Terminer();
	            return "NOK;" + aex.erreur+";;";
	        }
            catch (Exception ex)
            {
                Mica.Instance.Terminer();
                return "NOK;EX4;"+ex.Message+";";
	        }
	    }

        /// <summary>
        /// Sends the MT declaration through TeledeclarerMT and writes its response as XML to
        /// fichierreponse. Unlike demandeliremt, it always signs with the first Vitale card as
        /// well. The request is first saved as demandedmt.xml. Returns "OK" or a "NOK;...;" string
        /// built from the failure.
        /// </summary>
        public static string demandefluxdmt(string emetteur, ContexteBAM ctxbam, type_teledeclarerMT ladeclarationmt, string fichierreponse, bool RazCodePorteurCPS, string NumSerieVitaleInitialeBrute, string guidinstallation)
		{
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			ContexteLPS ctxlps = createContexteLPS(emetteur, "IDAM_PLACEHOLDER_2", "2.87.2", guidinstallation);

			AttributedURIType messageid = createMessageID();
			SecurityHeaderType securityheader = new SecurityHeaderType();
			DMTServiceClient dmt = new DMTServiceClient();


            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] {"Log_SV" };
            var CPSList = TLSi_AssertionLibrary.AssertionFactory.CpsList;
            var VitaleList = TLSi_AssertionLibrary.AssertionFactory.VitaleList;


            // Built outside the try, so an error while reading cards or creating the factory
            // reaches the caller.
            TLSi_AssertionLibrary.AssertionFactory factory = new TLSi_AssertionLibrary.AssertionFactory(
				CPSList[0],
				VitaleList[0],
                RazCodePorteurCPS
				, ""
			);
            factory.avecSignatureVitale = true;

			AssertionMessageInspector inspector = new AssertionMessageInspector(factory);
			dmt.Endpoint.Behaviors.Add(inspector);

			type_teledeclarerMTResponse teledeclarrmt = null;
			
			TeledeclarerMTRequest tem = new TeledeclarerMTRequest();
			tem.TeledeclarerMT = ladeclarationmt;
			XmlSerializer si = new XmlSerializer(typeof(TeledeclarerMTRequest));
			FileStream fs = new FileStream("demandedmt.xml", FileMode.Create);
			si.Serialize(fs, tem);
			fs.Dispose();



			try
			{
				// ctxbam comes before securityheader here, the reverse of the LireMT argument
				// order.
				teledeclarrmt = dmt.TeledeclarerMT(ctxlps, ctxbam, securityheader, messageid, ladeclarationmt);
			}
            catch (AssertionException aex)
            {
                return @"NOK;ASSERTION;"+aex.erreur+";;";
            }
            catch (WebException wex)
			{
				var wrep = new StreamWriter(fichierreponse);
				String wres = "ERREUR !";
				wrep.Write(wres);
				wrep.Write(wex.Status);
				wrep.Write(wex.Message);
				wrep.Flush();
				wrep.Close();
                Mica.Instance.Terminer();
				return "NOK;" + wex.Status + ";" + wex.Message + ";";
            }
            catch (Exception ex)
			{
				var rep = new StreamWriter(fichierreponse);
				FaultException faultException = ex as FaultException;
				if (faultException != null)
				{
					string SoapExceptionDetails = "\n";
					System.ServiceModel.Channels.MessageFault msgFault = faultException.CreateMessageFault();
					if (msgFault.HasDetail) {
						// GetDetail reads the fault detail as one XmlElement; its InnerText joins
						// all the text inside it.
						XmlElement de = msgFault.GetDetail<XmlElement>();
						// Reads the text of the detail element's first attribute when it has one.
						SoapExceptionDetails = "\nDétail :\n" + (de.Attributes.Count > 0 ? de.Attributes[0].FirstChild.InnerText : "") + "\n" + de.InnerText+";";
					}

					// Example: subcode "S", reason "R" and no detail give "S;R\n;", and the method
					// returns "NOK;S;R\n;;". With no subcode the code name is used.
					string exString = (faultException.Code.SubCode != null ? faultException.Code.SubCode.Name : faultException.Code.Name)+';'+ faultException.Reason.ToString() + SoapExceptionDetails+';';
					rep.Write(exString);
					rep.Flush();
					rep.Close();
                    Mica.Instance.Terminer();
                    return "NOK;" + exString + ";";				
                }

				// Both branches return, so the body runs once: the message returned is the inner
				// exception's when there is one, otherwise the exception's own.
				Exception innerException = ex;
				while (innerException != null)
				{
					rep.Write(innerException.Message);
					rep.WriteLine(rep.NewLine);
					rep.Flush();
					rep.Close();

					if (innerException.InnerException != null)
					{
						innerException = innerException.InnerException;
                        Mica.Instance.Terminer();
                        return "NOK;" + innerException.Message + ";";
					}
                    Mica.Instance.Terminer();
                    return "NOK;"+ innerException.Message + ";";
                }
            }
            // Reached only when TeledeclarerMT returned; MICA is closed before the response is
            // written.
            Mica.Instance.Terminer();
            XmlSerializer teledeclarrmtSer = new XmlSerializer(typeof(type_teledeclarerMTResponse));
			FileStream teledeclarrmtStream = new FileStream(fichierreponse, FileMode.Create);
			teledeclarrmtSer.Serialize(teledeclarrmtStream, teledeclarrmt);
			teledeclarrmtStream.Dispose();

			return "OK";
		}

        /// <summary>
        /// Returns "value;Identique;" when the certificate CN equals numseriecps, "value;Present;"
        /// when numseriecps is empty and "value;Different;" for another card. It returns
        /// ";Absent;" on any exception, including an empty card list.
        /// </summary>
        public static string verifcps(string numseriecps)
        {
            try
            {
                TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] { "Log_SV" };

                var CPSList = TLSi_AssertionLibrary.AssertionFactory.CpsList;

                // Example: a Nom of "CN=123+O=A, C=B" becomes "CN;123;O;A; C;B", and the split
                // gives CN, 123, O, A, " C", B.
                var lignenom = (CPSList[0]).Nom.Replace('+', ';').Trim();
                lignenom = lignenom.Replace(',', ';');
                lignenom = lignenom.Replace('=', ';');
                var valcps = lignenom.Split(';');
                string carstock = "";

                int i = 0;
                // Runs at least once and stops after taking the token that follows the first "CN",
                // or when i reaches the last index; the example yields carstock "123". A Nom that
                // is only "CN" makes the next index throw, giving ";Absent;".
                do
                {
                    if (valcps[i].Trim() == "CN")
                    {
                        i += 1;
                        carstock = valcps[i].Trim();

                    }
                    i += 1;
                } while ((carstock.Length == 0) && i < (valcps.Length - 1));

            

            // Equal values, including both empty, give "Identique". A null numseriecps fails the
            // Length check below and comes back as ";Absent;".
            if (numseriecps == carstock)
                    return numseriecps + ";Identique;";

                if ((numseriecps.Length == 0) && (carstock.Length != 0))
                    return carstock + ";Present;";


                // Reached when numseriecps is non-empty and differs from the CN; if no CN was
                // found this gives ";Different;".
                return carstock + ";Different;";
            }
            catch (Exception e){
                return ";Absent;";
            }
      

        }
        /// <summary>
        /// Builds a factory from the first CPS and Vitale cards with the reset flag true, and
        /// returns the text of its AssertionPS; any exception is returned as its message.
        /// </summary>
        public static string verifsigncps()
        {
            try
            {
                TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] { "Log_SV" };

                var CPSList = TLSi_AssertionLibrary.AssertionFactory.CpsList;
                var VitaleList = TLSi_AssertionLibrary.AssertionFactory.VitaleList;


                TLSi_AssertionLibrary.AssertionFactory factory = new TLSi_AssertionLibrary.AssertionFactory(
                    CPSList[0],
                    VitaleList[0],
                    true,"");
                   
                return factory.AssertionPS.ToString();
            }
            catch (Exception e)
            {
                return e.Message;
            }


        }

        public static string verifvitale(string numserie)
        {
            // This method has no try, so an error while reading the card list reaches the caller,
            // unlike in verifcps.
            TLSi_AssertionLibrary.AssertionFactory.LecteursGalss = new[] { "Log_SV" };

            var VitaleList = TLSi_AssertionLibrary.AssertionFactory.VitaleList;

            // Example: when the card serial is "X" and numserie is "Y", State becomes Different.
            // An empty card serial leaves State as read; no card in the reader gives ";Absent;".
            if (VitaleList.Count == 0)
                return ";Absent;";
            if ((VitaleList[0].Serial.Length != 0) && (numserie != VitaleList[0].Serial))
                VitaleList[0].State = CarteVitaleState.Different;

            // Example: serial "X" with state Different gives "X;Different;".
            return VitaleList[0].Serial+';'+ VitaleList[0].State+";";
        }
    }
}
