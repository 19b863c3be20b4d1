/*
 * Describes a SOAP service and its WCF client: three reads of reference data (referential
 * versions, a tree of motifs, indicative durations by criteria) and CreerFluxAAT, which sends one
 * AvisArretTravail document. Each request message carries a Security array, a ContexteLPS and a
 * MessageID as SOAP headers. CreerFluxAAT adds a ContexteBAM, and the body holds one request
 * object. An AATv2ServiceClient method packs the caller's objects into that message, sends it on
 * the channel built from configuration and returns only the reply body. The header classes are
 * repeated in each proxy namespace, so changing one copy leaves the others as they were.
 */
#pragma warning disable 1591
// Service proxy written by hand in the style of the generated ones (XmlSerializer types, WCF client).
// The endpoint address comes from the calling program's configuration.

namespace WelnoVik.ServiceAATv2 {
    using System.ServiceModel;
    using System.Xml.Serialization;

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    public partial class IdentiteStringRef {
        /// <summary>
        /// XmlAttribute and XmlText together give one element with an attribute and text: R = "x"
        /// and Value = "y" are written as &lt;IDAM R="x"&gt;y&lt;/IDAM&gt;, and a null R leaves the
        /// attribute out.
        /// </summary>
        [XmlAttribute()] public string R { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="urn:siram:lps:ctxlps")]
    public partial class LOGICIEL {
        /// <summary>
        /// Each property is a child element of LPS, written in declaration order; a null one is
        /// left out.
        /// </summary>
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
        /// Temps has no TempsSpecified flag, so it is always written; if the caller never sets it,
        /// DateTime.MinValue goes out as the time.
        /// </summary>
        public System.DateTime Temps { get; set; }
        public string Emetteur { get; set; }
        public LOGICIEL LPS { get; set; }
        /// <summary>
        /// Nature and Version are attributes of the ContexteLPS element rather than children; a
        /// null string leaves the attribute out.
        /// </summary>
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlRoot("MessageID", Namespace="http://www.w3.org/2005/08/addressing", IsNullable=false)]
    public partial class AttributedURIType : System.Xml.Serialization.IXmlSerializable {
        /// <summary>
        /// This is the only member: the explicit IXmlSerializable methods below write it as the
        /// text of the MessageID element, with no child element and no attribute.
        /// </summary>
        public string Value { get; set; }

        // Written as the element's text, as WS-Addressing reads it, by either serializer.
        System.Xml.Schema.XmlSchema System.Xml.Serialization.IXmlSerializable.GetSchema() {
            // Null is the usual answer here; the element's shape is fixed by ReadXml and WriteXml,
            // not by a schema.
            return null;
        }

        void System.Xml.Serialization.IXmlSerializable.ReadXml(System.Xml.XmlReader reader) {
            // ReadElementContentAsString takes the text and also moves the reader past the end
            // tag, leaving it on the next node as the IXmlSerializable contract requires. A reader
            // left inside the element would upset whatever reads the following header or body.
            this.Value = reader.ReadElementContentAsString();
        }

