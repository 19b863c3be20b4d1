/*
 * Describes a SOAP service with one operation, lister, and its WCF client. The request carries a
 * NIR, a birth date and a birth rank, and the reply gives a return code, a label and a list of ALD
 * entries. AffectionLongueDureeServiceClient.lister puts Security, ContexteLPS, MessageID and
 * ContexteBAM in SOAP headers and the listerRequest in the body. It sends the message on the
 * channel built from configuration and returns only the listerResponse. The header classes repeat
 * those of the other proxies, in their own namespace.
 */
#pragma warning disable 1591
// Service proxy written by hand in the style of the generated ones (XmlSerializer types, WCF client).
// The endpoint address comes from the calling program's configuration.

namespace WelnoVik.ServiceALD {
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
        /// DateRef goes out only when DateRefSpecified is true. DateCertification below works the
        /// same way and is written as a day with no time.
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
        /// <summary>
        /// Rang is typed xs:integer on the wire but held as a string here.
        /// </summary>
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

    [XmlType(Namespace="urn:oasis:names:tc:SAML:2.0:assertion")]
    public partial class AssertionType {
        /// <summary>
        /// These are raw assertion elements, written as given; Security is an array of them, named
        /// by the MessageHeader attribute below.
        /// </summary>
        [XmlAnyElement()] public System.Xml.XmlElement[] Any { get; set; }
    }

    [XmlType(Namespace="urn:ir:ald")]
    public partial class SE_ReqALD_SE_REQALD {
        public string NIRBeneficiaire { get; set; }
        public string DateNaissance { get; set; }
        /// <summary>
        /// All three request fields are plain strings, so no date or rank format is checked before
        /// sending; contrast Rang above, which is marked xs:integer.
        /// </summary>
        public string RangNaissance { get; set; }
    }

    [XmlType(Namespace="urn:ir:ald")]
    public partial class ALD_SE_REPALD {
        public string Libelle { get; set; }
        public string CIM10 { get; set; }
        public string DateFin { get; set; }
        public string Etat { get; set; }
    }

    [XmlType(Namespace="urn:ir:ald")]
    public partial class SE_RepALD_SE_REPALD {
        public string CodeRetour { get; set; }
        public string LibelleRetour { get; set; }
        /// <summary>
        /// ALD entries are flattened: each is an ALD element directly under the response, after
        /// CodeRetour and LibelleRetour. DateFin stays a string, so the caller parses it.
        /// </summary>
        [XmlElement("ALD")] public ALD_SE_REPALD[] ALD { get; set; }
    }

    [XmlType(Namespace="urn:ir:ald")]
    public partial class listerRequest {
        public SE_ReqALD_SE_REQALD request { get; set; }
    }

    [XmlType(Namespace="urn:ir:ald")]
    public partial class listerResponse {
        public SE_RepALD_SE_REPALD response { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class listerMessage {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public AssertionType[] Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        /// <summary>
        /// Because IsWrapped is false, listerRequest goes directly in the body; its single request
        /// property nests the query one level lower.
        /// </summary>
        [MessageBodyMember(Namespace="urn:ir:ald", Order=0)] public listerRequest lister;
    }

    [MessageContract(IsWrapped=false)]
    public partial class listerResponseMessage {
        [MessageBodyMember(Namespace="urn:ir:ald", Order=0)] public listerResponse listerResponse;
    }

    /// <summary>
    /// The endpoint in configuration must name this contract string; the parameterless client
    /// constructor finds its endpoint by it.
    /// </summary>
    [ServiceContract(Namespace="urn:ir:ald", ConfigurationName="ServiceALD.AffectionLongueDureeService")]
    public interface AffectionLongueDureeService {
        /// <summary>
        /// Action is sent as the SOAP action; a fault's detail reaches the caller as
        /// FaultException&lt;XmlElement&gt;.
        /// </summary>
        [OperationContract(Action="urn:ir:ald/lister", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        listerResponseMessage lister(listerMessage request);

    }

    public partial class AffectionLongueDureeServiceClient : ClientBase<AffectionLongueDureeService>, AffectionLongueDureeService {

        public AffectionLongueDureeServiceClient() {
        }

        listerResponseMessage AffectionLongueDureeService.lister(listerMessage request) {
            return base.Channel.lister(request);
        }

        /// <summary>
        /// Parameters come in the order ContexteLPS, Security, ContexteBAM, MessageID, unlike the
        /// AATv2 client. All are distinct types, so a swap fails to compile rather than filling the
        /// wrong header.
        /// </summary>
        public listerResponse lister(ContexteLPS ContexteLPS, AssertionType[] Security, ContexteBAM ContexteBAM, AttributedURIType MessageID, listerRequest lister) {
            listerMessage inValue = new listerMessage();
            inValue.ContexteLPS = ContexteLPS;
            inValue.Security = Security;
            inValue.ContexteBAM = ContexteBAM;
            inValue.MessageID = MessageID;
            inValue.lister = lister;
            // The cast reaches the explicit implementation above; only the body member
            // listerResponse is returned.
            return ((AffectionLongueDureeService)(this)).lister(inValue).listerResponse;
        }
    }
}
