/*
 * Describes a SOAP service with two operations and its WCF client. TeledeclarerMT sends a
 * type_teledeclarerMT and gets back a REPMTRAIT, and LireMT sends an SI_REQMT query and gets back
 * an SI_INFOMT with beneficiary and IMT details. Both put a SecurityHeaderType, ContexteLPS,
 * MessageID and ContexteBAM in SOAP headers. DMTServiceClient packs the caller's objects into the
 * message, sends it on the channel built from configuration and returns the body of the reply.
 * Unlike the other proxies, Security here is one open element rather than an array of assertions.
 */
#pragma warning disable 1591
// Service proxy written by hand in the style of the generated ones (XmlSerializer types, WCF client).
// The endpoint address comes from the calling program's configuration.

namespace WelnoVik.ServiceDMT {
    using System.ServiceModel;
    using System.Xml.Serialization;

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    public partial class IdentiteStringRef {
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
        public System.DateTime Temps { get; set; }
        public string Emetteur { get; set; }
        public LOGICIEL LPS { get; set; }
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlRoot("MessageID", Namespace="http://www.w3.org/2005/08/addressing", IsNullable=false)]
    public partial class AttributedURIType : System.Xml.Serialization.IXmlSerializable {
        public string Value { get; set; }

        // Written as the element's text, as WS-Addressing reads it, by either serializer.
        System.Xml.Schema.XmlSchema System.Xml.Serialization.IXmlSerializable.GetSchema() {
            return null;
        }

        void System.Xml.Serialization.IXmlSerializable.ReadXml(System.Xml.XmlReader reader) {
            this.Value = reader.ReadElementContentAsString();
        }

