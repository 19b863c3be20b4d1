' Models a declaration request and its response as XmlSerializer classes. type_teledeclarerMT
' carries a card-data tree rooted at type_donnees_vitale and a CPS tree rooted at
' type_donnees_CPS, while type_teledeclarerMTResponse wraps the REPMTRAIT reply. The card-data
' side nests support-card identification, a contract with a keyed number and organisme codes, and
' a beneficiary identity with certified number, detailed name and birth data. The CPS side nests
' holder names down to a typed billing identifier. Most scalar values are XML attributes or
' element text rather than child elements, and optional enum and date attributes use the
' Specified-flag pattern. The two top-level request properties switch XML namespaces, so namespace
' strings must stay exact for documents to match.
Option Strict On
Option Explicit On


Namespace DMTV3

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
Partial Public Class type_teledeclarerMTResponse
    
    ''' <summary>
    ''' This is the only content of the response; leaving it Nothing yields a response element with
    ''' no child.
    ''' </summary>
    Private rEPMTRAITField As REPMTRAIT
    
    ''' <summary>
    ''' The explicit namespace places this element in REPMTRAIT's own namespace, matching the
    ''' XmlType on that class. Without it, the element would inherit the response type's namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
    Public Property REPMTRAIT() As REPMTRAIT
        Get
            Return Me.rEPMTRAITField
        End Get
        Set
            Me.rEPMTRAITField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantNational)),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiantType))>  _
Partial Public Class type_identifiant
    
    ''' <summary>
    ''' Base of the typed identifiers. An instance serializes as one element whose cle attribute
    ''' holds the key and whose text holds Value. The XmlInclude attributes let XmlSerializer
    ''' recognise both subclasses where this base type is declared, writing xsi:type for them.
    ''' </summary>
    Private cleField As String
    
    Private valueField As String

    Public Sub New()
        MyBase.New()
    End Sub

    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Mapped to the element's text content rather than to a child element, so the element body is
    ''' the identifier itself.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_identifiantNational
    Inherits type_identifiant
    
    ''' <summary>
    ''' Adds a type attribute beside the inherited cle. This class has the same shape as
    ''' type_identifiantType and differs only in its XML type name, which is what xsi:type records
    ''' when an instance stands in for the base.
    ''' </summary>
    Private typeField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            ' Written on the same element as cle and the text value; Nothing omits only this
            ' attribute.
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_identifiantType
    Inherits type_identifiant
    
    ''' <summary>
    ''' Same shape as type_identifiantNational; type_situationFacturation declares this subclass
    ''' directly.
    ''' </summary>
    Private typeField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_situationFacturation
    
    ''' <summary>
    ''' Declared as the subclass itself, so an instance of exactly this type is written without
    ''' xsi:type, and a type_identifiantNational cannot be assigned here.
    ''' </summary>
    Private identifiantFacturationField As type_identifiantType
    
    Public Property identifiantFacturation() As type_identifiantType
        Get
            Return Me.identifiantFacturationField
        End Get
        Set
            Me.identifiantFacturationField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_situationExercice
    
    ''' <summary>
    ''' This is the only link between the exercise situation and the billing identifier; a Nothing
    ''' value drops the whole situationFacturation branch.
    ''' </summary>
    Private situationFacturationField As type_situationFacturation
    
    Public Property situationFacturation() As type_situationFacturation
        Get
            Return Me.situationFacturationField
        End Get
        Set
            Me.situationFacturationField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_porteur
    
    ''' <summary>
    ''' Holder names are attributes on the porteur element while situationExercice is a child
    ''' element, so the names are written even when the exercise branch is Nothing.
    ''' </summary>
    Private situationExerciceField As type_situationExercice
    
    Private nomPatronymiqueField As String
    
    Private nomMaritalField As String
    
    Private prenomUsuelField As String
    
    Public Property situationExercice() As type_situationExercice
        Get
            Return Me.situationExerciceField
        End Get
        Set
            Me.situationExerciceField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomPatronymique() As String
        Get
            Return Me.nomPatronymiqueField
        End Get
        Set
            Me.nomPatronymiqueField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomMarital() As String
        Get
            Return Me.nomMaritalField
        End Get
        Set
            Me.nomMaritalField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property prenomUsuel() As String
        Get
            Return Me.prenomUsuelField
        End Get
        Set
            Me.prenomUsuelField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