        void System.Xml.Serialization.IXmlSerializable.WriteXml(System.Xml.XmlWriter writer) {
            // Only text is written because the enclosing MessageID element, named by XmlRoot or by
            // the MessageHeader attribute, is opened and closed by the caller of WriteXml. Writing
            // an element here would nest a second one.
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
        /// This follows XmlSerializer's Specified convention: DateRef is written only when
        /// DateRefSpecified is true, and after reading it is true only if the element was there.
        /// Without the flag, the DateTime value type would always go out, as DateTime.MinValue when
        /// unset. XmlIgnore keeps the flag itself out of the XML.
        /// </summary>
        [XmlIgnore()] public bool DateRefSpecified { get; set; }
        public Couverture COUVERTURE { get; set; }
        [XmlAttribute()] public string Nature { get; set; }
        [XmlAttribute()] public string Version { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class Couverture {
        /// <summary>
        /// The three codes are plain strings. ASSURE nests a NIR with Num and Cle, and BENEFICIAIRE
        /// nests a NIRCertifie plus birth data.
        /// </summary>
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
        /// <summary>
        /// DataType integer marks Rang as xs:integer on the wire, while the C# side keeps it a
        /// string.
        /// </summary>
        [XmlElement(DataType="integer")] public string Rang { get; set; }
        public string Porteur { get; set; }
    }

    [XmlType(Namespace="urn:siram:bam:ctxbam")]
    public partial class NIRCertifie {
        public string Num { get; set; }
        public string Cle { get; set; }
        /// <summary>
        /// DataType date writes only the calendar day, in yyyy-MM-dd form, dropping the time of
        /// day. DateCertificationSpecified below decides whether the element is written at all.
        /// </summary>
        [XmlElement(DataType="date")] public System.DateTime DateCertification { get; set; }
        [XmlIgnore()] public bool DateCertificationSpecified { get; set; }
    }

    [XmlType(Namespace="urn:oasis:names:tc:SAML:2.0:assertion")]
    public partial class AssertionType {
        /// <summary>
        /// XmlAnyElement gathers every child element as a raw XmlElement. The caller builds the
        /// assertion XML itself, and it is written out as given, in array order.
        /// </summary>
        [XmlAnyElement()] public System.Xml.XmlElement[] Any { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class VersionsReferentiel {
        public string VersionMotifs { get; set; }
        public string VersionDureesIndicatives { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class MotifUnique {
        public string Code { get; set; }
        public string Libelle { get; set; }
        public string Codification { get; set; }
        public bool NecessitePrecision { get; set; }
        /// <summary>
        /// XmlArray with XmlArrayItem gives a wrapper: sub-motifs sit inside one ListeSousMotifs
        /// element as repeated MotifUnique children. Since MotifUnique contains itself, motifs form
        /// a tree of any depth.
        /// </summary>
        [XmlArray("ListeSousMotifs")] [XmlArrayItem("MotifUnique")] public MotifUnique[] ListeSousMotifs { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class DureeIndicative {
        public string Duree { get; set; }
        public string Unite { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class TypeCritere {
        public string Text { get; set; }
        /// <summary>
        /// XmlElement on an array, unlike XmlArray above, writes no wrapper: each item is a Critere
        /// element directly under its parent. TypeCritere contains itself, so criteria form a tree
        /// whose nodes can each carry a DureeIndicative.
        /// </summary>
        [XmlElement("Critere")] public TypeCritere[] Critere { get; set; }
        public DureeIndicative DureeIndicative { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class MotifDureesIndicatives {
        public string Identification { get; set; }
        public string URL { get; set; }
        [XmlElement("Critere")] public TypeCritere[] Critere { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class ListeDureesIndicatives {
        /// <summary>
        /// This array is also flattened: each MotifDureesIndicatives entry is a sibling element
        /// under ListeDureesIndicatives.
        /// </summary>
        [XmlElement("MotifDureesIndicatives")] public MotifDureesIndicatives[] MotifDureesIndicatives { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetVersionsReferentielRequest {
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetVersionsReferentielResponse {
        /// <summary>
        /// The element name comes from the property as written, GetVersionReferentielReturn, so
        /// renaming the property changes the element the serializer looks for.
        /// </summary>
        public VersionsReferentiel GetVersionReferentielReturn { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetListeMotifsRequest {
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetListeMotifsResponse {
        /// <summary>
        /// Motifs come as repeated GetListeMotifsReturn elements directly in the response object,
        /// each read as one MotifUnique with its own sub-motif tree.
        /// </summary>
        [XmlElement("GetListeMotifsReturn")] public MotifUnique[] GetListeMotifsReturn { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetDureesIndicativesRequest {
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class GetDureesIndicativesResponse {
        public ListeDureesIndicatives GetDureesIndicativesReturn { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class CreerFluxAATv2Request {
        /// <summary>
        /// This is the submit call's body: one AvisArretTravail tree built from the
        /// _SE_AvisArretTravail classes below.
        /// </summary>
        public AvisArretTravail_SE_AvisArretTravail AvisArretTravail { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class AvisDepose {
        public string Identification { get; set; }
        public System.DateTime DateDepot { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class BeneficiaireDepose {
        public string NomBeneficiaire { get; set; }
        public string PrenomBeneficiaire { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class ReponseCreerFluxAAT {
        public AvisDepose AvisArretTravail { get; set; }
        public BeneficiaireDepose Beneficiaire { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class CreerFluxAATv2Response {
        /// <summary>
        /// The reply wraps a ReponseCreerFluxAAT holding an AvisDepose (Identification and
        /// DateDepot) and a BeneficiaireDepose (two name strings).
        /// </summary>
        public ReponseCreerFluxAAT CreerFluxAATiReturn { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class AvisArretTravail_SE_AvisArretTravail {
        public string Identification { get; set; }
        /// <summary>
        /// Temps is always written, having no Specified flag. Type and Info are plain strings with
        /// no check here.
        /// </summary>
        public System.DateTime Temps { get; set; }
        public string Type { get; set; }
        public string Info { get; set; }
        public Beneficiaire_SE_AvisArretTravail Beneficiaire { get; set; }
        public Employeur_SE_AvisArretTravail Employeur { get; set; }
        public Prescripteur_SE_AvisArretTravail Prescripteur { get; set; }
        public Assure_SE_AvisArretTravail Assure { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Beneficiaire_SE_AvisArretTravail {
        public string NIR { get; set; }
        public string NomFamille { get; set; }
        public string NomUsage { get; set; }
        public string Prenom { get; set; }
        public string Qualite { get; set; }
        public string DateNai { get; set; }
        public AdresseDetail_SE_AvisArretTravail AdresseVisite { get; set; }
        public Telecommunication_SE_AvisArretTravail Telephone { get; set; }
        public Assureur_SE_AvisArretTravail Assureur { get; set; }
        public Activite_SE_AvisArretTravail Activite { get; set; }
        public ArretDeTravail_SE_AvisArretTravail ArretDeTravail { get; set; }
        /// <summary>
        /// SortieStandard and SortieException share one type; the caller may fill either, both or
        /// neither, and a null one leaves its element out.
        /// </summary>
        public InformationSortie_SE_AvisArretTravail SortieStandard { get; set; }
        public InformationSortie_SE_AvisArretTravail SortieException { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class AdresseDetail_SE_AvisArretTravail {
        public string PointRemise { get; set; }
        public string Complement { get; set; }
        public string NomVoie { get; set; }
        public string CodePostal { get; set; }
        public string Localite { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class AdresseLigne_SE_AvisArretTravail {
        public string Ligne { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Telecommunication_SE_AvisArretTravail {
        public string Numero { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Assureur_SE_AvisArretTravail {
        public string ORGIR { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Activite_SE_AvisArretTravail {
        public string Statut { get; set; }
        public System.DateTime Fin { get; set; }
        /// <summary>
        /// FinSpecified decides whether Fin is written. The Statut and Info strings are left out
        /// only when null.
        /// </summary>
        [XmlIgnore()] public bool FinSpecified { get; set; }
        public string Info { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Employeur_SE_AvisArretTravail {
        public string RaisonSociale { get; set; }
        public AdresseLigne_SE_AvisArretTravail Adresse { get; set; }
        public Telecommunication_SE_AvisArretTravail Telephone { get; set; }
        public Telecommunication_SE_AvisArretTravail Email { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class ArretDeTravail_SE_AvisArretTravail {
        public string Nature { get; set; }
        public System.DateTime DateDeb { get; set; }
        /// <summary>
        /// DateDeb and DateFin have no Specified flags, so both are always written. Circonstance,
        /// Maladie and Argument are flattened arrays: every item is its own element directly under
        /// ArretDeTravail.
        /// </summary>
        public System.DateTime DateFin { get; set; }
        [XmlElement("Circonstance")] public Circonstance_SE_AvisArretTravail[] Circonstance { get; set; }
        [XmlElement("Maladie")] public Maladie_SE_AvisArretTravail[] Maladie { get; set; }
        [XmlElement("Argument")] public Argument_SE_AvisArretTravail[] Argument { get; set; }
        public RepriseActivite_SE_AvisArretTravail RepriseActivite { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class CodeStringQualifie_SE_AvisArretTravail {
        /// <summary>
        /// This has the same shape as IdentiteStringRef: Q becomes an attribute and Value the
        /// element text, giving for example &lt;Nature Q="x"&gt;y&lt;/Nature&gt;.
        /// </summary>
        [XmlAttribute()] public string Q { get; set; }
        [XmlText()] public string Value { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Circonstance_SE_AvisArretTravail {
        public CodeStringQualifie_SE_AvisArretTravail Nature { get; set; }
        public System.DateTime Date { get; set; }
        /// <summary>
        /// Date goes out only when DateSpecified is true; Nature is written whenever it is
        /// non-null.
        /// </summary>
        [XmlIgnore()] public bool DateSpecified { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Maladie_SE_AvisArretTravail {
        public CodeStringQualifie_SE_AvisArretTravail Classe { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Argument_SE_AvisArretTravail {
        public string Code { get; set; }
        public string Codification { get; set; }
        public string Libelle { get; set; }
        public string Info { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class RepriseActivite_SE_AvisArretTravail {
        public System.DateTime Date { get; set; }
        /// <summary>
        /// Neither date has a Specified flag, so both are written whenever RepriseActivite is set;
        /// a null RepriseActivite drops the whole element.
        /// </summary>
        public System.DateTime DateFin { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class InformationSortie_SE_AvisArretTravail {
        public System.DateTime Date { get; set; }
        /// <summary>
        /// Each Argument item becomes a sibling element after Date, as in ArretDeTravail.
        /// </summary>
        [XmlElement("Argument")] public Argument_SE_AvisArretTravail[] Argument { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Prescripteur_SE_AvisArretTravail {
        public string Nom { get; set; }
        public string Prenom { get; set; }
        /// <summary>
        /// Identite repeats with one qualified code per element, so a single prescriber can carry
        /// several identifiers.
        /// </summary>
        [XmlElement("Identite")] public CodeStringQualifie_SE_AvisArretTravail[] Identite { get; set; }
        public Cadre_SE_AvisArretTravail Cadre { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Cadre_SE_AvisArretTravail {
        public string Code { get; set; }
        public string Libelle { get; set; }
    }

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class Assure_SE_AvisArretTravail {
        public string NIR { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetVersionsReferentielMessage {
        /// <summary>
        /// Name fixes the header element to Security in the WS-Security namespace, while its items
        /// are typed as SAML assertions. ContexteLPS and MessageID are headers in their own
        /// namespaces. The body has one request object and no operation wrapper, since IsWrapped is
        /// false.
        /// </summary>
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        /// <summary>
        /// The request class has no members, so when set the body is just its empty element.
        /// </summary>
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetVersionsReferentielRequest GetVersionsReferentielRequest;
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetVersionsReferentielResponseMessage {
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetVersionsReferentielResponse GetVersionsReferentielResponse;
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetListeMotifsMessage {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetListeMotifsRequest GetListeMotifsRequest;
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetListeMotifsResponseMessage {
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetListeMotifsResponse GetListeMotifsResponse;
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetDureesIndicativesMessage {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetDureesIndicativesRequest GetDureesIndicativesRequest;
    }

    [MessageContract(IsWrapped=false)]
    public partial class GetDureesIndicativesResponseMessage {
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public GetDureesIndicativesResponse GetDureesIndicativesResponse;
    }

    [MessageContract(IsWrapped=false)]
    public partial class CreerFluxAATMessage {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        /// <summary>
        /// Only this message adds ContexteBAM, the coverage and beneficiary header; the three read
        /// messages go without it.
        /// </summary>
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public CreerFluxAATv2Request CreerFluxAATv2Request;
    }

    [MessageContract(IsWrapped=false)]
    public partial class CreerFluxAATResponseMessage {
        [MessageBodyMember(Namespace="http://www.cnamts.fr/CertificatMedical", Order=0)] public CreerFluxAATv2Response CreerFluxAATv2Response;
    }

    /// <summary>
    /// ConfigurationName is the contract name that an endpoint in the application configuration
    /// must give. The client finds its endpoint by this string, so renaming it means changing the
    /// configuration too.
    /// </summary>
    [ServiceContract(Namespace="http://www.cnamts.fr/CertificatMedical", ConfigurationName="ServiceAATv2.AATv2ServicePortType")]
    public interface AATv2ServicePortType {
        /// <summary>
        /// Action goes out as the SOAP action of the request, and ReplyAction "*" accepts any reply
        /// action. SupportFaults with a FaultContract of XmlElement surfaces a SOAP fault as
        /// FaultException&lt;XmlElement&gt; holding the raw detail XML.
        /// </summary>
        [OperationContract(Action="http://www.cnamts.fr/CertificatMedical/GetVersionsReferentiel", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        GetVersionsReferentielResponseMessage GetVersionsReferentiel(GetVersionsReferentielMessage request);

        [OperationContract(Action="http://www.cnamts.fr/CertificatMedical/GetListeMotifs", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        GetListeMotifsResponseMessage GetListeMotifs(GetListeMotifsMessage request);

        [OperationContract(Action="http://www.cnamts.fr/CertificatMedical/GetDureesIndicatives", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        GetDureesIndicativesResponseMessage GetDureesIndicatives(GetDureesIndicativesMessage request);

        [OperationContract(Action="http://www.cnamts.fr/CertificatMedical/CreerFluxAAT", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        CreerFluxAATResponseMessage CreerFluxAAT(CreerFluxAATMessage request);

    }

    public partial class AATv2ServiceClient : ClientBase<AATv2ServicePortType>, AATv2ServicePortType {

        /// <summary>
        /// The constructor takes no address: ClientBase reads the endpoint from the application
        /// configuration by the contract's ConfigurationName and throws if none, or more than one,
        /// matches.
        /// </summary>
        public AATv2ServiceClient() {
        }

        GetVersionsReferentielResponseMessage AATv2ServicePortType.GetVersionsReferentiel(GetVersionsReferentielMessage request) {
            // This explicit implementation sends the whole message on the WCF channel; the public
            // overload below reaches it only through a cast.
            return base.Channel.GetVersionsReferentiel(request);
        }

        /// <summary>
        /// Each argument goes into the message member of the same role: the first three as headers
        /// and requete as the body.
        /// </summary>
        public GetVersionsReferentielResponse GetVersionsReferentiel(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, GetVersionsReferentielRequest requete) {
            GetVersionsReferentielMessage inValue = new GetVersionsReferentielMessage();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.GetVersionsReferentielRequest = requete;
            // The cast is needed because the explicit implementation cannot be called on the class
            // directly. Only the reply's body member is returned, since the response message maps
            // no headers. A fault is thrown on to the caller, as nothing here catches it.
            return ((AATv2ServicePortType)(this)).GetVersionsReferentiel(inValue).GetVersionsReferentielResponse;
        }

        GetListeMotifsResponseMessage AATv2ServicePortType.GetListeMotifs(GetListeMotifsMessage request) {
            return base.Channel.GetListeMotifs(request);
        }

        public GetListeMotifsResponse GetListeMotifs(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, GetListeMotifsRequest requete) {
            GetListeMotifsMessage inValue = new GetListeMotifsMessage();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.GetListeMotifsRequest = requete;
            // This uses the same packing and unwrapping as GetVersionsReferentiel, here returning
            // the motif list response.
            return ((AATv2ServicePortType)(this)).GetListeMotifs(inValue).GetListeMotifsResponse;
        }

        GetDureesIndicativesResponseMessage AATv2ServicePortType.GetDureesIndicatives(GetDureesIndicativesMessage request) {
            return base.Channel.GetDureesIndicatives(request);
        }

        public GetDureesIndicativesResponse GetDureesIndicatives(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, GetDureesIndicativesRequest requete) {
            GetDureesIndicativesMessage inValue = new GetDureesIndicativesMessage();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.GetDureesIndicativesRequest = requete;
            // This uses the same packing and unwrapping again, returning the indicative durations
            // response.
            return ((AATv2ServicePortType)(this)).GetDureesIndicatives(inValue).GetDureesIndicativesResponse;
        }

        CreerFluxAATResponseMessage AATv2ServicePortType.CreerFluxAAT(CreerFluxAATMessage request) {
            return base.Channel.CreerFluxAAT(request);
        }

        public CreerFluxAATv2Response CreerFluxAAT(AssertionType[] Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, ContexteBAM ContexteBAM, CreerFluxAATv2Request requete) {
            CreerFluxAATMessage inValue = new CreerFluxAATMessage();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.ContexteBAM = ContexteBAM;
            inValue.CreerFluxAATv2Request = requete;
            // This works like the reads but sets ContexteBAM as a fourth header; the returned
            // object is the CreerFluxAATv2Response body member.
            return ((AATv2ServicePortType)(this)).CreerFluxAAT(inValue).CreerFluxAATv2Response;
        }
    }
}
