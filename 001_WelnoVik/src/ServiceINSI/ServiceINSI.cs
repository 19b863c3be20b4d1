#pragma warning disable 1591
// Service proxy written by hand in the style of the generated ones (XmlSerializer types, WCF client).
// The endpoint address comes from the calling program's configuration.

namespace WelnoVik.ServiceINSI {
    using System.ServiceModel;
    using System.Xml.Serialization;

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    public partial class IdentiteStringRef {
        /// <summary>
        /// R goes out as an attribute and Value as the element's text, so an IDAM element carries
        /// both on one node rather than as two child elements.
        /// </summary>
        [XmlAttribute()] public string R { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    public partial class LOGICIEL {
        public IdentiteStringRef IDAM { get; set; }
        public string Version { get; set; }
        public string Instance { get; set; }
        public string Nom { get; set; }
    }

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    [XmlRoot(Namespace="urn:siram:lps:ctxlps", IsNullable=false)]
    public partial class ContexteLPS {
        public string Id { get; set; }
        /// <summary>
        /// XmlSerializer writes this as xs:dateTime, and the DateTime kind decides the offset: Utc
        /// gets a trailing Z, Local gets the machine offset, Unspecified gets none.
        /// </summary>
        public System.DateTime Temps { get; set; }
        public string Emetteur { get; set; }
        public LOGICIEL LPS { get; set; }
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlRoot("MessageID", Namespace="http://www.w3.org/2005/08/addressing", IsNullable=false)]
    public partial class AttributedURIType : System.Xml.Serialization.IXmlSerializable {
        /// <summary>
        /// The XmlRoot name is ignored in the header, where the name comes from the MessageID field
        /// of each message contract.
        /// </summary>
        public string Value { get; set; }

        // Written as the element's text, as WS-Addressing reads it, by either serializer.
        System.Xml.Schema.XmlSchema System.Xml.Serialization.IXmlSerializable.GetSchema() {
            return null;
        }

        void System.Xml.Serialization.IXmlSerializable.ReadXml(System.Xml.XmlReader reader) {
            // ReadElementContentAsString takes the element's text and moves the reader past its
            // end tag; child elements inside MessageID make it throw.
            this.Value = reader.ReadElementContentAsString();
        }

        void System.Xml.Serialization.IXmlSerializable.WriteXml(System.Xml.XmlWriter writer) {
            // A null Value writes no text, so the header still goes out as an empty element.
            writer.WriteString(this.Value);
        }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    [XmlRoot(Namespace="urn:siram:bam:ctxbam", IsNullable=false)]
    public partial class ContexteBAM {
        public string Id { get; set; }
        public System.DateTime Temps { get; set; }
        public string Emetteur { get; set; }
        public System.DateTime DateRef { get; set; }
        /// <summary>
        /// XmlSerializer pairs this flag with DateRef: while false, no DateRef element is written
        /// even though DateRef holds DateTime.MinValue by default; on reading, it is set true only
        /// when the element was present.
        /// </summary>
        [XmlIgnore()] public bool DateRefSpecified { get; set; }
        public Couverture COUVERTURE { get; set; }
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class Couverture {
        public string GrandRegime { get; set; }
        public string Organisme { get; set; }
        public string CodeCentre { get; set; }
        public Assure ASSURE { get; set; }
        public Beneficiaire1 BENEFICIAIRE { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class Assure {
        public NIR Id { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class NIR {
        public string Num { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class Beneficiaire1 {
        public NIRCertifie Nir { get; set; }
        public string DateNai { get; set; }
        /// <summary>
        /// The schema type is xs:integer, but the value is held as a string.
        /// </summary>
        [XmlElement(DataType="integer")] public string Rang { get; set; }
        public string Porteur { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class NIRCertifie {
        public string Num { get; set; }
        public string Cle { get; set; }
        /// <summary>
        /// DataType date keeps only the calendar day, so any time of day in this value is dropped
        /// on writing; DateCertificationSpecified below controls whether the element is written at
        /// all, as with DateRef.
        /// </summary>
        [XmlElement(DataType="date")] public System.DateTime DateCertification { get; set; }
        [XmlIgnore()] public bool DateCertificationSpecified { get; set; }
    }

    [XmlType(Namespace="urn:oasis:names:tc:SAML:2.0:assertion")]
    public partial class AssertionType {
        /// <summary>
        /// XmlAnyElement keeps every child as a raw XmlElement, so assertion content passes through
        /// unchanged without being mapped to typed members.
        /// </summary>
        [XmlAnyElement()] public System.Xml.XmlElement[] Any { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class TraitsDIdentite1 {
        /// <summary>
        /// Kept apart from TraitsDIdentite because this body for the traits search has no
        /// ListePrenom and declares DateNaissance before Sexe.
        /// </summary>
        public string NomNaissance { get; set; }
        public string Prenom { get; set; }
        public string DateNaissance { get; set; }
        public string Sexe { get; set; }
        public string LieuNaissance { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class Matricule {
        public string NumIdentifiant { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class Beneficiaire {
        public string NomNaissance { get; set; }
        public string DateNaissance { get; set; }
        public string RangNaissance { get; set; }
        /// <summary>
        /// The same Matricule shape serves for two identifiers here, one under MatriculeOD and one
        /// under MatriculeIndividu.
        /// </summary>
        public Matricule MatriculeOD { get; set; }
        public Matricule MatriculeIndividu { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class CompteRendu {
        /// <summary>
        /// The client methods return Resultat without looking at CR, so callers must read CodeCR
        /// and LibelleCR themselves to tell a match from a refusal.
        /// </summary>
        public string CodeCR { get; set; }
        public string LibelleCR { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class INSActif {
        public Matricule IdIndividu { get; set; }
        public string OID { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class TraitsDIdentite {
        public string NomNaissance { get; set; }
        public string Prenom { get; set; }
        public string ListePrenom { get; set; }
        public string Sexe { get; set; }
        public string DateNaissance { get; set; }
        public string LieuNaissance { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class Individu {
        public INSActif INSACTIF { get; set; }
        public TraitsDIdentite TIQ { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class Resultat {
        public CompteRendu CR { get; set; }
        public Individu INDIVIDU { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class rechercherInsAvecTraitsIdentite {
        /// <summary>
        /// The four header fields are repeated in all three request contracts; the Name sets the
        /// header element to Security in the WS-Security namespace instead of the field name.
        /// </summary>
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        /// <summary>
        /// With IsWrapped=false, RECSANSVITALE becomes the direct child of the SOAP Body, with no
        /// operation wrapper element around it.
        /// </summary>
        [MessageBodyMember(Namespace="http://www.cnamts.fr/ServiceIdentiteNational", Order=0)] public TraitsDIdentite1 RECSANSVITALE;
    }

    [MessageContract(IsWrapped=false)]
    public partial class rechercherInsAvecCarteVitale {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        [MessageBodyMember(Namespace="http://www.cnamts.fr/ServiceIdentiteNational", Order=0)] public Beneficiaire RECVITALE;
    }

    [XmlType(Namespace="http://www.cnamts.fr/ServiceIdentiteNational")]
    public partial class IdentiteAVerifier {
        /// <summary>
        /// IdIndividu and OID name the identifier being checked, and TIQ carries the traits it is
        /// checked against.
        /// </summary>
        public Matricule IdIndividu { get; set; }
        public string OID { get; set; }
        public TraitsDIdentite TIQ { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class verifierIns {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        [MessageBodyMember(Namespace="http://www.cnamts.fr/ServiceIdentiteNational", Order=0)] public IdentiteAVerifier INSVERIF;
    }

    [MessageContract(IsWrapped=false)]
    public partial class rechercherInsResponse {
        /// <summary>
        /// All three operations return this same type; its one body member is read straight from
        /// the SOAP Body, as the requests are unwrapped too.
        /// </summary>
        [MessageBodyMember(Namespace="http://www.cnamts.fr/ServiceIdentiteNational", Order=0)] public Resultat Resultat;
    }

    /// <summary>
    /// The parameterless client looks up its endpoint by this ConfigurationName, so the contract
    /// attribute of the endpoint in the calling program's configuration must read
    /// ServiceINSI.CIRService exactly.
    /// </summary>
    [ServiceContract(Namespace="http://www.cnamts.fr/ServiceIdentiteNational", ConfigurationName="ServiceINSI.CIRService")]
    public interface CIRService {
        /// <summary>
        /// ReplyAction="*" accepts a reply with any action. SupportFaults with the XmlElement fault
        /// contract lets a SOAP fault surface as FaultException&lt;XmlElement&gt; carrying the raw
        /// detail element.
        /// </summary>
        [OperationContract(Action="http://www.cnamts.fr/ServiceIdentiteNational/rechercherInsAvecTraitsIdentite", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        rechercherInsResponse rechercherInsAvecTraitsIdentite(rechercherInsAvecTraitsIdentite request);

        [OperationContract(Action="http://www.cnamts.fr/ServiceIdentiteNational/rechercherInsAvecCarteVitale", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        rechercherInsResponse rechercherInsAvecCarteVitale(rechercherInsAvecCarteVitale request);

        [OperationContract(Action="http://www.cnamts.fr/ServiceIdentiteNational/verifierIns", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        rechercherInsResponse verifierIns(verifierIns request);

    }

    public partial class CIRServiceClient : ClientBase<CIRService>, CIRService {

        /// <summary>
        /// Everything comes from the base constructor, which reads the endpoint from configuration.
        /// </summary>
        public CIRServiceClient() {
        }

        /// <summary>
        /// The explicit implementation passes the message contract to the channel; the public
        /// overload below reaches it by casting this to CIRService, since an explicit member is not
        /// callable through the class.
        /// </summary>
        rechercherInsResponse CIRService.rechercherInsAvecTraitsIdentite(rechercherInsAvecTraitsIdentite request) {
            return base.Channel.rechercherInsAvecTraitsIdentite(request);
        }

        public Resultat rechercherInsAvecTraitsIdentite(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, ContexteBAM ContexteBAM, TraitsDIdentite1 traits) {
            rechercherInsAvecTraitsIdentite inValue = new rechercherInsAvecTraitsIdentite();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.ContexteBAM = ContexteBAM;
            inValue.RECSANSVITALE = traits;
            // Only Resultat is handed back, so the response carries nothing else for the caller;
            // any fault or transport error thrown by the channel passes through unchanged.
            return ((CIRService)(this)).rechercherInsAvecTraitsIdentite(inValue).Resultat;
        }

        rechercherInsResponse CIRService.rechercherInsAvecCarteVitale(rechercherInsAvecCarteVitale request) {
            return base.Channel.rechercherInsAvecCarteVitale(request);
        }

        /// <summary>
        /// Same flow as the traits search, with the card-holder data as the RECVITALE body.
        /// </summary>
        public Resultat rechercherInsAvecCarteVitale(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, ContexteBAM ContexteBAM, Beneficiaire beneficiaire) {
            rechercherInsAvecCarteVitale inValue = new rechercherInsAvecCarteVitale();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.ContexteBAM = ContexteBAM;
            inValue.RECVITALE = beneficiaire;
            return ((CIRService)(this)).rechercherInsAvecCarteVitale(inValue).Resultat;
        }

        rechercherInsResponse CIRService.verifierIns(verifierIns request) {
            return base.Channel.verifierIns(request);
        }

        /// <summary>
        /// Same flow again, sending the identity under INSVERIF; the answer comes back in the same
        /// Resultat shape as the two searches.
        /// </summary>
        public Resultat verifierIns(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, ContexteBAM ContexteBAM, IdentiteAVerifier identite) {
            verifierIns inValue = new verifierIns();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.ContexteBAM = ContexteBAM;
            inValue.INSVERIF = identite;
            return ((CIRService)(this)).verifierIns(inValue).Resultat;
        }
    }
}
