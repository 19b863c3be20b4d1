/*
 * Obtains signed assertions from a CPS card and a Vitale card through the MICA library and returns
 * them as XML documents. The constructor stores the card resources, the expected Vitale serial
 * number and optional billing data. It also uses the static CodePorteurPrecedent to decide whether
 * a PIN must be asked for. AssertionPS reuses that PIN across instances, prompts through
 * SaisieCodePorteur when none is held, and throws MicaException on any nonzero MICA return code.
 * AssertionVitale needs no PIN but fails when the card's serial number differs from the one known
 * before the call.
 */
using System;
using System.Collections.Generic;
using Assembly_MICA;
using System.Xml.Linq;

namespace WelnoVik
{
    class AssertionFactory
    {
        /// <summary>
        /// Return codes from MICA compared in AssertionPS; the two code errors keep the stored PIN,
        /// while the absent-card code clears it.
        /// </summary>
        static ushort MICA_ERR_CODE_NONRENS = 40963;
        static ushort MICA_ERR_CODE_FAUX = 40962;
        static ushort MICA_ERR_CPS_ABSENTE = 40960;
        /// <summary>
        /// Seconds after tempsAssertionPS during which the stored CPS serial is kept; once
        /// exceeded, numSerieCPS is cleared before the next MICA call.
        /// </summary>
        static double DELAI_VALIDITE_ASSERTION_PS = 20.0;
        static double DELAI_VALIDITE_ASSERTION_VITALE = 30.0;

        /// <summary>
        /// numSerieCPS starts empty and is filled by MICA through ref; numSerieVitale starts as the
        /// serial given to the constructor and is checked against the card in AssertionVitale.
        /// </summary>
        string ressourceCPS, ressourceVitale, numSerieCPS, numSerieVitale;
        /// <summary>
        /// True when a PIN is already held, so AssertionPS skips the dialog; set false after any
        /// failed MICA call.
        /// </summary>
        bool codePorteurSaisi;
        DateTime tempsAssertionPS, tempsAssertionVitale;
        /// <summary>
        /// Semicolon-separated billing data: field 0 is the billing identifier, field 1 the
        /// specialty code; when empty, AssertionPS passes null instead of attributes.
        /// </summary>
        string adrinfos;
        /// <summary>
        /// When true, AssertionVitale returns null without calling MICA.
        /// </summary>
        bool novitale;

        /// <summary>
        /// Static, so the PIN accepted by one instance is reused by every later instance until
        /// cleared; null or empty forces the PIN dialog.
        /// </summary>
        public static string CodePorteurPrecedent = null;

        public AssertionFactory(string ressourceCPS, string ressourceVitale, bool razcodeporteurcps, string NumSerieVitaleInitialeBrute, string _adrinfos, bool _novitale)
        {
            this.ressourceCPS = ressourceCPS;
            this.ressourceVitale = ressourceVitale;
            adrinfos = _adrinfos;
            numSerieCPS = "";
            novitale = _novitale;
            numSerieVitale = NumSerieVitaleInitialeBrute;
            codePorteurSaisi = true;
            // Clearing the shared PIN here makes the check below set codePorteurSaisi to false, so
            // the next AssertionPS call prompts again.
            if (razcodeporteurcps)
            {
                CodePorteurPrecedent = "";
            }
            if (String.IsNullOrEmpty(CodePorteurPrecedent))
                codePorteurSaisi = false;
        }

        /// <summary>
        /// Builds the same two attributes that AssertionPS sends from adrinfos, as an
        /// AttributeStatement XML fragment, with the values placed into the markup as given.
        /// </summary>
        public string adrstring(string identifianfacturation, string codespeciaamo)
        {
            string adrstring = "<AttributeStatement><Attribute Name=\"identifiantFacturation\">"
                            + "<AttributeValue>" + identifianfacturation + "</AttributeValue></Attribute>"
                            + "<Attribute Name=\"codeSpecialiteAMO\">"
                            + "<AttributeValue>" + codespeciaamo + "</AttributeValue></Attribute></AttributeStatement>";
            return adrstring;
        }

