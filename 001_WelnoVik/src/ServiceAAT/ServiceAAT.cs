#pragma warning disable 1591
// Service proxy written by hand in the style of the generated ones (XmlSerializer types, WCF client).
// The endpoint address comes from the calling program's configuration.

namespace WelnoVik.ServiceAAT {
    using System.ServiceModel;
    using System.Xml.Serialization;

    [XmlType(Namespace="http://www.cnamts.fr/CertificatMedical")]
    public partial class type_erreur {
        public string code { get; set; }
        public string libelle { get; set; }
    }

}
