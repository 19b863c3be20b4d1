' Defines the XML shapes for a WS-Addressing MessageID SOAP header and for a reply tree topped by
' SI_INFOMT_SI_INFOMT. That reply holds a date-time, a code-and-label message and a
' Beneficiaire_SI_INFOMT record. The record carries two numbers, birth fields, a coverage block
' and a MedecinTraitant_SI_INFOMT block, which in turn holds repeatable identifiers, one contact
' entry and one postal address. Every class is a property bag: XmlSerializer writes each
' undecorated property as a child element named after the property and leaves out elements whose
' reference value is Nothing. The top class sits in its own namespace while the nested types share
' another, and Couverture_SI_REQMT repeats the coverage shape as a separate class.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DMTV3
    ''' <summary>
    ''' Sent as a SOAP header whose root element is MessageID in the WS-Addressing namespace, so the
    ''' class name never reaches the XML and the identifier itself travels as the element text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
      System.SerializableAttribute(),
      System.Diagnostics.DebuggerStepThroughAttribute(),
      System.ComponentModel.DesignerCategoryAttribute("code"),
      System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2005/08/addressing"),
      System.Xml.Serialization.XmlRootAttribute("MessageID", [Namespace]:="http://www.w3.org/2005/08/addressing", IsNullable:=False)>
    Public Class AttributedURIType
        Inherits System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' XmlAnyAttribute gathers every attribute on the element that no other member maps, so
        ''' unknown attributes survive a read and are written back out; an array left as Nothing
        ''' adds no extra attributes.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute

        Private valueField As String

        <System.Xml.Serialization.XmlAnyAttributeAttribute()>
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set(value() As System.Xml.XmlAttribute)
                Me.anyAttrField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "anyURI" names the schema type only; in code the identifier stays a plain
        ''' String.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute(DataType:="anyURI")>
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Address lines, each an optional child element. All values are kept as text, so a code such
    ''' as codePostal keeps leading zeros: "01000" stays "01000" instead of becoming 1000.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Adresse_SI_INFOMT
        Private destinataireField As String

        Private pointRemiseField As String

        Private complementField As String

        Private numeroVoieField As String

        Private indiceRepetitionField As String

        Private typeVoieField As String

        Private nomVoieField As String

        Private mentionDistributionField As String

        Private codePostalField As String

        Private communeField As String

        Private codePaysField As String

        ''' <summary>
        ''' Like every String member in these classes, a value left as Nothing produces no element,
        ''' while an empty string still produces an empty element.
        ''' </summary>
        Public Property destinataire() As String
            Get
                Return Me.destinataireField
            End Get
            Set(value As String)
                Me.destinataireField = value
            End Set
        End Property

        Public Property pointRemise() As String
            Get
                Return Me.pointRemiseField
            End Get
            Set(value As String)
                Me.pointRemiseField = value
            End Set
        End Property

        Public Property complement() As String
            Get
                Return Me.complementField
            End Get
            Set(value As String)
                Me.complementField = value
            End Set
        End Property

        Public Property numeroVoie() As String
            Get
                Return Me.numeroVoieField
            End Get
            Set(value As String)
                Me.numeroVoieField = value
            End Set
        End Property

        Public Property indiceRepetition() As String
            Get
                Return Me.indiceRepetitionField
            End Get
            Set(value As String)
                Me.indiceRepetitionField = value
            End Set
        End Property

        Public Property typeVoie() As String
            Get
                Return Me.typeVoieField
            End Get
            Set(value As String)
                Me.typeVoieField = value
            End Set
        End Property

        Public Property nomVoie() As String
            Get
                Return Me.nomVoieField
            End Get
            Set(value As String)
                Me.nomVoieField = value
            End Set
        End Property

        Public Property mentionDistribution() As String
            Get
                Return Me.mentionDistributionField
            End Get
            Set(value As String)
                Me.mentionDistributionField = value
            End Set
        End Property

        Public Property codePostal() As String
            Get
                Return Me.codePostalField
            End Get
            Set(value As String)
                Me.codePostalField = value
            End Set
        End Property

        Public Property commune() As String
            Get
                Return Me.communeField
            End Get
            Set(value As String)
                Me.communeField = value
            End Set
        End Property

        Public Property codePays() As String
            Get
                Return Me.codePaysField
            End Get
            Set(value As String)
                Me.codePaysField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Two text elements named Type and Numero, taken from the property names rather than the field
    ''' names; the class pairs them but checks neither.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Telecommunication_SI_INFOMT
        Private typeField As String

        Private numeroField As String

        ''' <summary>
        ''' The property name decides the element name, so renaming this property changes the XML
        ''' that is produced and the XML that is accepted.
        ''' </summary>
        Public Property Type() As String
            Get
                Return Me.typeField
            End Get
            Set(value As String)
                Me.typeField = value
            End Set
        End Property

        Public Property Numero() As String
            Get
                Return Me.numeroField
            End Get
            Set(value As String)
                Me.numeroField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Value becomes the element text and R an attribute on the same element, so each Identifiant
    ''' entry is one element with text plus an R attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class IdentiteStringRef_SI_INFOMT
        Private rField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set(value As String)
                Me.rField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlTextAttribute()>
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(ByVal value As String)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Bundles identifiers, a name, one Telecom entry and one Adresse into one element; only
    ''' Identifiant can repeat.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class MedecinTraitant_SI_INFOMT
        Private identifiantField() As IdentiteStringRef_SI_INFOMT

        Private nomUsageField As String

        Private prenomField As String

        Private telecomField As Telecommunication_SI_INFOMT

        Private adresseField As Adresse_SI_INFOMT

        ''' <summary>
        ''' XmlElement on the array writes one Identifiant element per entry, side by side with the
        ''' other children and with no wrapper; an array that is Nothing or empty writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Identifiant")>
        Public Property Identifiant() As IdentiteStringRef_SI_INFOMT()
            Get
                Return Me.identifiantField
            End Get
            Set(value() As IdentiteStringRef_SI_INFOMT)
                Me.identifiantField = value
            End Set
        End Property

        Public Property NomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set(ByVal value As String)
                Me.nomUsageField = value
            End Set
        End Property

        Public Property Prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set(ByVal value As String)
                Me.prenomField = value
            End Set
        End Property

        ''' <summary>
        ''' A single object rather than an array, so only one contact entry fits in each
        ''' MedecinTraitant_SI_INFOMT.
        ''' </summary>
        Public Property Telecom() As Telecommunication_SI_INFOMT
            Get
                Return Me.telecomField
            End Get
            Set(ByVal value As Telecommunication_SI_INFOMT)
                Me.telecomField = value
            End Set
        End Property

        Public Property Adresse() As Adresse_SI_INFOMT
            Get
                Return Me.adresseField
            End Get
            Set(ByVal value As Adresse_SI_INFOMT)
                Me.adresseField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Couverture_SI_INFOMT
        Private grandRegimeField As String

        Private organismeField As String

        Private entiteGestionField As String

        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set(value As String)
                Me.grandRegimeField = value
            End Set
        End Property

        Public Property Organisme() As String
            Get
                Return Me.organismeField
            End Get
            Set(value As String)
                Me.organismeField = value
            End Set
        End Property

        Public Property EntiteGestion() As String
            Get
                Return Me.entiteGestionField
            End Get
            Set(ByVal value As String)
                Me.entiteGestionField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Matricule_SI_INFOMT
        ''' <summary>
        ''' Unlike type_NIR, where the key is an attribute and the number is the element text, here
        ''' both parts are separate child elements.
        ''' </summary>
        Private numField As String

        Private cleField As String

        Public Property Num() As String
            Get
                Return Me.numField
            End Get
            Set(value As String)
                Me.numField = value
            End Set
        End Property

        Public Property Cle() As String
            Get
                Return Me.cleField
            End Get
            Set(value As String)
                Me.cleField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Nir and NirOD share the Matricule_SI_INFOMT type and differ only by element name. The birth
    ''' fields are strings, so their text passes through with no date or number conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Beneficiaire_SI_INFOMT
        Private nirField As Matricule_SI_INFOMT

        Private nirODField As Matricule_SI_INFOMT

        ''' <summary>
        ''' Kept as raw text, so no date parsing or formatting happens in this class, and the wire
        ''' format is whatever the caller supplies.
        ''' </summary>
        Private dateNaiField As String

        Private rangNaiField As String

        Private cOUVERTUREField As Couverture_SI_INFOMT

        Private iMTField As MedecinTraitant_SI_INFOMT

        Public Property Nir() As Matricule_SI_INFOMT
            Get
                Return Me.nirField
            End Get
            Set(ByVal value As Matricule_SI_INFOMT)
                Me.nirField = value
            End Set
        End Property

        Public Property NirOD() As Matricule_SI_INFOMT
            Get
                Return Me.nirODField
            End Get
            Set(ByVal value As Matricule_SI_INFOMT)
                Me.nirODField = value
            End Set
        End Property

        Public Property DateNai() As String
            Get
                Return Me.dateNaiField
            End Get
            Set(ByVal value As String)
                Me.dateNaiField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "integer" declares the schema type while the member stays a String, which
        ''' cannot overflow however long the digit string is; for example, "1" is written as the
        ''' element text 1.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
        Public Property RangNai() As String
            Get
                Return Me.rangNaiField
            End Get
            Set(ByVal value As String)
                Me.rangNaiField = value
            End Set
        End Property

        Public Property COUVERTURE() As Couverture_SI_INFOMT
            Get
                Return Me.cOUVERTUREField
            End Get
            Set(ByVal value As Couverture_SI_INFOMT)
                Me.cOUVERTUREField = value
            End Set
        End Property

        ''' <summary>
        ''' The element is named IMT after the property, not after the MedecinTraitant_SI_INFOMT
        ''' type.
        ''' </summary>
        Public Property IMT() As MedecinTraitant_SI_INFOMT
            Get
                Return Me.iMTField
            End Get
            Set(ByVal value As MedecinTraitant_SI_INFOMT)
                Me.iMTField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Code and Libelle are written as separate child elements, and neither value is checked here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Message_SI_INFOMT
        Private codeField As String

        Private libelleField As String

        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set(ByVal value As String)
                Me.codeField = value
            End Set
        End Property

        Public Property Libelle() As String
            Get
                Return Me.libelleField
            End Get
            Set(value As String)
                Me.libelleField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Its own XmlType namespace qualifies the Temps, MESSAGE and BENEFICIAIRE element names, while
    ''' the contents of MESSAGE and BENEFICIAIRE follow the namespace of their own types, so
    ''' qualification changes one level down.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_infomt")>
    Public Class SI_INFOMT_SI_INFOMT
        ''' <summary>
        ''' Date is a value type with no Specified flag, so Temps is always written and goes out as
        ''' Date.MinValue if never set. Without a DataType it is written as a full date-time that
        ''' includes the time of day.
        ''' </summary>
        Private tempsField As Date

        Private mESSAGEField As Message_SI_INFOMT

        Private bENEFICIAIREField As Beneficiaire_SI_INFOMT

        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set(value As Date)
                Me.tempsField = value
            End Set
        End Property

        Public Property MESSAGE() As Message_SI_INFOMT
            Get
                Return Me.mESSAGEField
            End Get
            Set(value As Message_SI_INFOMT)
                Me.mESSAGEField = value
            End Set
        End Property

        Public Property BENEFICIAIRE() As Beneficiaire_SI_INFOMT
            Get
                Return Me.bENEFICIAIREField
            End Get
            Set(ByVal value As Beneficiaire_SI_INFOMT)
                Me.bENEFICIAIREField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has the same three members and the same namespace as Couverture_SI_INFOMT, but it is a
    ''' distinct class, so values have to be copied member by member to move between the two.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),
     System.SerializableAttribute(),
     System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>
    Public Class Couverture_SI_REQMT

        Private grandRegimeField As String

        Private organismeField As String

        Private entiteGestionField As String

        Public Property GrandRegime() As String
            Get
                Return Me.grandRegimeField
            End Get
            Set(ByVal value As String)
                Me.grandRegimeField = value
            End Set
        End Property

        Public Property Organisme() As String
            Get
                Return Me.organismeField
            End Get
            Set(ByVal value As String)
                Me.organismeField = value
            End Set
        End Property

        Public Property EntiteGestion() As String
            Get
                Return Me.entiteGestionField
            End Get
            Set(ByVal value As String)
                Me.entiteGestionField = value
            End Set
        End Property
    End Class
End Namespace