        public XDocument AssertionPS
        {
            get
            {
                String codePorteur = "";
                if (!String.IsNullOrEmpty(CodePorteurPrecedent))
                    codePorteur = CodePorteurPrecedent;
                String assertion = "";
                UInt16 rc;
                SaisieCodePorteur dlg;
                UInt16 tailleAssertion = 0;

                do
                {
                    if (!codePorteurSaisi)
                    {
                        // The PIN is read from CodePin right after the dialog is constructed; an
                        // empty entry clears the shared PIN and aborts with the not-entered code.
                        dlg = new SaisieCodePorteur();
                        codePorteur = dlg.CodePin;
                        if (String.IsNullOrEmpty(codePorteur))
                        {
                            CodePorteurPrecedent = "";
                            throw new MicaException("Pas de code porteur CPS", MICA_ERR_CODE_NONRENS);
                        }
                    }
                    // Si le nouveau nÂ° de serie CPS obtenu sur la premiÃ¨re CPS lue
                    // est identique au prÃ©cÃ©dent, il n'est pas nÃ©cessaire de recrÃ©er
                    // une assertion qui est valable pendant 20 s
                    if (tempsAssertionPS.AddSeconds(DELAI_VALIDITE_ASSERTION_PS).CompareTo(DateTime.Now) < 0)
                        numSerieCPS = "";
                    // Trace: a first call at t=0 learns the serial, which differs from the empty
                    // value, so tempsAssertionPS becomes 0. At t=10 the same serial returns and
                    // the timestamp stays 0. At t=25 the 20 s window has passed, so the serial is
                    // cleared, comes back different from empty, and the timestamp moves to 25.
                    string ancienNumSerieCPS = numSerieCPS;
                    if (String.IsNullOrEmpty(adrinfos))
                        rc = MICA.AssertionSigneeCPS(ressourceCPS, codePorteur, null,
                            out assertion, out tailleAssertion, ref numSerieCPS);
                    else
                    {
                        List<T_Attribute> attrs = new List<T_Attribute>();
                        string[] atrs = null;
                        // adrinfos needs at least one ';' or atrs[1] throws
                        // IndexOutOfRangeException. Only the value "80" is sent under the
                        // codeSpecialiteAMO name; other values go under codeSpecialite.
                        atrs = adrinfos.Split(';');
                        attrs.Add(new T_Attribute("identifiantFacturation", atrs[0]));
                        if (atrs[1].Equals("80"))
                            attrs.Add(new T_Attribute("codeSpecialiteAMO", atrs[1]));
                        else
                            attrs.Add(new T_Attribute("codeSpecialite", atrs[1]));
                        rc = MICA.AssertionSigneeCPS(ressourceCPS, codePorteur, attrs,
                            out assertion, out tailleAssertion, ref numSerieCPS);
                    }
                    Console.WriteLine("Assertion PS, rc={0:X4}, longueur={1}, assertion= {2}",
                                    rc, tailleAssertion, assertion);
                    // Each pass either succeeds, which sets codePorteurSaisi and ends the loop, or
                    // throws, so the body runs once per call.
                    if (rc == 0)
                    {
                        codePorteurSaisi = true;
                        CodePorteurPrecedent = codePorteur;
                        if (!ancienNumSerieCPS.Equals(numSerieCPS))
                            tempsAssertionPS = DateTime.Now;
                    }
                    else
                    {
                        codePorteurSaisi = false;
                        if (rc == MICA_ERR_CPS_ABSENTE)
                        {
                            CodePorteurPrecedent = "";
                            throw new MicaException("Carte CPS Absente", MICA_ERR_CPS_ABSENTE);
                        }
                        // A wrong or unentered code keeps the stored PIN while any other error
                        // clears it; codePorteurSaisi is already false, so this instance prompts
                        // on its next call either way.
                        if (rc != MICA_ERR_CODE_NONRENS && rc != MICA_ERR_CODE_FAUX)
                            CodePorteurPrecedent = "";
                        throw new MicaException("Assertion PS", rc);
                    }
                } while (!codePorteurSaisi);

                return XDocument.Parse(assertion);
            }
        }

        public XDocument AssertionVitale
        {
            get
            {
                if (novitale) return null;
                // With billing data present, an empty expected serial means no Vitale assertion is
                // requested.
                if (string.IsNullOrEmpty(numSerieVitale) && !string.IsNullOrEmpty(adrinfos))
                    return null;
                string assertion = null;
                UInt16 tailleAssertion = 0;
                string ancienNumSerieVitale = numSerieVitale;
                UInt16 rc = MICA.AssertionVitale(ressourceVitale, ressourceCPS, null, null,
                      out assertion, out tailleAssertion, ref numSerieVitale);
                Console.WriteLine("Assertion Vitale, rc={0:X4}, longueur={1}, assertion= {2}",
                    rc, tailleAssertion, assertion);
                if (rc != 0)
                    throw new MicaException("Assertion Vitale", rc);
                // The serial returned by MICA through ref must equal the one known before the
                // call; a different card throws with code 2 even though MICA returned 0.
                if (!ancienNumSerieVitale.Equals(numSerieVitale))
                    throw new MicaException("Assertion Vitale !", 2);
                tempsAssertionVitale = DateTime.Now;
                return XDocument.Parse(assertion);
            }
        }
    }
}