Partial Public Class type_donnees_CPS
    
    ''' <summary>
    ''' A Nothing porteur omits the porteur element, while niveau is still written as an attribute
    ''' of this element.
    ''' </summary>
    Private porteurField As type_porteur
    
    ''' <summary>
    ''' The field initializer gives each new instance this niveau value, including instances
    ''' XmlSerializer creates while reading. A document without a niveau attribute therefore still
    ''' yields this value, and new objects send it unless it is reassigned.
    ''' </summary>
    Private niveauField As String = "01.00"
    
    ''' <summary>
    ''' Parameterless constructor used by XmlSerializer; the niveau initializer runs as part of it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property porteur() As type_porteur
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            Me.niveauField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_naissance
    
    ''' <summary>
    ''' Birth data, with Value as the element text and rang as an optional attribute. Both are
    ''' Strings, so the date format and the rank are whatever the caller supplies.
    ''' </summary>
    Private rangField As String
    
    Private valueField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property rang() As String
        Get
            Return Me.rangField
        End Get
        Set
            Me.rangField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_nomDetaille
    
    ''' <summary>
    ''' Enum attribute; as a value type it is never Nothing. civiliteSpecified alone decides whether
    ''' it is written, and reading sets that flag True when the attribute is present.
    ''' </summary>
    Private civiliteField As long_civilite
    
    Private civiliteFieldSpecified As Boolean
    
    ''' <summary>
    ''' The name parts are independent optional attributes; each one left as Nothing is simply
    ''' omitted, and no rule here ties them together.
    ''' </summary>
    Private prenomField As String
    
    Private nomUsuelField As String
    
    Private nomUsageField As String
    
    Private nomFamilleField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property civilite() As long_civilite
        Get
            Return Me.civiliteField
        End Get
        Set
            Me.civiliteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property civiliteSpecified() As Boolean
        Get
            Return Me.civiliteFieldSpecified
        End Get
        Set
            Me.civiliteFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property prenom() As String
        Get
            Return Me.prenomField
        End Get
        Set
            Me.prenomField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomUsuel() As String
        Get
            Return Me.nomUsuelField
        End Get
        Set
            Me.nomUsuelField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomUsage() As String
        Get
            Return Me.nomUsageField
        End Get
        Set
            Me.nomUsageField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nomFamille() As String
        Get
            Return Me.nomFamilleField
        End Get
        Set
            Me.nomFamilleField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale"),  _
 System.Xml.Serialization.XmlIncludeAttribute(GetType(type_NIRcertifie))>  _
Partial Public Class type_NIR
    
    ''' <summary>
    ''' Has the same shape as type_identifiant: a cle attribute plus the number as text. The
    ''' XmlInclude on the class lets a type_NIRcertifie instance be serialized where type_NIR is
    ''' declared.
    ''' </summary>
    Private cleField As String
    
    Private valueField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_NIRcertifie
    Inherits type_NIR
    
    ''' <summary>
    ''' Written as a date-only attribute in the yyyy-MM-dd form when dateCertificationSpecified is
    ''' True, discarding the time of day. The cle and Value inherited from type_NIR still serialize
    ''' on the same element.
    ''' </summary>
    Private dateCertificationField As Date
    
    Private dateCertificationFieldSpecified As Boolean
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
    Public Property dateCertification() As Date
        Get
            Return Me.dateCertificationField
        End Get
        Set
            Me.dateCertificationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property dateCertificationSpecified() As Boolean
        Get
            Return Me.dateCertificationFieldSpecified
        End Get
        Set
            Me.dateCertificationFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identite
    
    ''' <summary>
    ''' Declared as the certified subclass rather than type_NIR, so no xsi:type is needed. The
    ''' element carries the certification date attribute when its flag is set.
    ''' </summary>
    Private nIRcertifieField As type_NIRcertifie
    
    ''' <summary>
    ''' nomDetaille and dateNaissance are optional children written after NIRcertifie, in
    ''' declaration order.
    ''' </summary>
    Private nomDetailleField As type_nomDetaille
    
    ''' <summary>
    ''' Not a Date: type_naissance wraps the birth value as text with a rank attribute.
    ''' </summary>
    Private dateNaissanceField As type_naissance
    
    Public Property NIRcertifie() As type_NIRcertifie
        Get
            Return Me.nIRcertifieField
        End Get
        Set
            Me.nIRcertifieField = value
        End Set
    End Property
    
    Public Property nomDetaille() As type_nomDetaille
        Get
            Return Me.nomDetailleField
        End Get
        Set
            Me.nomDetailleField = value
        End Set
    End Property
    
    Public Property dateNaissance() As type_naissance
        Get
            Return Me.dateNaissanceField
        End Get
        Set
            Me.dateNaissanceField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_beneficiaire
    
    ''' <summary>
    ''' identite is the only child element; a Nothing value leaves a beneficiaire element carrying
    ''' at most its porteur attribute.
    ''' </summary>
    Private identiteField As type_identite
    
    ''' <summary>
    ''' Written as an attribute of the beneficiaire element next to the identite child; Nothing
    ''' omits it.
    ''' </summary>
    Private porteurField As String
    
    Public Property identite() As type_identite
        Get
            Return Me.identiteField
        End Get
        Set
            Me.identiteField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property porteur() As String
        Get
            Return Me.porteurField
        End Get
        Set
            Me.porteurField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_organisme
    
    ''' <summary>
    ''' The three organisme codes are separate string attributes; nothing here checks their format
    ''' or that all three are present.
    ''' </summary>
    Private codeRegimeField As String
    
    Private codeCaisseField As String
    
    Private codeCentreField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeRegime() As String
        Get
            Return Me.codeRegimeField
        End Get
        Set
            Me.codeRegimeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeCaisse() As String
        Get
            Return Me.codeCaisseField
        End Get
        Set
            Me.codeCaisseField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property codeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set
            Me.codeCentreField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_NIR_cle_required
    
    ''' <summary>
    ''' Its members match type_NIR, but this is a separate class without the XmlInclude link, so a
    ''' type_NIRcertifie cannot be used here. A Nothing cle simply omits the attribute.
    ''' </summary>
    Private cleField As String
    
    Private valueField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlTextAttribute()>  _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_contratAMO
    
    ''' <summary>
    ''' Contract data pairs a keyed number with organisme codes; each child is dropped when Nothing.
    ''' </summary>
    Private matriculeAssureField As type_NIR_cle_required
    
    ''' <summary>
    ''' The organisme is written as an element whose codes are all attributes, with no text body.
    ''' </summary>
    Private organismeAMOField As type_organisme
    
    Public Property matriculeAssure() As type_NIR_cle_required
        Get
            Return Me.matriculeAssureField
        End Get
        Set
            Me.matriculeAssureField = value
        End Set
    End Property
    
    Public Property organismeAMO() As type_organisme
        Get
            Return Me.organismeAMOField
        End Get
        Set
            Me.organismeAMOField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identification_externe
    
    ''' <summary>
    ''' Two serial-number attributes, both plain Strings with no format checks; either can be
    ''' omitted by leaving it Nothing.
    ''' </summary>
    Private numSerieField As String
    
    Private numSerieCarteARemplacerField As String
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerie() As String
        Get
            Return Me.numSerieField
        End Get
        Set
            Me.numSerieField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieCarteARemplacer() As String
        Get
            Return Me.numSerieCarteARemplacerField
        End Get
        Set
            Me.numSerieCarteARemplacerField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_identification_interne
    
    ''' <summary>
    ''' The internal identifiers are all attributes on one identificationInterne element, so that
    ''' element has no body.
    ''' </summary>
    Private numSerieInterneField As String
    
    Private numFabricantField As String
    
    Private numApplicationField As String
    
    ''' <summary>
    ''' Enum attribute with a Specified companion: it is written only when versionMasqueSpecified is
    ''' True, since a value type cannot signal absence with Nothing.
    ''' </summary>
    Private versionMasqueField As type_version_masque
    
    Private versionMasqueFieldSpecified As Boolean
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numSerieInterne() As String
        Get
            Return Me.numSerieInterneField
        End Get
        Set
            Me.numSerieInterneField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numFabricant() As String
        Get
            Return Me.numFabricantField
        End Get
        Set
            Me.numFabricantField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property numApplication() As String
        Get
            Return Me.numApplicationField
        End Get
        Set
            Me.numApplicationField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property versionMasque() As type_version_masque
        Get
            Return Me.versionMasqueField
        End Get
        Set
            Me.versionMasqueField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property versionMasqueSpecified() As Boolean
        Get
            Return Me.versionMasqueFieldSpecified
        End Get
        Set
            Me.versionMasqueFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_support_carte
    
    ''' <summary>
    ''' The two identification objects are child elements; nature, type and modeUseSecure are
    ''' attributes of the carte element itself.
    ''' </summary>
    Private identificationInterneField As type_identification_interne
    
    Private identificationExterneField As type_identification_externe
    
    ''' <summary>
    ''' Unlike type and modeUseSecure, nature has no Specified companion. The serializer therefore
    ''' writes it whenever the carte element is written, using the enum's default value if it was
    ''' never assigned.
    ''' </summary>
    Private natureField As type_nature
    
    Private typeField As type_type_carte
    
    ''' <summary>
    ''' Controls whether the type attribute appears, so set it together with type. Reading sets it
    ''' True only when the attribute is present.
    ''' </summary>
    Private typeFieldSpecified As Boolean
    
    Private modeUseSecureField As type_modeUseSecure
    
    ''' <summary>
    ''' Same optional-enum rule as typeSpecified, applied to modeUseSecure.
    ''' </summary>
    Private modeUseSecureFieldSpecified As Boolean
    
    Public Property identificationInterne() As type_identification_interne
        Get
            Return Me.identificationInterneField
        End Get
        Set
            Me.identificationInterneField = value
        End Set
    End Property
    
    Public Property identificationExterne() As type_identification_externe
        Get
            Return Me.identificationExterneField
        End Get
        Set
            Me.identificationExterneField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property nature() As type_nature
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property type() As type_type_carte
        Get
            Return Me.typeField
        End Get
        Set
            Me.typeField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property typeSpecified() As Boolean
        Get
            Return Me.typeFieldSpecified
        End Get
        Set
            Me.typeFieldSpecified = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property modeUseSecure() As type_modeUseSecure
        Get
            Return Me.modeUseSecureField
        End Get
        Set
            Me.modeUseSecureField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property modeUseSecureSpecified() As Boolean
        Get
            Return Me.modeUseSecureFieldSpecified
        End Get
        Set
            Me.modeUseSecureFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