        void System.Xml.Serialization.IXmlSerializable.WriteXml(System.Xml.XmlWriter writer) {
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
        /// This follows the same Specified rule as in the other proxies: DateRef is written only
        /// when DateRefSpecified is true.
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
        public Beneficiaire BENEFICIAIRE { get; set; }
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
    public partial class Beneficiaire {
        public NIRCertifie Nir { get; set; }
        public string DateNai { get; set; }
        [XmlElement(DataType="integer")] public string Rang { get; set; }
        public string Porteur { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class NIRCertifie {
        public string Num { get; set; }
        public string Cle { get; set; }
        [XmlElement(DataType="date")] public System.DateTime DateCertification { get; set; }
        [XmlIgnore()] public bool DateCertificationSpecified { get; set; }
    }

    [XmlRoot("Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd", IsNullable=false)]
    [XmlType(Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")]
    public partial class SecurityHeaderType {
        /// <summary>
        /// XmlAnyElement and XmlAnyAttribute let the Security header carry whatever children and
        /// attributes the caller builds, written in array order, and keep unknown ones when
        /// reading.
        /// </summary>
        [XmlAnyElement()] public System.Xml.XmlElement[] Any { get; set; }
        [XmlAnyAttribute()] public System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Matricule_SI_REQMT {
        public string Num { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Beneficiaire_SI_REQMT {
        public Matricule_SI_REQMT Nir { get; set; }
        /// <summary>
        /// Nir and NirOD share Matricule_SI_REQMT, each a Num and Cle pair; a null one is left out.
        /// </summary>
        public Matricule_SI_REQMT NirOD { get; set; }
        public string DateNai { get; set; }
        /// <summary>
        /// RangNai is xs:integer on the wire but a string here, and DateNai is free text, so
        /// neither is checked before sending.
        /// </summary>
        [XmlElement(DataType="integer")] public string RangNai { get; set; }
        public Couverture_SI_REQMT COUVERTURE { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Couverture_SI_REQMT {
        public string GrandRegime { get; set; }
        public string Organisme { get; set; }
        public string EntiteGestion { get; set; }
    }

    [XmlType(Namespace="urn:ir:si_reqmt")]
    public partial class SI_REQMT_SI_REQMT {
        public System.DateTime Temps { get; set; }
        /// <summary>
        /// When TempsSpecified is false, Temps is left out of the query.
        /// </summary>
        [XmlIgnore()] public bool TempsSpecified { get; set; }
        public Beneficiaire_SI_REQMT BENEFICIAIRE { get; set; }
    }

    [XmlType(Namespace="urn:ir:si_infomt")]
    public partial class SI_INFOMT_SI_INFOMT {
        /// <summary>
        /// Temps has no Specified flag, so a reply without it leaves DateTime.MinValue.
        /// </summary>
        public System.DateTime Temps { get; set; }
        /// <summary>
        /// MESSAGE holds a Code and Libelle; BENEFICIAIRE holds identifiers, coverage and the IMT
        /// block.
        /// </summary>
        public Message_SI_INFOMT MESSAGE { get; set; }
        public Beneficiaire_SI_INFOMT BENEFICIAIRE { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Message_SI_INFOMT {
        public string Code { get; set; }
        public string Libelle { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Beneficiaire_SI_INFOMT {
        public Matricule_SI_INFOMT Nir { get; set; }
        public Matricule_SI_INFOMT NirOD { get; set; }
        public string DateNai { get; set; }
        [XmlElement(DataType="integer")] public string RangNai { get; set; }
        public Couverture_SI_INFOMT COUVERTURE { get; set; }
        public MedecinTraitant_SI_INFOMT IMT { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Matricule_SI_INFOMT {
        public string Num { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Couverture_SI_INFOMT {
        public string GrandRegime { get; set; }
        public string Organisme { get; set; }
        public string EntiteGestion { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class MedecinTraitant_SI_INFOMT {
        /// <summary>
        /// Identifiant repeats with one element per identifier, each typed as
        /// IdentiteStringRef_SI_INFOMT. That class has the same R attribute and text shape as
        /// IdentiteStringRef but is a separate class in another namespace, so one cannot be passed
        /// for the other.
        /// </summary>
        [XmlElement("Identifiant")] public IdentiteStringRef_SI_INFOMT[] Identifiant { get; set; }
        public string NomUsage { get; set; }
        public string Prenom { get; set; }
        public Telecommunication_SI_INFOMT Telecom { get; set; }
        public Adresse_SI_INFOMT Adresse { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class IdentiteStringRef_SI_INFOMT {
        [XmlAttribute()] public string R { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Telecommunication_SI_INFOMT {
        public string Type { get; set; }
        public string Numero { get; set; }
    }

    [XmlType(Namespace="urn:siram:beneficiaire")]
    public partial class Adresse_SI_INFOMT {
        /// <summary>
        /// Property names are lowercase because they map directly to lowercase element names;
        /// renaming one would change the element read.
        /// </summary>
        public string destinataire { get; set; }
        public string pointRemise { get; set; }
        public string complement { get; set; }
        public string numeroVoie { get; set; }
        public string indiceRepetition { get; set; }
        public string typeVoie { get; set; }
        public string nomVoie { get; set; }
        public string mentionDistribution { get; set; }
        public string codePostal { get; set; }
        public string commune { get; set; }
        public string codePays { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/REPMTRAIT")]
    public partial class REPMTRAIT {
        public string Identification { get; set; }
        public System.DateTime Temps { get; set; }
        /// <summary>
        /// Temps is written only when TempsSpecified is true, and after reading the flag tells
        /// whether it was present.
        /// </summary>
        [XmlIgnore()] public bool TempsSpecified { get; set; }
        public Declaration DECLARATION { get; set; }
        /// <summary>
        /// Nature and Version are attributes of the REPMTRAIT element.
        /// </summary>
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/REPMTRAIT")]
    public partial class Declaration {
        public string Numero { get; set; }
        public Organisme ORGANISME { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/REPMTRAIT")]
    public partial class Organisme {
        public string GrandRegime { get; set; }
        /// <summary>
        /// C# forbids a member named like its enclosing class, so the property is Organisme1 and
        /// XmlElement restores the element name Organisme.
        /// </summary>
        [XmlElement("Organisme")] public string Organisme1 { get; set; }
        public string Nom { get; set; }
        public string CodeCentre { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_donnees_vitale {
        public type_support_carte carte { get; set; }
        public type_contratAMO contratAMO { get; set; }
        public type_beneficiaire beneficiaire { get; set; }
        /// <summary>
        /// niveau is an attribute of the donneesVitale element; carte, contratAMO and beneficiaire
        /// are its children.
        /// </summary>
        [XmlAttribute()] public string niveau { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_support_carte {
        public type_identification_interne identificationInterne { get; set; }
        public type_identification_externe identificationExterne { get; set; }
        [XmlAttribute()] public type_nature nature { get; set; }
        [XmlAttribute()] public type_type_carte type { get; set; }
        /// <summary>
        /// type and modeUseSecure are enum attributes written only when their Specified flags are
        /// true; without the flags each would always go out, with its first member when unset.
        /// </summary>
        [XmlIgnore()] public bool typeSpecified { get; set; }
        [XmlAttribute()] public type_modeUseSecure modeUseSecure { get; set; }
        [XmlIgnore()] public bool modeUseSecureSpecified { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_identification_interne {
        [XmlAttribute()] public string numSerieInterne { get; set; }
        [XmlAttribute()] public string numFabricant { get; set; }
        [XmlAttribute()] public string numApplication { get; set; }
        [XmlAttribute()] public type_version_masque versionMasque { get; set; }
        /// <summary>
        /// versionMasque follows the same Specified rule; the three numbers above are plain string
        /// attributes.
        /// </summary>
        [XmlIgnore()] public bool versionMasqueSpecified { get; set; }
    }

    [XmlType(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant")]
    public partial class type_teledeclarerMTResponse {
        /// <summary>
        /// XmlElement moves REPMTRAIT into its own namespace even though the response type sits in
        /// another; the element is matched by both name and namespace.
        /// </summary>
        [XmlElement(Namespace="http://www.cnamts.fr/REPMTRAIT")] public REPMTRAIT REPMTRAIT { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    [XmlInclude(typeof(type_identifiantNational))]
    [XmlInclude(typeof(type_identifiantType))]
    public partial class type_identifiant {
        /// <summary>
        /// XmlInclude lets the serializer accept the two derived types where type_identifiant is
        /// declared, marking them with xsi:type. cle is an attribute and Value the text.
        /// </summary>
        [XmlAttribute()] public string cle { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_identifiantNational : type_identifiant {
        [XmlAttribute()] public string type { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_identifiantType : type_identifiant {
        [XmlAttribute()] public string type { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_situationFacturation {
        /// <summary>
        /// This property is declared as the derived type_identifiantType itself, so its type
        /// attribute is available here without xsi:type.
        /// </summary>
        public type_identifiantType identifiantFacturation { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_situationExercice {
        public type_situationFacturation situationFacturation { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_porteur {
        public type_situationExercice situationExercice { get; set; }
        /// <summary>
        /// The three name parts are attributes of porteur; situationExercice is its only child
        /// element.
        /// </summary>
        [XmlAttribute()] public string nomPatronymique { get; set; }
        [XmlAttribute()] public string nomMarital { get; set; }
        [XmlAttribute()] public string prenomUsuel { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")]
    public partial class type_donnees_CPS {
        public type_porteur porteur { get; set; }
        [XmlAttribute()] public string niveau { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_naissance {
        [XmlAttribute()] public string rang { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_nomDetaille {
        [XmlAttribute()] public long_civilite civilite { get; set; }
        /// <summary>
        /// civilite goes out only when civiliteSpecified is true; the four name strings are
        /// attributes left out when null.
        /// </summary>
        [XmlIgnore()] public bool civiliteSpecified { get; set; }
        [XmlAttribute()] public string prenom { get; set; }
        [XmlAttribute()] public string nomUsuel { get; set; }
        [XmlAttribute()] public string nomUsage { get; set; }
        [XmlAttribute()] public string nomFamille { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    [XmlInclude(typeof(type_NIRcertifie))]
    public partial class type_NIR {
        /// <summary>
        /// XmlInclude lets a type_NIRcertifie stand where type_NIR is declared.
        /// </summary>
        [XmlAttribute()] public string cle { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_NIRcertifie : type_NIR {
        [XmlAttribute(DataType="date")] public System.DateTime dateCertification { get; set; }
        /// <summary>
        /// dateCertification is an attribute written as a day in yyyy-MM-dd form, and only when
        /// dateCertificationSpecified is true.
        /// </summary>
        [XmlIgnore()] public bool dateCertificationSpecified { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_identite {
        /// <summary>
        /// NIRcertifie is declared as the derived type directly, so it is written as a NIRcertifie
        /// element carrying the cle and dateCertification attributes.
        /// </summary>
        public type_NIRcertifie NIRcertifie { get; set; }
        public type_nomDetaille nomDetaille { get; set; }
        public type_naissance dateNaissance { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_beneficiaire {
        public type_identite identite { get; set; }
        /// <summary>
        /// porteur is a string attribute placed next to the identite child.
        /// </summary>
        [XmlAttribute()] public string porteur { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_organisme {
        /// <summary>
        /// The three codes are attributes of organismeAMO, all optional strings.
        /// </summary>
        [XmlAttribute()] public string codeRegime { get; set; }
        [XmlAttribute()] public string codeCaisse { get; set; }
        [XmlAttribute()] public string codeCentre { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_NIR_cle_required {
        /// <summary>
        /// This has the same text-plus-cle shape as type_NIR, with no derived certified form.
        /// </summary>
        [XmlAttribute()] public string cle { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_contratAMO {
        public type_NIR_cle_required matriculeAssure { get; set; }
        public type_organisme organismeAMO { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public partial class type_identification_externe {
        [XmlAttribute()] public string numSerie { get; set; }
        [XmlAttribute()] public string numSerieCarteARemplacer { get; set; }
    }

    [XmlType(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant")]
    public partial class type_teledeclarerMT {
        /// <summary>
        /// Each XmlElement places its child in its own namespace, so donneesVitale and donneesCPS
        /// differ in namespace from the type_teledeclarerMT element holding them.
        /// </summary>
        [XmlElement(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")] public type_donnees_vitale donneesVitale { get; set; }
        [XmlElement(Namespace="http://www.sesam-vitale.fr/XMLschemas/CPS")] public type_donnees_CPS donneesCPS { get; set; }
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public enum type_nature {
        [XmlEnum("T")] reader,
        [XmlEnum("R")] Desk,
        [XmlEnum("D")] Disquette,
        [XmlEnum("T")] T = reader,
        [XmlEnum("R")] R = Desk,
        [XmlEnum("D")] D = Disquette,
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public enum type_type_carte {
        /// <summary>
        /// XmlEnum maps each member to the digit sent: Item1 goes out as "1" and Item2 as "2"; a
        /// reply with any other text fails to deserialize.
        /// </summary>
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public enum type_modeUseSecure {
        /// <summary>
        /// Item0 is "0" and Item1 is "1"; being the first member, Item0 is also the value an unset
        /// field holds.
        /// </summary>
        [XmlEnum("0")] Item0,
        [XmlEnum("1")] Item1,
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public enum type_version_masque {
        [XmlEnum("1")] Item1,
        [XmlEnum("2")] Item2,
    }

    [XmlType(Namespace="http://www.sesam-vitale.fr/XMLschemas/Vitale")]
    public enum long_civilite {
        /// <summary>
        /// There is no XmlEnum here, so each member is written by its name, for example Madame as
        /// "Madame".
        /// </summary>
        Monsieur,
        Madame,
        Mademoiselle,
    }

    [XmlType(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant")]
    public partial class TeledeclarerMTRequest {
        public type_teledeclarerMT TeledeclarerMT { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class TeledeclarerMTMessage {
        /// <summary>
        /// This is one SecurityHeaderType rather than an array, so the caller supplies the whole
        /// content of the Security element.
        /// </summary>
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public SecurityHeaderType Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        /// <summary>
        /// Because IsWrapped is false, type_teledeclarerMT goes directly in the body, in the
        /// namespace given here.
        /// </summary>
        [MessageBodyMember(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order=0)] public type_teledeclarerMT TeledeclarerMT;
    }

    [MessageContract(IsWrapped=false)]
    public partial class TeledeclarerMTResponseMessage {
        /// <summary>
        /// The reply body is type_teledeclarerMTResponse, whose only member is the REPMTRAIT
        /// report.
        /// </summary>
        [MessageBodyMember(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order=0)] public type_teledeclarerMTResponse TeledeclarerMTResponse;
    }

    [MessageContract(IsWrapped=false)]
    public partial class LireMTMessage {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public SecurityHeaderType Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        /// <summary>
        /// The query body sits in one namespace and the reply's SI_INFOMT in another; each must
        /// match the service for the body to be read.
        /// </summary>
        [MessageBodyMember(Namespace="urn:ir:si_reqmt", Order=0)] public SI_REQMT_SI_REQMT SI_REQMT;
    }

    [MessageContract(IsWrapped=false)]
    public partial class LireMTResponseMessage {
        [MessageBodyMember(Namespace="urn:ir:si_infomt", Order=0)] public SI_INFOMT_SI_INFOMT SI_INFOMT;
    }

    /// <summary>
    /// Endpoint configuration must name this contract string for the parameterless client to find
    /// it.
    /// </summary>
    [ServiceContract(Namespace="http://www.InterRegimes.fr/DeclarationMedecinTraitant", ConfigurationName="ServiceDMT.DMTServicePortType")]
    public interface DMTServicePortType {
        /// <summary>
        /// Action goes out as the SOAP action; faults arrive as FaultException&lt;XmlElement&gt;
        /// carrying the raw detail.
        /// </summary>
        [OperationContract(Action="http://www.InterRegimes.fr/DeclarationMedecinTraitant/TeledeclarerMT", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        TeledeclarerMTResponseMessage TeledeclarerMT(TeledeclarerMTMessage request);

        [OperationContract(Action="http://www.InterRegimes.fr/DeclarationMedecinTraitant/LireMT", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        LireMTResponseMessage LireMT(LireMTMessage request);

    }

    public partial class DMTServiceClient : ClientBase<DMTServicePortType>, DMTServicePortType {

        /// <summary>
        /// The client takes its endpoint from configuration by the contract name and throws if none
        /// or several match.
        /// </summary>
        public DMTServiceClient() {
        }

        TeledeclarerMTResponseMessage DMTServicePortType.TeledeclarerMT(TeledeclarerMTMessage request) {
            // This sends the full message on the channel; the public overload reaches it through a
            // cast.
            return base.Channel.TeledeclarerMT(request);
        }

        /// <summary>
        /// Parameter order here is ContexteLPS, ContexteBAM, Security, MessageID, while LireMT
        /// takes Security before ContexteBAM. All are distinct types, so a swap fails to compile.
        /// </summary>
        public type_teledeclarerMTResponse TeledeclarerMT(ContexteLPS ContexteLPS, ContexteBAM ContexteBAM, SecurityHeaderType Security, AttributedURIType MessageID, type_teledeclarerMT TeledeclarerMT) {
            TeledeclarerMTMessage inValue = new TeledeclarerMTMessage();
            inValue.ContexteLPS = ContexteLPS;
            inValue.ContexteBAM = ContexteBAM;
            inValue.Security = Security;
            inValue.MessageID = MessageID;
            inValue.TeledeclarerMT = TeledeclarerMT;
            // Only the body member is returned; a fault propagates to the caller.
            return ((DMTServicePortType)(this)).TeledeclarerMT(inValue).TeledeclarerMTResponse;
        }

        LireMTResponseMessage DMTServicePortType.LireMT(LireMTMessage request) {
            return base.Channel.LireMT(request);
        }

        /// <summary>
        /// This builds a LireMTMessage the same way, with SI_REQMT as the body.
        /// </summary>
        public SI_INFOMT_SI_INFOMT LireMT(ContexteLPS ContexteLPS, SecurityHeaderType Security, ContexteBAM ContexteBAM, AttributedURIType MessageID, SI_REQMT_SI_REQMT SI_REQMT) {
            LireMTMessage inValue = new LireMTMessage();
            inValue.ContexteLPS = ContexteLPS;
            inValue.Security = Security;
            inValue.ContexteBAM = ContexteBAM;
            inValue.MessageID = MessageID;
            inValue.SI_REQMT = SI_REQMT;
            // Only the SI_INFOMT body member is returned; the reply maps no headers.
            return ((DMTServicePortType)(this)).LireMT(inValue).SI_INFOMT;
        }
    }
}
