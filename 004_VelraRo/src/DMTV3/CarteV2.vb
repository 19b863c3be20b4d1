Option Strict On
Option Explicit On


Namespace DMTV3

<CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>
<Serializable(),
 Diagnostics.DebuggerStepThroughAttribute(),
 ComponentModel.DesignerCategoryAttribute("code"),
 Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>
Partial Public Class NIR

    ''' <summary>
    ''' Number and key as Num and Cle child elements. Unlike NIRCertifie, there is no certification
    ''' date.
    ''' </summary>
    Private numField As String

    ''' <summary>
    ''' The key is held as text apart from Num, and the setter stores whatever it is given, with no
    ''' length or consistency check against the number.
    ''' </summary>
    Private cleField As String

    ''' <summary>
    ''' Plain pass-through to numField; by default XmlSerializer names the element after this
    ''' property, so renaming it changes the XML it reads and writes.
    ''' </summary>
    Public Property Num() As String
        Get
            Return Me.numField
        End Get
        Set(value As String)
            Me.numField = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through pattern as Num, so Num and Cle can be set in either order or left Nothing
    ''' independently.
    ''' </summary>
    Public Property Cle() As String
        Get
            Return Me.cleField
        End Get
        Set(value As String)
            Me.cleField = value
        End Set
    End Property
End Class

<CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>
<Serializable(),
 Diagnostics.DebuggerStepThroughAttribute(),
 ComponentModel.DesignerCategoryAttribute("code"),
 Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>
Partial Public Class Assure

    ''' <summary>
    ''' The insured person's identity is only this NIR; when it is Nothing, callers reading Id.Num
    ''' must check for that first.
    ''' </summary>
    Private idField As NIR

    Public Property Id() As NIR
        Get
            Return Me.idField
        End Get
        Set(value As NIR)
            Me.idField = value
        End Set
    End Property
End Class

<CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0")>
<Serializable(),
 Diagnostics.DebuggerStepThroughAttribute(),
 ComponentModel.DesignerCategoryAttribute("code"),
 Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam")>
Partial Public Class Couverture

    ''' <summary>
    ''' Coverage data: the managing-body codes as text, then the insured person and the beneficiary,
    ''' each omitted when Nothing.
    ''' </summary>
    Private grandRegimeField As String

    ''' <summary>
    ''' These codes are strings, so a value such as 01 keeps its leading zero when read and written
    ''' back.
    ''' </summary>
    Private organismeField As String

    Private codeCentreField As String

    ''' <summary>
    ''' ASSURE carries a NIR, while BENEFICIAIRE's Nir is a NIRCertifie, so the two numbers are of
    ''' different types.
    ''' </summary>
    Private aSSUREField As Assure

    ''' <summary>
    ''' Nothing here ties the beneficiary to ASSURE, so either may be set without the other.
    ''' </summary>
    Private bENEFICIAIREField As Beneficiaire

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

    Public Property CodeCentre() As String
        Get
            Return Me.codeCentreField
        End Get
        Set(value As String)
            Me.codeCentreField = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored Assure reference itself, so changes made through it show up in
    ''' this Couverture.
    ''' </summary>
    Public Property ASSURE() As Assure
        Get
            Return Me.aSSUREField
        End Get
        Set(value As Assure)
            Me.aSSUREField = value
        End Set
    End Property

    ''' <summary>
    ''' Like ASSURE, the upper-case property name sets the default element name, which differs from
    ''' the Beneficiaire type name.
    ''' </summary>
    Public Property BENEFICIAIRE() As Beneficiaire
        Get
            Return Me.bENEFICIAIREField
        End Get
        Set(value As Beneficiaire)
            Me.bENEFICIAIREField = value
        End Set
    End Property
End Class
End Namespace