Partial Public Class type_donnees_vitale
    
    ''' <summary>
    ''' Card support, contract and beneficiary are child elements written in this order; each is
    ''' optional and dropped when Nothing.
    ''' </summary>
    Private carteField As type_support_carte
    
    Private contratAMOField As type_contratAMO
    
    Private beneficiaireField As type_beneficiaire
    
    ''' <summary>
    ''' Same default-level rule as type_donnees_CPS: the initializer supplies niveau for new and
    ''' deserialized instances alike until it is overwritten.
    ''' </summary>
    Private niveauField As String = "01.00"
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property carte() As type_support_carte
        Get
            Return Me.carteField
        End Get
        Set
            Me.carteField = value
        End Set
    End Property
    
    Public Property contratAMO() As type_contratAMO
        Get
            Return Me.contratAMOField
        End Get
        Set
            Me.contratAMOField = value
        End Set
    End Property
    
    Public Property beneficiaire() As type_beneficiaire
        Get
            Return Me.beneficiaireField
        End Get
        Set
            Me.beneficiaireField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property niveau() As String
        Get
            Return Me.niveauField
        End Get
        Set
            Me.niveauField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
Partial Public Class type_teledeclarerMT
    
    ''' <summary>
    ''' The request has two branches; either may be Nothing and is then omitted from the document.
    ''' </summary>
    Private donneesVitaleField As type_donnees_vitale
    
    Private donneesCPSField As type_donnees_CPS
    
    ''' <summary>
    ''' Without this explicit namespace the child would inherit the request type's namespace; with
    ''' it, donneesVitale matches the XmlType of type_donnees_vitale.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Property donneesVitale() As type_donnees_vitale
        Get
            Return Me.donneesVitaleField
        End Get
        Set
            Me.donneesVitaleField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Applies the same override to donneesCPS, placing it in the namespace declared on
    ''' type_donnees_CPS, so the two top-level children sit in different namespaces.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Property donneesCPS() As type_donnees_CPS
        Get
            Return Me.donneesCPSField
        End Get
        Set
            Me.donneesCPSField = value
        End Set
    End Property
End Class
End Namespace
