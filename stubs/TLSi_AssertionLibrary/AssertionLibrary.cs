// Stand-in for TLSi_AssertionLibrary, the outside library that builds the card assertions sent
// with each teleservice request. It works over Assembly_MICA and its card stand-in (stubs/mica).
// The CPS holder code is taken from the environment variable CODE_PORTEUR_CPS (a setting: a
// stand-in has no PIN pad); a missing or wrong code gives the card's error.
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.ServiceModel.Description;
using System.ServiceModel.Dispatcher;
using System.Xml;
using System.Xml.Linq;
using Assembly_MICA;

namespace TLSi_AssertionLibrary
{
    public enum CarteVitaleState { Present, Identique, Different, Absent }

    public class Cps
    {
        public string Lecteur { get; set; }
        public string Serial { get; set; }
        /// <summary>The card holder's name as a DN; its CN is the card serial.</summary>
        public string Nom { get { return "CN=" + Serial; } }
    }

    public class CarteVitale
    {
        public string Lecteur { get; set; }
        public string Serial { get; set; }
        public CarteVitaleState State { get; set; }
    }

    /// <summary>Serializable: Mono's WCF client proxy carries the inspector's exception across a remoting boundary.</summary>
    [Serializable]
    public class AssertionException : Exception
    {
        public string erreur;

        public AssertionException(string erreur) : base(erreur)
        {
            this.erreur = erreur;
        }

        protected AssertionException(System.Runtime.Serialization.SerializationInfo info, System.Runtime.Serialization.StreamingContext context)
            : base(info, context)
        {
            erreur = Message;
        }
    }

    public class Mica
    {
        public static readonly Mica Instance = new Mica();

        public void Terminer()
        {
            MICA.Terminer();
        }
    }

    public class AssertionFactory
    {
        public static string[] LecteursGalss = { "Log_SV" };

        public bool avecSignatureVitale;

        readonly Cps cps;
        readonly CarteVitale vitale;
        readonly string adrinfo;

        public AssertionFactory(Cps cps, CarteVitale vitale, bool razCodePorteur, string adrinfo)
        {
            this.cps = cps;
            this.vitale = vitale;
            this.adrinfo = adrinfo;
            if (razCodePorteur)
                MICA.Terminer();
        }

        /// <summary>The CPS cards in the readers: empty when none is in.</summary>
        public static List<Cps> CpsList
        {
            get
            {
                var liste = new List<Cps>();
                MICA.Init();
                foreach (string lecteur in LecteursGalss)
                {
                    string serie = "";
                    MICA.ControlePresenceCarteCPS(lecteur, ref serie, out Etat_Carte etat);
                    if (etat != Etat_Carte.absente && serie.Length > 0 && !liste.Exists(c => c.Serial == serie))
                        liste.Add(new Cps { Lecteur = lecteur, Serial = serie });
                }
                return liste;
            }
        }

        /// <summary>The Vitale cards in the readers: empty when none is in.</summary>
        public static List<CarteVitale> VitaleList
        {
            get
            {
                var liste = new List<CarteVitale>();
                MICA.Init();
                foreach (string lecteur in LecteursGalss)
                {
                    string serie = "";
                    MICA.ControlePresenceCarteVitale(lecteur, ref serie, out Etat_Carte etat);
                    if (etat != Etat_Carte.absente && serie.Length > 0 && !liste.Exists(c => c.Serial == serie))
                        liste.Add(new CarteVitale { Lecteur = lecteur, Serial = serie, State = CarteVitaleState.Present });
                }
                return liste;
            }
        }

        static List<T_Attribute> Attributs(string adrinfo)
        {
            if (string.IsNullOrEmpty(adrinfo))
                return null;
            string[] champs = adrinfo.Split(';');
            var attributs = new List<T_Attribute> { new T_Attribute("identifiantFacturation", champs[0]) };
            if (champs.Length > 1 && champs[1].Length > 0)
                attributs.Add(new T_Attribute("codeSpecialiteAMO", champs[1]));
            return attributs;
        }

