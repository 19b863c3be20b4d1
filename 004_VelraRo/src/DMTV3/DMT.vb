' Holds the object graph for two XML messages. SI_REQMT_SI_REQMT wraps a timestamp and a
' Beneficiaire_SI_REQMT, which holds two Matricule_SI_REQMT numbers, birth data and a coverage
' object. REPMTRAIT carries an identification string, a timestamp, nature and version attributes,
' and a Declaration that points to an Organisme. The classes have no logic, so XmlSerializer
' decides the wire form from their attributes and writes child elements in property declaration
' order. The request classes and the reply classes declare different XML namespaces, and both
' timestamps appear only when their Specified flags are set.
Option Strict On
Option Explicit On


Namespace DMTV3

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Partial Public Class Matricule_SI_REQMT
    
    ''' <summary>
    ''' Number and key are separate strings; nothing here checks their lengths or that the key
    ''' matches the number.
    ''' </summary>
    Private numField As String
    
    Private cleField As String
    
    Public Property Num() As String
        Get
            Return Me.numField
        End Get
        Set
            Me.numField = value
        End Set
    End Property
    
    Public Property Cle() As String
        Get
            Return Me.cleField
        End Get
        Set
            Me.cleField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:beneficiaire")>  _
Partial Public Class Beneficiaire_SI_REQMT
    
    Private nirField As Matricule_SI_REQMT
    
    ''' <summary>
    ''' Has the same type as Nir and is serialized as a separate NirOD element. Either of the two
    ''' may be Nothing on its own, which drops only that element.
    ''' </summary>
    Private nirODField As Matricule_SI_REQMT
    
    Private dateNaiField As String
    
    Private rangNaiField As String
    
    ''' <summary>
    ''' Written as a COUVERTURE child element when it is not Nothing; the property name is used
    ''' unchanged as the element name.
    ''' </summary>
    Private cOUVERTUREField As Couverture_SI_REQMT
    
    ''' <summary>
    ''' Explicit parameterless constructor, the form XmlSerializer needs to create instances while
    ''' reading.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property Nir() As Matricule_SI_REQMT
        Get
            Return Me.nirField
        End Get
        Set
            Me.nirField = value
        End Set
    End Property
    
    Public Property NirOD() As Matricule_SI_REQMT
        Get
            Return Me.nirODField
        End Get
        Set
            Me.nirODField = value
        End Set
    End Property
    
    Public Property DateNai() As String
        Get
            Return Me.dateNaiField
        End Get
        Set
            Me.dateNaiField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The rank is typed integer in the schema but kept as a String, so no numeric conversion
    ''' happens in this class.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
    Public Property RangNai() As String
        Get
            Return Me.rangNaiField
        End Get
        Set
            Me.rangNaiField = value
        End Set
    End Property
    
    Public Property COUVERTURE() As Couverture_SI_REQMT
        Get
            Return Me.cOUVERTUREField
        End Get
        Set
            Me.cOUVERTUREField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:ir:si_reqmt")>  _
Partial Public Class SI_REQMT_SI_REQMT
    
    ''' <summary>
    ''' Serialized as a full xs:dateTime including the time of day, unlike the date-only
    ''' DateCertification fields.
    ''' </summary>
    Private tempsField As Date
    
    ''' <summary>
    ''' Companion of Temps. While it is False the Temps element is omitted, even if a value was
    ''' assigned. Deserializing a document that contains Temps sets it to True.
    ''' </summary>
    Private tempsFieldSpecified As Boolean
    
    ''' <summary>
    ''' A Nothing beneficiary omits the BENEFICIAIRE element, leaving only the optional timestamp in
    ''' the message.
    ''' </summary>
    Private bENEFICIAIREField As Beneficiaire_SI_REQMT
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property Temps() As Date
        Get
            Return Me.tempsField
        End Get
        Set
            Me.tempsField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TempsSpecified() As Boolean
        Get
            Return Me.tempsFieldSpecified
        End Get
        Set
            Me.tempsFieldSpecified = value
        End Set
    End Property
    
    Public Property BENEFICIAIRE() As Beneficiaire_SI_REQMT
        Get
            Return Me.bENEFICIAIREField
        End Get
        Set
            Me.bENEFICIAIREField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Partial Public Class Organisme
    
    Private grandRegimeField As String
    
    Private organisme1Field As String
    
    Private nomField As String
    
    Private codeCentreField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property GrandRegime() As String
        Get
            Return Me.grandRegimeField
        End Get
        Set
            Me.grandRegimeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The property is named Organisme1 but serializes as a child element named Organisme, the same
    ''' name as its class. Changing this string changes the element name on the wire.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("Organisme")>  _
    Public Property Organisme1() As String
        Get
            Return Me.organisme1Field
        End Get
        Set
            Me.organisme1Field = value
        End Set
    End Property
    
    Public Property Nom() As String
        Get
            Return Me.nomField
        End Get
        Set
            Me.nomField = value
        End Set
    End Property
    
    Public Property CodeCentre() As String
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
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Partial Public Class Declaration
    
    Private numeroField As String
    
    ''' <summary>
    ''' Links the declaration number to an Organisme object; Nothing omits the ORGANISME element.
    ''' </summary>
    Private oRGANISMEField As Organisme
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property Numero() As String
        Get
            Return Me.numeroField
        End Get
        Set
            Me.numeroField = value
        End Set
    End Property
    
    Public Property ORGANISME() As Organisme
        Get
            Return Me.oRGANISMEField
        End Get
        Set
            Me.oRGANISMEField = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.cnamts.fr/REPMTRAIT")>  _
Partial Public Class REPMTRAIT
    
    Private identificationField As String
    
    ''' <summary>
    ''' Follows the same optional-timestamp rule as SI_REQMT_SI_REQMT: written as xs:dateTime only
    ''' when TempsSpecified is True.
    ''' </summary>
    Private tempsField As Date
    
    Private tempsFieldSpecified As Boolean
    
    Private dECLARATIONField As Declaration
    
    Private natureField As String
    
    Private versionField As String
    
    Public Sub New()
        MyBase.New()
    End Sub

    
    Public Property Identification() As String
        Get
            Return Me.identificationField
        End Get
        Set
            Me.identificationField = value
        End Set
    End Property
    
    Public Property Temps() As Date
        Get
            Return Me.tempsField
        End Get
        Set
            Me.tempsField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TempsSpecified() As Boolean
        Get
            Return Me.tempsFieldSpecified
        End Get
        Set
            Me.tempsFieldSpecified = value
        End Set
    End Property
    
    Public Property DECLARATION() As Declaration
        Get
            Return Me.dECLARATIONField
        End Get
        Set
            Me.dECLARATIONField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Nature and Version become attributes of the REPMTRAIT element instead of child elements; a
    ''' Nothing value leaves the attribute out.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Nature() As String
        Get
            Return Me.natureField
        End Get
        Set
            Me.natureField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlAttributeAttribute()>  _
    Public Property Version() As String
        Get
            Return Me.versionField
        End Get
        Set
            Me.versionField = value
        End Set
    End Property
End Class

End Namespace
