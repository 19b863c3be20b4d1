' Defines the XML shapes for a person's identity, an insurance contract, a pair of serial numbers
' and client authorisation data, plus the event-argument type that hands back the result of an
' asynchronous web-service call. Each class is a property bag whose attributes tell XmlSerializer
' whether a member becomes an XML attribute, element text or a child element; none of them checks
' its values. Identity data nests from type_beneficiaire to type_identite, then to
' type_NIRcertifie and type_nomDetaille, while type_donneesClient travels on its own as a SOAP
' header carrying authorisation entries. DebuggerStepThrough on each class makes the debugger step
' over their accessors. Runtime behaviour appears only in
' CallTeledeclarerMTCompletedEventArgs.Result, which raises any stored error or cancellation
' before it returns the first result.
Imports VelraRo.DMTV3

Namespace DMTITest

    ''' <summary>
    ''' Holds a civility value and four name variants, all written as XML attributes on one element;
    ''' a string member left as Nothing produces no attribute at all.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_nomDetaille

        ''' <summary>
        ''' Paired with civiliteFieldSpecified, which decides whether this value reaches the XML at
        ''' all.
        ''' </summary>
        Private civiliteField As long_civilite

        Private civiliteFieldSpecified As Boolean

        Private prenomField As String

        Private nomUsuelField As String

        Private nomUsageField As String

        Private nomFamilleField As String

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property civilite() As long_civilite
            Get
                Return Me.civiliteField
            End Get
            Set(value As long_civilite)
                Me.civiliteField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer treats a Boolean named after another member plus "Specified" as that
        ''' member's presence flag. While it is False the civilite attribute is left out on write,
        ''' and on read it becomes True only when the attribute was present. XmlIgnore keeps the
        ''' flag itself out of the XML, so setting civilite alone writes nothing until this is also
        ''' set to True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property civiliteSpecified() As Boolean
            Get
                Return Me.civiliteFieldSpecified
            End Get
            Set(value As Boolean)
                Me.civiliteFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property prenom() As String
            Get
                Return Me.prenomField
            End Get
            Set(value As String)
                Me.prenomField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property nomUsuel() As String
            Get
                Return Me.nomUsuelField
            End Get
            Set(value As String)
                Me.nomUsuelField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property nomUsage() As String
            Get
                Return Me.nomUsageField
            End Get
            Set(value As String)
                Me.nomUsageField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property nomFamille() As String
            Get
                Return Me.nomFamilleField
            End Get
            Set(value As String)
                Me.nomFamilleField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Groups the certified number, the detailed name and the birth data of one person. With no
    ''' attribute markings, each property is written as a child element named after the property,
    ''' and a property left as Nothing is omitted.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_identite

        Private nIRcertifieField As type_NIRcertifie

        Private nomDetailleField As type_nomDetaille

        Private dateNaissanceField As type_naissance

        Public Property NIRcertifie() As type_NIRcertifie
            Get
                Return Me.nIRcertifieField
            End Get
            Set(value As type_NIRcertifie)
                Me.nIRcertifieField = value
            End Set
        End Property

        Public Property nomDetaille() As type_nomDetaille
            Get
                Return Me.nomDetailleField
            End Get
            Set(value As type_nomDetaille)
                Me.nomDetailleField = value
            End Set
        End Property

        Public Property dateNaissance() As type_naissance
            Get
                Return Me.dateNaissanceField
            End Get
            Set(value As type_naissance)
                Me.dateNaissanceField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Adds a certification date attribute to type_NIR, so the number text and its cle attribute
    ''' still come from the base class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code"), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_NIRcertifie
        Inherits VelraRo.DMTITest.type_NIR

        Private dateCertificationField As Date

        Private dateCertificationFieldSpecified As Boolean

        ''' <summary>
        ''' DataType "date" makes the serializer write only the calendar date, so any time of day
        ''' held in the value is dropped on write and reads back as midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")> _
        Public Property dateCertification() As Date
            Get
                Return Me.dateCertificationField
            End Get
            Set(value As Date)
                Me.dateCertificationField = value
            End Set
        End Property

        ''' <summary>
        ''' Uses the same presence-flag pattern as civiliteSpecified. While this is False the
        ''' certification date is omitted whatever dateCertification holds, because a Date can never
        ''' be Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property dateCertificationSpecified() As Boolean
            Get
                Return Me.dateCertificationFieldSpecified
            End Get
            Set(value As Boolean)
                Me.dateCertificationFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds an identifier as element text, with its key as an attribute. For example, Value "123"
    ''' and cle "45" give an element whose text is 123 and which carries cle="45". XmlInclude of
    ''' type_NIRcertifie lets a member typed as type_NIR hold a certified instance; the serializer
    ''' then writes an xsi:type marker so the derived class is rebuilt on read. Without the include,
    ''' serializing such an object through a base-typed member fails.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale"), _
    System.Xml.Serialization.XmlIncludeAttribute(GetType(VelraRo.DMTITest.type_NIRcertifie))> _
    Public Class type_NIR

        Private cleField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property cle() As String
            Get
                Return Me.cleField
            End Get
            Set(value As String)
                Me.cleField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlText maps this member to the element's own text content rather than to a child
        ''' element; a class can have only one such member.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()> _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(value As String)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Places an identity block as a child element and the porteur string as an attribute on the
    ''' same enclosing element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_beneficiaire

        Private identiteField As type_identite

        Private porteurField As String

        Public Property identite() As type_identite
            Get
                Return Me.identiteField
            End Get
            Set(value As type_identite)
                Me.identiteField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property porteur() As String
            Get
                Return Me.porteurField
            End Get
            Set(value As String)
                Me.porteurField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Three organisation codes written as attributes on a single element; each is a free string,
    ''' so no format or length is enforced here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_organisme

        Private codeRegimeField As String

        Private codeCaisseField As String

        Private codeCentreField As String

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property codeRegime() As String
            Get
                Return Me.codeRegimeField
            End Get
            Set(value As String)
                Me.codeRegimeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property codeCaisse() As String
            Get
                Return Me.codeCaisseField
            End Get
            Set(value As String)
                Me.codeCaisseField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property codeCentre() As String
            Get
                Return Me.codeCentreField
            End Get
            Set(value As String)
                Me.codeCentreField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Pairs the insured person's number with an organisation. matriculeAssure is typed as the base
    ''' type_NIR, so it may hold either a plain or a certified number, relying on the XmlInclude
    ''' declared on type_NIR.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_contratAMO

        Private matriculeAssureField As type_NIR

        Private organismeAMOField As type_organisme

        Public Property matriculeAssure() As type_NIR
            Get
                Return Me.matriculeAssureField
            End Get
            Set(value As type_NIR)
                Me.matriculeAssureField = value
            End Set
        End Property

        Public Property organismeAMO() As type_organisme
            Get
                Return Me.organismeAMOField
            End Get
            Set(value As type_organisme)
                Me.organismeAMOField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Two serial-number strings written as attributes on one element; either one left as Nothing
    ''' is simply not written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")> _
    Public Class type_identification_externe

        Private numSerieField As String

        Private numSerieCarteARemplacerField As String

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property numSerie() As String
            Get
                Return Me.numSerieField
            End Get
            Set(value As String)
                Me.numSerieField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property numSerieCarteARemplacer() As String
            Get
                Return Me.numSerieCarteARemplacerField
            End Get
            Set(value As String)
                Me.numSerieCarteARemplacerField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Declared in the same client namespace as type_donneesClient, not the namespace of the
    ''' identity types above. type and version are written as attributes and Value as the element
    ''' text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Client")> _
    Public Class type_autorisation

        Private typeField As String

        Private versionField As String

        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property type() As String
            Get
                Return Me.typeField
            End Get
            Set(value As String)
                Me.typeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set(value As String)
                Me.versionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlTextAttribute()> _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set(value As String)
                Me.valueField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Travels as a SOAP header: inheriting SoapHeader lets a proxy method marked with a SoapHeader
    ''' attribute put an instance into the envelope header. XmlRoot fixes the element name as
    ''' donneesClient, so the class name never appears in the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"), _
    System.SerializableAttribute(), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
    System.ComponentModel.DesignerCategoryAttribute("code"), _
    System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Client"), _
    System.Xml.Serialization.XmlRootAttribute("donneesClient", [Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Client", IsNullable:=False)> _
    Public Class type_donneesClient : Inherits System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' XmlElement on an array writes one autorisation element per entry directly under
        ''' donneesClient, with no wrapping element; an array that is Nothing or empty writes none.
        ''' </summary>
        Private autorisationField() As type_autorisation

        ''' <summary>
        ''' Set when the object is built, so the niveau attribute is always written unless a caller
        ''' sets it to Nothing.
        ''' </summary>
        Private niveauField As String = "01.00"

        <System.Xml.Serialization.XmlElementAttribute("autorisation")> _
        Public Property autorisation() As type_autorisation()
            Get
                Return Me.autorisationField
            End Get
            Set(value() As type_autorisation)
                Me.autorisationField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property niveau() As String
            Get
                Return Me.niveauField
            End Get
            Set(value As String)
                Me.niveauField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the outcome of one asynchronous call. The base class stores the error, the cancelled
    ''' flag and the caller's state, while this class keeps the raw array of results.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"), _
    System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class CallTeledeclarerMTCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the values returned by the call; Result reads only index zero.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Declared Friend, so only code in the same assembly can build one, handing over the
        ''' unpacked results along with the completion status.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As type_TeledeclarerMTResponse
            Get
                ' Throws before any result is read: a TargetInvocationException wrapping Error if
                ' the call failed, or an InvalidOperationException if it was cancelled. A failed
                ' call therefore never yields a silent Nothing here.
                Me.RaiseExceptionIfNecessary
                ' The cast expects index zero to hold a type_TeledeclarerMTResponse. An empty
                ' array raises IndexOutOfRangeException, an entry of another type raises
                ' InvalidCastException, and a Nothing entry returns Nothing.
                Return CType(Me.results(0),type_TeledeclarerMTResponse)
            End Get
        End Property
    End Class

End Namespace
