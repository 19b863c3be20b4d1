' Defines two XmlSerializer data classes for a beneficiary record that share one XML namespace.
' Beneficiaire holds a nested NIRCertifie object plus birth date, rank and holder strings, and
' NIRCertifie holds a number, a key and an optional certification date. The classes contain no
' logic, so each property becomes a child element in declaration order, and a Nothing reference
' omits its element. The certification date reaches the XML only when the caller also sets its
' Specified flag.
Option Strict On
Option Explicit On


Namespace DMTV3

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Partial Public Class NIRCertifie

    ''' <summary>
    ''' Number and key are written as separate child elements here, unlike type_NIR, where the key
    ''' is an attribute and the number is the element text.
    ''' </summary>
    Private numField As String

    Private cleField As String

    ''' <summary>
    ''' Serialized as an xs:date, so only the year, month and day are written; any time of day is
    ''' dropped and comes back as midnight after a round trip.
    ''' </summary>
    Private dateCertificationField As Date

    ''' <summary>
    ''' The serializer finds this flag by its name. The date element is written only when the flag
    ''' is True, and reading a document that contains the element sets it to True. Assigning
    ''' DateCertification alone leaves the date out of the output.
    ''' </summary>
    Private dateCertificationFieldSpecified As Boolean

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

    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
    Public Property DateCertification() As Date
        Get
            Return Me.dateCertificationField
        End Get
        Set(value As Date)
            Me.dateCertificationField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property DateCertificationSpecified() As Boolean
        Get
            Return Me.dateCertificationFieldSpecified
        End Get
        Set(value As Boolean)
            Me.dateCertificationFieldSpecified = value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>  _
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>  _
Partial Public Class Beneficiaire

    ''' <summary>
    ''' A nested object, not flat fields: when it is Nothing, the serializer omits the whole Nir
    ''' element instead of writing empty number and key children.
    ''' </summary>
    Private nirField As NIRCertifie

    Private dateNaiField As String

    ''' <summary>
    ''' The rank is typed integer in the XML schema but stored as a String, so this class does no
    ''' parsing or range checking on it.
    ''' </summary>
    Private rangField As String

    Private porteurField As String

    Public Property Nir() As NIRCertifie
        Get
            Return Me.nirField
        End Get
        Set(value As NIRCertifie)
            Me.nirField = value
        End Set
    End Property

    Public Property DateNai() As String
        Get
            Return Me.dateNaiField
        End Get
        Set(value As String)
            Me.dateNaiField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
    Public Property Rang() As String
        Get
            Return Me.rangField
        End Get
        Set(value As String)
            Me.rangField = value
        End Set
    End Property

    Public Property Porteur() As String
        Get
            Return Me.porteurField
        End Get
        Set(value As String)
            Me.porteurField = value
        End Set
    End Property
End Class

End Namespace