        static string Erreur(string contexte, ushort rc)
        {
            switch (rc)
            {
                case 0xA000: return contexte + " : carte CPS absente";
                case 0xA001: return contexte + " : carte Vitale absente";
                case 0xA002: return contexte + " : code porteur CPS faux";
                case 0xA003: return contexte + " : code porteur CPS non renseigné";
                default: return string.Format("{0} : erreur {1:X4}", contexte, rc);
            }
        }

        /// <summary>The CPS card's signed assertion; throws AssertionException when it can't be made.</summary>
        public XDocument AssertionPS
        {
            get
            {
                if (cps == null)
                    throw new AssertionException(Erreur("Assertion PS", 0xA000));
                string serie = "";
                ushort rc = MICA.AssertionSigneeCPS(cps.Lecteur, Environment.GetEnvironmentVariable("CODE_PORTEUR_CPS"),
                    Attributs(adrinfo), out string assertion, out ushort longueur, ref serie);
                if (rc != 0)
                    throw new AssertionException(Erreur("Assertion PS", rc));
                if (serie != cps.Serial)
                    throw new AssertionException("Assertion PS : la carte CPS a changé");
                return XDocument.Parse(assertion);
            }
        }

        /// <summary>The Vitale card's assertion, signed by the CPS card.</summary>
        public XDocument AssertionVitale
        {
            get
            {
                if (vitale == null)
                    throw new AssertionException(Erreur("Assertion Vitale", 0xA001));
                string serie = "";
                ushort rc = MICA.AssertionVitale(vitale.Lecteur, cps.Lecteur, null, null, out string assertion, out ushort longueur, ref serie);
                if (rc != 0)
                    throw new AssertionException(Erreur("Assertion Vitale", rc));
                if (serie != vitale.Serial)
                    throw new AssertionException("Assertion Vitale : la carte Vitale a changé");
                return XDocument.Parse(assertion);
            }
        }
    }

    /// <summary>
    /// Endpoint behaviour that puts the CPS assertion, and the Vitale one when the factory asks for
    /// it, into the WS-Security header of every outgoing message.
    /// </summary>
    public class AssertionMessageInspector : IEndpointBehavior, IClientMessageInspector
    {
        public const string NamespaceSecurite = "http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd";

        readonly AssertionFactory factory;

        public AssertionMessageInspector(AssertionFactory factory)
        {
            this.factory = factory;
        }

        class EnteteSecurite : MessageHeader
        {
            readonly List<XDocument> assertions;
            public EnteteSecurite(List<XDocument> assertions) { this.assertions = assertions; }
            public override string Name { get { return "Security"; } }
            public override string Namespace { get { return NamespaceSecurite; } }
            protected override void OnWriteHeaderContents(XmlDictionaryWriter writer, MessageVersion messageVersion)
            {
                foreach (XDocument assertion in assertions)
                    assertion.Root.WriteTo(writer);
            }
        }

        public object BeforeSendRequest(ref Message request, IClientChannel channel)
        {
            var assertions = new List<XDocument> { factory.AssertionPS };
            if (factory.avecSignatureVitale)
                assertions.Add(factory.AssertionVitale);
            int existant;
            while ((existant = request.Headers.FindHeader("Security", NamespaceSecurite)) >= 0)
                request.Headers.RemoveAt(existant);
            request.Headers.Add(new EnteteSecurite(assertions));
            return null;
        }

        public void AfterReceiveReply(ref Message reply, object correlationState) { }

        public void AddBindingParameters(ServiceEndpoint endpoint, BindingParameterCollection bindingParameters) { }

        public void ApplyClientBehavior(ServiceEndpoint endpoint, ClientRuntime clientRuntime)
        {
            clientRuntime.MessageInspectors.Add(this);
        }

        public void ApplyDispatchBehavior(ServiceEndpoint endpoint, EndpointDispatcher endpointDispatcher) { }

        public void Validate(ServiceEndpoint endpoint) { }
    }
}
