#pragma warning disable 1591

namespace WelnoVik.ServiceADR {
    using System.Diagnostics;
    using System.Xml.Serialization;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class ContratComplementaireEnGU_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string identifiantdeOrganismecomplementaireGUField;
        
        private string codeGarantiesEffectivesField;
        
        private string codeIndicateurdetraitementenGUField;
        
        private string typedeServiceAssocieContratenGUField;
        
        private string identifiantdeOrganismeComplementaireField;
        
        private string codeAiguillageSTSenGUField;
        
        private PeriodesDeDroitsEnGU_SE_INFO_ADR periodesDeDroitsEnGUField;
        
        private GarantiesComplementairesEnGU_SE_INFO_ADR garantiesComplementairesEnGUField;
        
        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string IdentifiantdeOrganismecomplementaireGU {
            get {
                return this.identifiantdeOrganismecomplementaireGUField;
            }
            set {
                this.identifiantdeOrganismecomplementaireGUField = value;
                this.RaisePropertyChanged("IdentifiantdeOrganismecomplementaireGU");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string CodeGarantiesEffectives {
            get {
                return this.codeGarantiesEffectivesField;
            }
            set {
                this.codeGarantiesEffectivesField = value;
                this.RaisePropertyChanged("CodeGarantiesEffectives");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=2)]
        public string CodeIndicateurdetraitementenGU {
            get {
                return this.codeIndicateurdetraitementenGUField;
            }
            set {
                this.codeIndicateurdetraitementenGUField = value;
                this.RaisePropertyChanged("CodeIndicateurdetraitementenGU");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=3)]
        public string TypedeServiceAssocieContratenGU {
            get {
                return this.typedeServiceAssocieContratenGUField;
            }
            set {
                this.typedeServiceAssocieContratenGUField = value;
                this.RaisePropertyChanged("TypedeServiceAssocieContratenGU");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=4)]
        public string IdentifiantdeOrganismeComplementaire {
            get {
                return this.identifiantdeOrganismeComplementaireField;
            }
            set {
                this.identifiantdeOrganismeComplementaireField = value;
                this.RaisePropertyChanged("IdentifiantdeOrganismeComplementaire");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=5)]
        public string CodeAiguillageSTSenGU {
            get {
                return this.codeAiguillageSTSenGUField;
            }
            set {
                this.codeAiguillageSTSenGUField = value;
                this.RaisePropertyChanged("CodeAiguillageSTSenGU");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=6)]
        public PeriodesDeDroitsEnGU_SE_INFO_ADR PeriodesDeDroitsEnGU {
            get {
                return this.periodesDeDroitsEnGUField;
            }
            set {
                this.periodesDeDroitsEnGUField = value;
                this.RaisePropertyChanged("PeriodesDeDroitsEnGU");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=7)]
        public GarantiesComplementairesEnGU_SE_INFO_ADR GarantiesComplementairesEnGU {
            get {
                return this.garantiesComplementairesEnGUField;
            }
            set {
                this.garantiesComplementairesEnGUField = value;
                this.RaisePropertyChanged("GarantiesComplementairesEnGU");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class OrganismeComplementaire_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string codeModedeGestionComplementaireField;
        
        private string codeSupportComplementaireField;
        
        private ContratComplementaireEnGU_SE_INFO_ADR contratComplementaireEnGUField;

        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string CodeModedeGestionComplementaire {
            get {
                return this.codeModedeGestionComplementaireField;
            }
            set {
                this.codeModedeGestionComplementaireField = value;
                this.RaisePropertyChanged("CodeModedeGestionComplementaire");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string CodeSupportComplementaire {
            get {
                return this.codeSupportComplementaireField;
            }
            set {
                this.codeSupportComplementaireField = value;
                this.RaisePropertyChanged("CodeSupportComplementaire");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=2)]
        public ContratComplementaireEnGU_SE_INFO_ADR ContratComplementaireEnGU {
            get {
                return this.contratComplementaireEnGUField;
            }
            set {
                this.contratComplementaireEnGUField = value;
                this.RaisePropertyChanged("ContratComplementaireEnGU");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class AccidentDeTravailDeclare_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string identifiantATField;
        
        private string codegestionAssuranceATdeclareField;
        
        private OrganismeAMO_SE_INFO_ADR organismeAMOField;
        
        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string IdentifiantAT {
            get {
                return this.identifiantATField;
            }
            set {
                this.identifiantATField = value;
                this.RaisePropertyChanged("IdentifiantAT");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string CodegestionAssuranceATdeclare {
            get {
                return this.codegestionAssuranceATdeclareField;
            }
            set {
                this.codegestionAssuranceATdeclareField = value;
                this.RaisePropertyChanged("CodegestionAssuranceATdeclare");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=2)]
        public OrganismeAMO_SE_INFO_ADR OrganismeAMO {
            get {
                return this.organismeAMOField;
            }
            set {
                this.organismeAMOField = value;
                this.RaisePropertyChanged("OrganismeAMO");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class OrganismeAMO_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string codeRegimeField;
        
        private string codeCaisseGestionnaireField;
        
        private string codeCentreGestionnaireField;
        
        private string codePresentationSupportAMOField;

        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string CodeRegime {
            get {
                return this.codeRegimeField;
            }
            set {
                this.codeRegimeField = value;
                this.RaisePropertyChanged("CodeRegime");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string CodeCaisseGestionnaire {
            get {
                return this.codeCaisseGestionnaireField;
            }
            set {
                this.codeCaisseGestionnaireField = value;
                this.RaisePropertyChanged("CodeCaisseGestionnaire");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=2)]
        public string CodeCentreGestionnaire {
            get {
                return this.codeCentreGestionnaireField;
            }
            set {
                this.codeCentreGestionnaireField = value;
                this.RaisePropertyChanged("CodeCentreGestionnaire");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=3)]
        public string CodePresentationSupportAMO {
            get {
                return this.codePresentationSupportAMOField;
            }
            set {
                this.codePresentationSupportAMOField = value;
                this.RaisePropertyChanged("CodePresentationSupportAMO");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class PeriodesDeDroitsCouverture_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string codeALDField;
        
        private string codeSituationField;
        
        private System.DateTime datedeDebutdeCouvertureField;
        
        private bool datedeDebutdeCouvertureFieldSpecified;
        
        private System.DateTime datedeFindeCouvertureField;
        
        private bool datedeFindeCouvertureFieldSpecified;

        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string CodeALD {
            get {
                return this.codeALDField;
            }
            set {
                this.codeALDField = value;
                this.RaisePropertyChanged("CodeALD");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(Order=1)]
        public string CodeSituation {
            get {
                return this.codeSituationField;
            }
            set {
                this.codeSituationField = value;
                this.RaisePropertyChanged("CodeSituation");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=2)]
        public System.DateTime DatedeDebutdeCouverture {
            get {
                return this.datedeDebutdeCouvertureField;
            }
            set {
                this.datedeDebutdeCouvertureField = value;
                this.RaisePropertyChanged("DatedeDebutdeCouverture");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeDebutdeCouvertureSpecified {
            get {
                return this.datedeDebutdeCouvertureFieldSpecified;
            }
            set {
                this.datedeDebutdeCouvertureFieldSpecified = value;
                this.RaisePropertyChanged("DatedeDebutdeCouvertureSpecified");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=3)]
        public System.DateTime DatedeFindeCouverture {
            get {
                return this.datedeFindeCouvertureField;
            }
            set {
                this.datedeFindeCouvertureField = value;
                this.RaisePropertyChanged("DatedeFindeCouverture");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeFindeCouvertureSpecified {
            get {
                return this.datedeFindeCouvertureFieldSpecified;
            }
            set {
                this.datedeFindeCouvertureFieldSpecified = value;
                this.RaisePropertyChanged("DatedeFindeCouvertureSpecified");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class PeriodesDroitsAMO_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private System.DateTime datedeDebutdeDroitsAMOField;
        
        private bool datedeDebutdeDroitsAMOFieldSpecified;
        
        private System.DateTime datedeFindeDroitsAMOField;
        
        private bool datedeFindeDroitsAMOFieldSpecified;

        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=0)]
        public System.DateTime DatedeDebutdeDroitsAMO {
            get {
                return this.datedeDebutdeDroitsAMOField;
            }
            set {
                this.datedeDebutdeDroitsAMOField = value;
                this.RaisePropertyChanged("DatedeDebutdeDroitsAMO");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeDebutdeDroitsAMOSpecified {
            get {
                return this.datedeDebutdeDroitsAMOFieldSpecified;
            }
            set {
                this.datedeDebutdeDroitsAMOFieldSpecified = value;
                this.RaisePropertyChanged("DatedeDebutdeDroitsAMOSpecified");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=1)]
        public System.DateTime DatedeFindeDroitsAMO {
            get {
                return this.datedeFindeDroitsAMOField;
            }
            set {
                this.datedeFindeDroitsAMOField = value;
                this.RaisePropertyChanged("DatedeFindeDroitsAMO");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeFindeDroitsAMOSpecified {
            get {
                return this.datedeFindeDroitsAMOFieldSpecified;
            }
            set {
                this.datedeFindeDroitsAMOFieldSpecified = value;
                this.RaisePropertyChanged("DatedeFindeDroitsAMOSpecified");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class SituationParticuliere_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string codeSituationParticuliereField;
        
        private System.DateTime datedeDebutdelaSituationParticuliereField;
        
        private bool datedeDebutdelaSituationParticuliereFieldSpecified;
        
        private System.DateTime datedeFindelaSituationParticuliereField;
        
        private bool datedeFindelaSituationParticuliereFieldSpecified;
        
        private string codeSupportSituationParticuliereField;

        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string CodeSituationParticuliere {
            get {
                return this.codeSituationParticuliereField;
            }
            set {
                this.codeSituationParticuliereField = value;
                this.RaisePropertyChanged("CodeSituationParticuliere");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=1)]
        public System.DateTime DatedeDebutdelaSituationParticuliere {
            get {
                return this.datedeDebutdelaSituationParticuliereField;
            }
            set {
                this.datedeDebutdelaSituationParticuliereField = value;
                this.RaisePropertyChanged("DatedeDebutdelaSituationParticuliere");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeDebutdelaSituationParticuliereSpecified {
            get {
                return this.datedeDebutdelaSituationParticuliereFieldSpecified;
            }
            set {
                this.datedeDebutdelaSituationParticuliereFieldSpecified = value;
                this.RaisePropertyChanged("DatedeDebutdelaSituationParticuliereSpecified");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=2)]
        public System.DateTime DatedeFindelaSituationParticuliere {
            get {
                return this.datedeFindelaSituationParticuliereField;
            }
            set {
                this.datedeFindelaSituationParticuliereField = value;
                this.RaisePropertyChanged("DatedeFindelaSituationParticuliere");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeFindelaSituationParticuliereSpecified {
            get {
                return this.datedeFindelaSituationParticuliereFieldSpecified;
            }
            set {
                this.datedeFindelaSituationParticuliereFieldSpecified = value;
                this.RaisePropertyChanged("DatedeFindelaSituationParticuliereSpecified");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(Order=3)]
        public string CodeSupportSituationParticuliere {
            get {
                return this.codeSupportSituationParticuliereField;
            }
            set {
                this.codeSupportSituationParticuliereField = value;
                this.RaisePropertyChanged("CodeSupportSituationParticuliere");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:ir:se_info_adr")]
    public class ServiceAMOFamille_SE_INFO_ADR : object, System.ComponentModel.INotifyPropertyChanged {
        
        private string codeServiceAMOfamilleField;
        
        private System.DateTime datedeDebutdeServiceAMOfamilleField;
        
        private bool datedeDebutdeServiceAMOfamilleFieldSpecified;
        
        private System.DateTime datedefindeServiceAMOfamilleField;
        
        private bool datedefindeServiceAMOfamilleFieldSpecified;

        [System.Xml.Serialization.XmlElementAttribute(Order=0)]
        public string CodeServiceAMOfamille {
            get {
                return this.codeServiceAMOfamilleField;
            }
            set {
                this.codeServiceAMOfamilleField = value;
                this.RaisePropertyChanged("CodeServiceAMOfamille");
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=1)]
        public System.DateTime DatedeDebutdeServiceAMOfamille {
            get {
                return this.datedeDebutdeServiceAMOfamilleField;
            }
            set {
                this.datedeDebutdeServiceAMOfamilleField = value;
                this.RaisePropertyChanged("DatedeDebutdeServiceAMOfamille");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedeDebutdeServiceAMOfamilleSpecified {
            get {
                return this.datedeDebutdeServiceAMOfamilleFieldSpecified;
            }
            set {
                this.datedeDebutdeServiceAMOfamilleFieldSpecified = value;
                this.RaisePropertyChanged("DatedeDebutdeServiceAMOfamilleSpecified");
            }
        }

        [System.Xml.Serialization.XmlElementAttribute(DataType="date", Order=2)]
        public System.DateTime DatedefindeServiceAMOfamille {
            get {
                return this.datedefindeServiceAMOfamilleField;
            }
            set {
                this.datedefindeServiceAMOfamilleField = value;
                this.RaisePropertyChanged("DatedefindeServiceAMOfamille");
            }
        }
        
        [System.Xml.Serialization.XmlIgnoreAttribute()]
        public bool DatedefindeServiceAMOfamilleSpecified {
            get {
                return this.datedefindeServiceAMOfamilleFieldSpecified;
            }
            set {
                this.datedefindeServiceAMOfamilleFieldSpecified = value;
                this.RaisePropertyChanged("DatedefindeServiceAMOfamilleSpecified");
            }
        }
        
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        
        protected void RaisePropertyChanged(string propertyName) {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null)) {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }
}

#pragma warning restore 1591

namespace WelnoVik.ServiceADR {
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
        [XmlAnyElement()] public System.Xml.XmlElement[] Any { get; set; }
        [XmlAnyAttribute()] public System.Xml.XmlAttribute[] AnyAttr { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class Reponse_SE_INFO_ADR {
        public System.DateTime DatedelaReponse { get; set; }
        public System.DateTime DatedeReference { get; set; }
        public CompteRendu_SE_INFO_ADR CompteRendu { get; set; }
        public BeneficiaireDeSoins_SE_INFO_ADR BeneficiaireDeSoins { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class CompteRendu_SE_INFO_ADR {
        public string CodeduDiagnostic { get; set; }
        public string LibelleduDiagnostic { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class BeneficiaireDeSoins_SE_INFO_ADR {
        public Matricule_SE_INFO_ADR NIRcertifie { get; set; }
        public System.DateTime DatedeCertificationduNIR { get; set; }
        [XmlIgnore()] public bool DatedeCertificationduNIRSpecified { get; set; }
        public string NomUsuel { get; set; }
        public string NomdeFamille { get; set; }
        public string Prenom { get; set; }
        public string DatedeNaissance { get; set; }
        public string Adresseligne2 { get; set; }
        public string Adresseligne3 { get; set; }
        public string Adresseligne4 { get; set; }
        public string Adresseligne5 { get; set; }
        public string Adresseligne6 { get; set; }
        public SituationAdministrativeAMO_SE_INFO_ADR SituationAdministrativeAMO { get; set; }
        public Assure_SE_INFO_ADR Assure { get; set; }
        [XmlElement("PeriodesDroitsAMO")] public PeriodesDroitsAMO_SE_INFO_ADR[] PeriodesDroitsAMO { get; set; }
        [XmlElement("PeriodesDeCodeCouverture")] public PeriodesDeDroitsCouverture_SE_INFO_ADR[] PeriodesDeCodeCouverture { get; set; }
        [XmlElement("AccidentDeTravailDeclare")] public AccidentDeTravailDeclare_SE_INFO_ADR[] AccidentDeTravailDeclare { get; set; }
        public OrganismeAMO_SE_INFO_ADR AccidentDeTravailParDefaut { get; set; }
        public SituationParticuliere_SE_INFO_ADR SituationParticuliere { get; set; }
        public OrganismeComplementaire_SE_INFO_ADR OrganismeComplementaire { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class Matricule_SE_INFO_ADR {
        public string Num { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class SituationAdministrativeAMO_SE_INFO_ADR {
        public string RangDeNaissance { get; set; }
        public string CodeQualite { get; set; }
        public string CodeExistenceDeclarationdeMTt { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class Assure_SE_INFO_ADR {
        public Matricule_SE_INFO_ADR NIRassure { get; set; }
        public string CodeGestionAMassure { get; set; }
        public OrganismeAMO_SE_INFO_ADR OrganismeAMO { get; set; }
        public ServiceAMOFamille_SE_INFO_ADR ServiceAMOFamille { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class PeriodesDeDroitsEnGU_SE_INFO_ADR {
        public System.DateTime DatedeDebutdesdroitsGU { get; set; }
        [XmlIgnore()] public bool DatedeDebutdesdroitsGUSpecified { get; set; }
        public System.DateTime DatedeFindesdroitsGU { get; set; }
        [XmlIgnore()] public bool DatedeFindesdroitsGUSpecified { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_info_adr")]
    public partial class GarantiesComplementairesEnGU_SE_INFO_ADR {
        public string CodeGarantiesComplementairesenGU { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_req_adr")]
    public partial class Requete_SE_REQ_ADR {
        public System.DateTime DatedeReference { get; set; }
        public BeneficiaireDeSoins_SE_REQ_ADR BeneficiaireDeSoins { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_req_adr")]
    public partial class BeneficiaireDeSoins_SE_REQ_ADR {
        public Matricule_SE_REQ_ADR NIRcertifie { get; set; }
        public string DatedeNaissance { get; set; }
        public SituationAdministrativeAMO_SE_REQ_ADR SituationAdministrativeAMO { get; set; }
        public Assure_SE_REQ_ADR Assure { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_req_adr")]
    public partial class Matricule_SE_REQ_ADR {
        public string Num { get; set; }
        public string Cle { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_req_adr")]
    public partial class SituationAdministrativeAMO_SE_REQ_ADR {
        public string RangdeNaissance { get; set; }
    }

    [XmlType(Namespace="urn:ir:se_req_adr")]
    public partial class Assure_SE_REQ_ADR {
        public Matricule_SE_REQ_ADR NIRassure { get; set; }
    }

    [MessageContract(IsWrapped=false)]
    public partial class acquerirLesDroitsRequest {
        [MessageHeader(Name="Security", Namespace="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")] public SecurityHeaderType Security;
        [MessageHeader(Namespace="urn:siram:lps:ctxlps")] public ContexteLPS ContexteLPS;
        [MessageHeader(Namespace="http://www.w3.org/2005/08/addressing")] public AttributedURIType MessageID;
        [MessageHeader(Namespace="urn:siram:bam:ctxbam")] public ContexteBAM ContexteBAM;
        [MessageBodyMember(Namespace="urn:ir:se_req_adr", Order=0)] public Requete_SE_REQ_ADR Requete;
    }

    [MessageContract(IsWrapped=false)]
    public partial class acquerirLesDroitsResponse {
        [MessageBodyMember(Namespace="urn:ir:se_info_adr", Order=0)] public Reponse_SE_INFO_ADR Reponse;
    }

    [ServiceContract(Namespace="urn:ir:adr", ConfigurationName="ServiceADR.ADRServicePortType")]
    public interface ADRServicePortType {
        [OperationContract(Action="urn:ir:adr/acquerirLesDroits", ReplyAction="*")]
        [XmlSerializerFormat(SupportFaults=true)]
        [FaultContract(typeof(System.Xml.XmlElement))]
        acquerirLesDroitsResponse acquerirLesDroits(acquerirLesDroitsRequest request);

    }

    public partial class ADRServicePortTypeClient : ClientBase<ADRServicePortType>, ADRServicePortType {

        public ADRServicePortTypeClient() {
        }

        acquerirLesDroitsResponse ADRServicePortType.acquerirLesDroits(acquerirLesDroitsRequest request) {
            return base.Channel.acquerirLesDroits(request);
        }

        public Reponse_SE_INFO_ADR acquerirLesDroits(SecurityHeaderType Security, ContexteLPS ContexteLPS, AttributedURIType MessageID, ContexteBAM ContexteBAM, Requete_SE_REQ_ADR Requete) {
            acquerirLesDroitsRequest inValue = new acquerirLesDroitsRequest();
            inValue.Security = Security;
            inValue.ContexteLPS = ContexteLPS;
            inValue.MessageID = MessageID;
            inValue.ContexteBAM = ContexteBAM;
            inValue.Requete = Requete;
            return ((ADRServicePortType)(this)).acquerirLesDroits(inValue).Reponse;
        }
    }
}
