' Maps SOAP headers and request and response bodies onto plain classes that XmlSerializer reads
' and writes, and provides a SOAP 1.2 client proxy for the ConsulterHistorique operation. Each
' class keeps private backing fields behind properties. Xml attributes on those properties decide
' whether a value becomes a child element, an XML attribute or element text, and which namespace
' it goes in. The proxy sends its donneesVitale and donneesClient properties as SOAP headers on
' each ConsulterHistorique call, so callers set both before calling it or starting its
' asynchronous form. Value-type members that may be absent are paired with Boolean ...Specified
' flags, and two completion-argument classes rethrow an asynchronous call's error before returning
' its first result.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports VelraRo.DMTV3

Namespace DMTV3

    #Region "V3"

    ''' <summary>
    ''' Reads and writes one element: R becomes an XML attribute on it and Value becomes its text.
    ''' The element's name comes from the property that holds the instance, as with LOGICIEL.IDAM.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
        System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class IdentiteStringRef

        ''' <summary>
        ''' Left as Nothing, XmlSerializer writes no R attribute; after reading, Nothing means the
        ''' attribute was absent.
        ''' </summary>
        Private rField As String

        ''' <summary>
        ''' Holds the element's text content; because of XmlText, this type may carry attributes but
        ''' no child elements.
        ''' </summary>
        Private valueField As String

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property R() As String
            Get
                Return Me.rField
            End Get
            Set(value As String)
                Me.rField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlTextAttribute()>  _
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
    ''' None of its members carries an Xml attribute, so each is written as a child element named
    ''' after its property, in this type's namespace. A member left as Nothing is simply omitted, so
    ''' every child is optional on write.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
        System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps")>  _
    Public Class LOGICIEL

        Private iDAMField As IdentiteStringRef

        Private versionField As String

        Private instanceField As String

        Private nomField As String

        Public Property IDAM() As IdentiteStringRef
            Get
                Return Me.iDAMField
            End Get
            Set(value As IdentiteStringRef)
                Me.iDAMField = value
            End Set
        End Property

        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set(value As String)
                Me.versionField = value
            End Set
        End Property

        Public Property Instance() As String
            Get
                Return Me.instanceField
            End Get
            Set(value As String)
                Me.instanceField = value
            End Set
        End Property

        Public Property Nom() As String
            Get
                Return Me.nomField
            End Get
            Set(value As String)
                Me.nomField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Serves as a SOAP header root. Inheriting SoapHeader is what lets a proxy method list it in a
    ''' SoapHeaderAttribute. IsNullable False means a Nothing header produces no element rather than
    ''' an xsi:nil one. Nature and Version go on the root element as attributes; the other members
    ''' become its children.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
        System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:lps:ctxlps"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:siram:lps:ctxlps", IsNullable:=False)>  _
    Public Class ContexteLPS
        Inherits System.Web.Services.Protocols.SoapHeader

        Private idField As String

        ''' <summary>
        ''' As a value type with no Specified flag, Temps is always written, in the full
        ''' date-and-time form because no DataType is given; if it was never set, Date's default
        ''' value of year 1 is sent.
        ''' </summary>
        Private tempsField As Date

        Private emetteurField As String

        ''' <summary>
        ''' When Nothing, the whole LPS child element and its nested LOGICIEL content are left out.
        ''' </summary>
        Private lPSField As LOGICIEL

        Private natureField As String

        Private versionField As String

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set(value As String)
                Me.idField = value
            End Set
        End Property

        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set(value As Date)
                Me.tempsField = value
            End Set
        End Property

        Public Property Emetteur() As String
            Get
                Return Me.emetteurField
            End Get
            Set(value As String)
                Me.emetteurField = value
            End Set
        End Property

        Public Property LPS() As LOGICIEL
            Get
                Return Me.lPSField
            End Get
            Set(value As LOGICIEL)
                Me.lPSField = value
            End Set
        End Property

        ''' <summary>
        ''' Nature and Version are XML attributes of the header element itself, not children, so
        ''' they are omitted only when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Nature() As String
            Get
                Return Me.natureField
            End Get
            Set(value As String)
                Me.natureField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set(value As String)
                Me.versionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Root element Security. The namespace literal is split across two lines and joined with
    ''' &amp;, which yields the same URI as the XmlType namespace. The type has no typed members, so
    ''' the caller builds its content as XmlElement and XmlAttribute nodes (for example with
    ''' XmlDocument.CreateElement). Incoming content is received unparsed in the same two arrays.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlRootAttribute("Security", [Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-se"& _
        "cext-1.0.xsd", IsNullable:=False),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd"),  _
        System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SecurityHeaderType
        Inherits System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' Because no other member claims child elements, XmlAnyElement collects every child of
        ''' Security here on read, and writes the array back out in its order.
        ''' </summary>
        Private anyField() As System.Xml.XmlElement

        ''' <summary>
        ''' Collects every attribute found on the Security element on read and writes each back out;
        ''' Nothing writes none.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute

        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Public Property Any() As System.Xml.XmlElement()
            Get
                Return Me.anyField
            End Get
            Set(value As System.Xml.XmlElement())
                Me.anyField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                Return Me.anyAttrField
            End Get
            Set(value As System.Xml.XmlAttribute())
                Me.anyAttrField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Second SOAP header type with its own namespace. It repeats ContexteLPS's layout (Id, Temps
    ''' and Emetteur as elements, Nature and Version as attributes) and adds an optional DateRef and
    ''' a COUVERTURE child.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:siram:bam:ctxbam"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="urn:siram:bam:ctxbam", IsNullable:=False),  _
        System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ContexteBAM
        Inherits System.Web.Services.Protocols.SoapHeader

        Private idField As String

        Private tempsField As Date

        Private emetteurField As String

        ''' <summary>
        ''' A Date cannot be Nothing, so absence is expressed through the flag below: DateRef is
        ''' written only while DateRefSpecified is True. Setting DateRef alone leaves the flag
        ''' False, and the date is then dropped from the output without error.
        ''' </summary>
        Private dateRefField As Date

        ''' <summary>
        ''' XmlSerializer finds this flag by the DateRef plus Specified naming convention; after
        ''' reading, True means a DateRef element was present.
        ''' </summary>
        Private dateRefFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing omits the COUVERTURE element entirely.
        ''' </summary>
        Private cOUVERTUREField As Couverture

        Private natureField As String

        Private versionField As String

        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set(value As String)
                Me.idField = value
            End Set
        End Property

        Public Property Temps() As Date
            Get
                Return Me.tempsField
            End Get
            Set(value As Date)
                Me.tempsField = value
            End Set
        End Property

        Public Property Emetteur() As String
            Get
                Return Me.emetteurField
            End Get
            Set(value As String)
                Me.emetteurField = value
            End Set
        End Property

        Public Property DateRef() As Date
            Get
                Return Me.dateRefField
            End Get
            Set(value As Date)
                Me.dateRefField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, while the serializer still consults it
        ''' through the naming convention.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateRefSpecified() As Boolean
            Get
                Return Me.dateRefFieldSpecified
            End Get
            Set(value As Boolean)
                Me.dateRefFieldSpecified = value
            End Set
        End Property

        Public Property COUVERTURE() As Couverture
            Get
                Return Me.cOUVERTUREField
            End Get
            Set(value As Couverture)
                Me.cOUVERTUREField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Nature() As String
            Get
                Return Me.natureField
            End Get
            Set(value As String)
                Me.natureField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set(value As String)
                Me.versionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries the outcome of an asynchronous call. The constructor is Friend, so only code in this
    ''' assembly creates it, from the Results, Error, Cancelled and UserState of an
    ''' InvokeCompletedEventArgs, the same way OnConsulterHistoriqueOperationCompleted does for its
    ''' own argument type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class CallTeledeclarerMTCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw return values of the call; index 0 holds the operation's return value.
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, cancel flag and user state, which
            ' RaiseExceptionIfNecessary and the inherited UserState property later read.
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As type_teledeclarerMTResponse
            Get
                ' Runs before results is touched: a cancelled call throws
                ' InvalidOperationException, and a failed one throws TargetInvocationException
                ' wrapping Error. Handlers should therefore test Error and Cancelled first, or
                ' catch, before reading Result.
                Me.RaiseExceptionIfNecessary()
                ' Nothing passes through as Nothing; a value of any other type would throw
                ' InvalidCastException.
                Return CType(Me.results(0), type_teledeclarerMTResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same shape as CallTeledeclarerMTCompletedEventArgs, but Result is typed as
    ''' SI_INFOMT_SI_INFOMT.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LireMTCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As SI_INFOMT_SI_INFOMT
            Get
                ' Keeping this check ahead of the cast means a failed or cancelled call surfaces
                ' its exception rather than reading an array that holds no valid result.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me.results(0), SI_INFOMT_SI_INFOMT)
            End Get
        End Property
    End Class

    #End Region

End Namespace

Namespace HRITest

    ''' <summary>
    ''' SOAP client proxy bound to HRServiceBinding. XmlInclude registers type_identifiant so the
    ''' serializer accepts that type wherever a base type is declared in a message.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="HRServiceBinding", [Namespace]:="http://www.InterRegimes.fr/HR5"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(type_identifiant))>  _
    Public Class HistoriqueRemboursement
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Sent as a SOAP header on ConsulterHistorique. The header attributes there refer to the
        ''' properties by name, so these names and those strings must stay matched.
        ''' </summary>
        Private donneesClientField As DMTITest.type_donneesClient

        Private donneesVitaleField As type_donnees_vitale

        ''' <summary>
        ''' Created on the first asynchronous call and reused for every later one, so each call
        ''' shares one completion handler.
        ''' </summary>
        Private ConsulterHistoriqueOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False only while default credentials were switched on automatically for a local URL. Any
        ''' explicit UseDefaultCredentials assignment, or a non-local starting URL, sets it True,
        ''' after which the Url setter never changes credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New()
            ' Requests use a SOAP 1.2 envelope, so the endpoint must accept SOAP 1.2.
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            ' The address comes from application settings and is assigned through the shadowed Url
            ' setter below.
            Me.Url = Global.VelraRo.My.MySettings.Default.HRITest_HistoriqueRemboursement
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowed setter, which marks the choice as
                ' explicit; the next line must come after it to reset the flag, otherwise the
                ' automatic choice could never be undone by a URL change.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local starting URL the flag is set True, so later Url changes leave
                ' credentials alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        Public Property donneesClient() As DMTITest.type_donneesClient
            Get
                Return Me.donneesClientField
            End Get
            Set(value As DMTITest.type_donneesClient)
                Me.donneesClientField = value
            End Set
        End Property

        Public Property donneesVitale() As type_donnees_vitale
            Get
                Return Me.donneesVitaleField
            End Get
            Set(value As type_donnees_vitale)
                Me.donneesVitaleField = value
            End Set
        End Property

        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set(value As String)
                ' Reads the old address from MyBase.Url, so the test must run before the
                ' assignment below; reversing the two would compare the new URL with itself.
                If (Me.IsLocalFileSystemWebService(MyBase.Url) = true _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false) _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment here, even False, counts as explicit and stops the Url setter from
        ''' changing credentials later; assigning through a base-class reference bypasses this.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set(value As Boolean)
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Raised once per completed asynchronous ConsulterHistorique call, but only when a handler
        ''' is attached at that moment.
        ''' </summary>
        Public Event ConsulterHistoriqueCompleted As ConsulterHistoriqueCompletedEventHandler

        ''' <summary>
        ''' Both properties are sent as headers. The first argument is the SOAPAction value. With
        ''' Literal and Bare, the parameter itself is the body element named ConsulterHistorique,
        ''' and the reply is expected as a ConsulterHistoriqueResponse element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("donneesVitale"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("donneesClient"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("ConsulterHistorique", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function [ConsulterHistorique](<System.Xml.Serialization.XmlElementAttribute("ConsulterHistorique", [Namespace]:="http://www.InterRegimes.fr/HR5")> ByVal ConsulterHistorique1 As type_consulterHR) As <System.Xml.Serialization.XmlElementAttribute("ConsulterHistoriqueResponse", [Namespace]:="http://www.InterRegimes.fr/HR5")> type_consulterHRResponse
            ' Blocks until the reply arrives, serializing the two header properties as they stand
            ' at this moment; a SOAP fault surfaces as SoapException and transport failures as
            ' WebException.
            Dim results() As Object = Me.Invoke("ConsulterHistorique", New Object() {ConsulterHistorique1})
            ' The single return value sits at index 0 of the results array.
            Return CType(results(0),type_consulterHRResponse)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the call cannot later be singled out by a distinct state
        ''' object for CancelAsync.
        ''' </summary>
        Public Overloads Sub ConsulterHistoriqueAsync(ByVal ConsulterHistorique1 As type_consulterHR)
            Me.ConsulterHistoriqueAsync(ConsulterHistorique1, Nothing)
        End Sub

        Public Overloads Sub ConsulterHistoriqueAsync(ByVal ConsulterHistorique1 As type_consulterHR, ByVal userState As Object)
            ' The delegate is created once and cached, so repeated asynchronous calls reuse the
            ' same callback.
            If (Me.ConsulterHistoriqueOperationCompleted Is Nothing) Then
                Me.ConsulterHistoriqueOperationCompleted = AddressOf Me.OnConsulterHistoriqueOperationCompleted
            End If
            ' Returns immediately; the completion callback is posted through the
            ' SynchronizationContext current at call time, such as the UI thread in a forms
            ' application.
            Me.InvokeAsync("ConsulterHistorique", New Object() {ConsulterHistorique1}, Me.ConsulterHistoriqueOperationCompleted, userState)
        End Sub

        Private Sub OnConsulterHistoriqueOperationCompleted(ByVal arg As Object)
            ' ConsulterHistoriqueCompletedEvent is the backing delegate field VB declares for the
            ' event; when it is Nothing no arguments are built, and the call's result is dropped.
            If (Not (Me.ConsulterHistoriqueCompletedEvent) Is Nothing) Then
                ' The callback argument is the InvokeCompletedEventArgs produced by InvokeAsync;
                ' its four values are copied into the typed event arguments.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ConsulterHistoriqueCompleted(Me, New ConsulterHistoriqueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Forwards to the base class, which matches the pending call by the same userState object
        ''' passed to ConsulterHistoriqueAsync.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Returns True only when the host is localhost (any letter case) and the port is 1024 or
        ''' above; Nothing returns False.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' which would propagate out of New or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Header root named donneesVitale. The card, contract and beneficiary parts are child
    ''' elements, and niveau is an attribute preset in the constructor. Since niveau has no
    ''' DefaultValueAttribute, it is written on every send unless set to Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale"),  _
     System.Xml.Serialization.XmlRootAttribute("donneesVitale", [Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale", IsNullable:=False)>  _
    Public Class type_donnees_vitale
        Inherits System.Web.Services.Protocols.SoapHeader

        ''' <summary>
        ''' Each of the three child members is omitted from the header when left as Nothing.
        ''' </summary>
        Private carteField As type_support_carte

        Private contratAMOField As type_contratAMO

        Private beneficiaireField As type_beneficiaire

        Private niveauField As String

        Public Property carte() As type_support_carte
            Get
                Return Me.carteField
            End Get
            Set(value As type_support_carte)
                Me.carteField = value
            End Set
        End Property

        Public Property contratAMO() As type_contratAMO
            Get
                Return Me.contratAMOField
            End Get
            Set(value As type_contratAMO)
                Me.contratAMOField = value
            End Set
        End Property

        Public Property beneficiaire() As type_beneficiaire
            Get
                Return Me.beneficiaireField
            End Get
            Set(value As type_beneficiaire)
                Me.beneficiaireField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property niveau() As String
            Get
                Return Me.niveauField
            End Get
            Set(value As String)
                Me.niveauField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer also calls this constructor when reading, so a header without a niveau
        ''' attribute is read back as "01.00".
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.niveauField = "01.00"
        End Sub
    End Class


    ''' <summary>
    ''' Two child elements plus three attributes. nature has no Specified flag, so it is always
    ''' written; type and modeUseSecure are written only while their flags are True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_support_carte

        Private identificationInterneField As type_identification_interne

        Private identificationExterneField As type_identification_externe

        Private natureField As type_nature

        Private typeField As type_type_carte

        ''' <summary>
        ''' Must be set to True alongside type for the attribute to be sent; after reading, it tells
        ''' whether the attribute was present.
        ''' </summary>
        Private typeFieldSpecified As Boolean

        Private modeUseSecureField As type_modeUseSecure

        Private modeUseSecureFieldSpecified As Boolean

        Public Property identificationInterne() As type_identification_interne
            Get
                Return Me.identificationInterneField
            End Get
            Set(value As type_identification_interne)
                Me.identificationInterneField = value
            End Set
        End Property

        Public Property identificationExterne() As type_identification_externe
            Get
                Return Me.identificationExterneField
            End Get
            Set(value As type_identification_externe)
                Me.identificationExterneField = value
            End Set
        End Property

        ''' <summary>
        ''' An enum attribute without a Specified flag, so its current value, including the zero
        ''' value of an unset field, is written on every send.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nature() As type_nature
            Get
                Return Me.natureField
            End Get
            Set(value As type_nature)
                Me.natureField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property type() As type_type_carte
            Get
                Return Me.typeField
            End Get
            Set(value As type_type_carte)
                Me.typeField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property typeSpecified() As Boolean
            Get
                Return Me.typeFieldSpecified
            End Get
            Set(value As Boolean)
                Me.typeFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property modeUseSecure() As type_modeUseSecure
            Get
                Return Me.modeUseSecureField
            End Get
            Set(value As type_modeUseSecure)
                Me.modeUseSecureField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property modeUseSecureSpecified() As Boolean
            Get
                Return Me.modeUseSecureFieldSpecified
            End Get
            Set(value As Boolean)
                Me.modeUseSecureFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Puts all four values as attributes on one element. The string ones are omitted when Nothing;
    ''' versionMasque is written only while versionMasqueSpecified is True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>  _
    Public Class type_identification_interne

        Private numSerieInterneField As String

        Private numFabricantField As String

        Private numApplicationField As String

        ''' <summary>
        ''' An enum cannot be Nothing, so presence is carried by the paired flag declared next.
        ''' </summary>
        Private versionMasqueField As type_version_masque

        Private versionMasqueFieldSpecified As Boolean

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numSerieInterne() As String
            Get
                Return Me.numSerieInterneField
            End Get
            Set(value As String)
                Me.numSerieInterneField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numFabricant() As String
            Get
                Return Me.numFabricantField
            End Get
            Set(value As String)
                Me.numFabricantField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property numApplication() As String
            Get
                Return Me.numApplicationField
            End Get
            Set(value As String)
                Me.numApplicationField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property versionMasque() As type_version_masque
            Get
                Return Me.versionMasqueField
            End Get
            Set(value As type_version_masque)
                Me.versionMasqueField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property versionMasqueSpecified() As Boolean
            Get
                Return Me.versionMasqueFieldSpecified
            End Get
            Set(value As Boolean)
                Me.versionMasqueFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Response body wrapper; its only child, CURMED, is written in a different namespace from the
    ''' wrapper type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/HR5")>  _
    Public Class type_consulterHRResponse

        Private cURMEDField As CURMED

        ''' <summary>
        ''' Overrides the element namespace, so CURMED is matched only in that namespace and not in
        ''' the response's own one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
        Public Property CURMED() As CURMED
            Get
                Return Me.cURMEDField
            End Get
            Set(value As CURMED)
                Me.cURMEDField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' AnonymousType True means the serializer treats this as the inline type of the CURMED
    ''' element, not as a named schema type; child elements default to the namespace set on the
    ''' CURMED property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMED

        Private dateField As Date

        Private fonctionField As Simple_Code

        Private completudeField() As CURMEDCompletude

        Private couvertureField As CURMEDCouverture

        Private contexteMAField() As CURMEDContexteMA

        Private pGMD_VersionField As String

        Private pGMD_ProfilField As String

        Private profil_VersionField As String

        Private contratEchangeField As String

        ''' <summary>
        ''' DataType date writes only the calendar date, dropping any time part, and reads back
        ''' midnight. The brackets escape the VB keyword Date.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set(value As Date)
                Me.dateField = value
            End Set
        End Property

        Public Property Fonction() As Simple_Code
            Get
                Return Me.fonctionField
            End Get
            Set(value As Simple_Code)
                Me.fonctionField = value
            End Set
        End Property

        ''' <summary>
        ''' Each array item becomes a sibling Completude element, with no wrapper element. A Nothing
        ''' or empty array writes none; on read, the items are collected in document order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Completude")>  _
        Public Property Completude() As CURMEDCompletude()
            Get
                Return Me.completudeField
            End Get
            Set(value As CURMEDCompletude())
                Me.completudeField = value
            End Set
        End Property

        Public Property Couverture() As CURMEDCouverture
            Get
                Return Me.couvertureField
            End Get
            Set(value As CURMEDCouverture)
                Me.couvertureField = value
            End Set
        End Property

        ''' <summary>
        ''' Repeated ContexteMA elements follow the same unwrapped array rule as Completude.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ContexteMA")>  _
        Public Property ContexteMA() As CURMEDContexteMA()
            Get
                Return Me.contexteMAField
            End Get
            Set(value As CURMEDContexteMA())
                Me.contexteMAField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer omits an attribute whose value equals its DefaultValueAttribute: left at
        ''' "8.3", PGMD_Version is not written, and set to anything else it is. On read, a missing
        ''' attribute keeps the constructor's value.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(), System.ComponentModel.DefaultValueAttribute("8.3")>  _
        Public Property PGMD_Version() As String
            Get
                Return Me.pGMD_VersionField
            End Get
            Set(value As String)
                Me.pGMD_VersionField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute(), System.ComponentModel.DefaultValueAttribute("WPSRPT")>  _
        Public Property PGMD_Profil() As String
            Get
                Return Me.pGMD_ProfilField
            End Get
            Set(value As String)
                Me.pGMD_ProfilField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute(), System.ComponentModel.DefaultValueAttribute("2.3")>  _
        Public Property Profil_Version() As String
            Get
                Return Me.profil_VersionField
            End Get
            Set(value As String)
                Me.profil_VersionField = value
            End Set
        End Property

        ''' <summary>
        ''' Has no default, so it is written only when not Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ContratEchange() As String
            Get
                Return Me.contratEchangeField
            End Get
            Set(value As String)
                Me.contratEchangeField = value
            End Set
        End Property

        ''' <summary>
        ''' These presets mirror the three DefaultValueAttribute strings, and the two must change
        ''' together; if they diverged, an attribute omitted for matching its default would be read
        ''' back as a different value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.pGMD_VersionField = "8.3"
            Me.pGMD_ProfilField = "WPSRPT"
            Me.profil_VersionField = "2.3"
        End Sub
    End Class

    ''' <summary>
    ''' A reusable coded value: four optional attributes plus text content. CURMED.Fonction and
    ''' several context types share it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class Simple_Code

        Private aField As String

        Private lField As String

        Private vField As String

        Private qField As String

        Private valueField As String

        ''' <summary>
        ''' Each of the four string attributes is omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property A() As String
            Get
                Return Me.aField
            End Get
            Set(value As String)
                Me.aField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property L() As String
            Get
                Return Me.lField
            End Get
            Set(value As String)
                Me.lField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property V() As String
            Get
                Return Me.vField
            End Get
            Set(value As String)
                Me.vField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Q() As String
            Get
                Return Me.qField
            End Get
            Set(value As String)
                Me.qField = value
            End Set
        End Property

        ''' <summary>
        ''' Becomes the element's text, so Simple_Code elements may have attributes but no child
        ''' elements.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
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
    ''' Optional start and end dates, each gated by its own flag, plus a Q attribute.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDCompletude

        ''' <summary>
        ''' Written only while DebutSpecified is True; Fin follows the same rule with FinSpecified.
        ''' </summary>
        Private debutField As Date

        Private debutFieldSpecified As Boolean

        Private finField As Date

        Private finFieldSpecified As Boolean

        Private qField As String

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Debut() As Date
            Get
                Return Me.debutField
            End Get
            Set(value As Date)
                Me.debutField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DebutSpecified() As Boolean
            Get
                Return Me.debutFieldSpecified
            End Get
            Set(value As Boolean)
                Me.debutFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Fin() As Date
            Get
                Return Me.finField
            End Get
            Set(value As Date)
                Me.finField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property FinSpecified() As Boolean
            Get
                Return Me.finFieldSpecified
            End Get
            Set(value As Boolean)
                Me.finFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' An XML attribute on the Completude element; omitted when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Q() As String
            Get
                Return Me.qField
            End Get
            Set(value As String)
                Me.qField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' First level of a nested chain: Couverture contains Assureur, which contains Pmorale, which
    ''' contains RaisonSociale. A Nothing at any level omits everything below it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDCouverture

        Private assureurField As CURMEDCouvertureAssureur

        Public Property Assureur() As CURMEDCouvertureAssureur
            Get
                Return Me.assureurField
            End Get
            Set(value As CURMEDCouvertureAssureur)
                Me.assureurField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDCouvertureAssureur

        Private pmoraleField As CURMEDCouvertureAssureurPmorale

        Public Property Pmorale() As CURMEDCouvertureAssureurPmorale
            Get
                Return Me.pmoraleField
            End Get
            Set(value As CURMEDCouvertureAssureurPmorale)
                Me.pmoraleField = value
            End Set
        End Property
    End Class

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDCouvertureAssureurPmorale

        Private raisonSocialeField As String

        Public Property RaisonSociale() As String
            Get
                Return Me.raisonSocialeField
            End Get
            Set(value As String)
                Me.raisonSocialeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One context entry: a Nature code, three optional single groups and a repeatable Execution
    ''' list. Each group is omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDContexteMA

        Private natureField As Simple_Code

        Private hospitalisationField As CURMEDContexteMAHospitalisation

        Private arretDeTravailField As CURMEDContexteMAArretDeTravail

        Private serviceFactureField As CURMEDContexteMAServiceFacture

        Private executionField() As CURMEDContexteMAExecution

        Public Property Nature() As Simple_Code
            Get
                Return Me.natureField
            End Get
            Set(value As Simple_Code)
                Me.natureField = value
            End Set
        End Property

        Public Property Hospitalisation() As CURMEDContexteMAHospitalisation
            Get
                Return Me.hospitalisationField
            End Get
            Set(value As CURMEDContexteMAHospitalisation)
                Me.hospitalisationField = value
            End Set
        End Property

        Public Property ArretDeTravail() As CURMEDContexteMAArretDeTravail
            Get
                Return Me.arretDeTravailField
            End Get
            Set(value As CURMEDContexteMAArretDeTravail)
                Me.arretDeTravailField = value
            End Set
        End Property

        Public Property ServiceFacture() As CURMEDContexteMAServiceFacture
            Get
                Return Me.serviceFactureField
            End Get
            Set(value As CURMEDContexteMAServiceFacture)
                Me.serviceFactureField = value
            End Set
        End Property

        ''' <summary>
        ''' Each item is written as its own Execution element with no wrapper; Nothing writes none.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Execution")>  _
        Public Property Execution() As CURMEDContexteMAExecution()
            Get
                Return Me.executionField
            End Get
            Set(value As CURMEDContexteMAExecution())
                Me.executionField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Both dates are value types without Specified flags, so both are written whenever the element
    ''' is. Debut is date-only, while Fin carries no DataType and so is written in the full
    ''' date-and-time form.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDContexteMAHospitalisation

        Private debutField As Date

        Private finField As Date

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Debut() As Date
            Get
                Return Me.debutField
            End Get
            Set(value As Date)
                Me.debutField = value
            End Set
        End Property

        ''' <summary>
        ''' With no DataType, the time part of Fin is kept in the XML.
        ''' </summary>
        Public Property Fin() As Date
            Get
                Return Me.finField
            End Get
            Set(value As Date)
                Me.finField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Debut and Fin are both date-only and always written with the element. ReprisedActivite is
    ''' omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDContexteMAArretDeTravail

        Private debutField As Date

        Private finField As Date

        Private reprisedActiviteField As CURMEDContexteMAArretDeTravailReprisedActivite

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Debut() As Date
            Get
                Return Me.debutField
            End Get
            Set(value As Date)
                Me.debutField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Fin() As Date
            Get
                Return Me.finField
            End Get
            Set(value As Date)
                Me.finField = value
            End Set
        End Property

        Public Property ReprisedActivite() As CURMEDContexteMAArretDeTravailReprisedActivite
            Get
                Return Me.reprisedActiviteField
            End Get
            Set(value As CURMEDContexteMAArretDeTravailReprisedActivite)
                Me.reprisedActiviteField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds a single Type element encoded as a Simple_Code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDContexteMAArretDeTravailReprisedActivite

        Private typeField As Simple_Code

        Public Property Type() As Simple_Code
            Get
                Return Me.typeField
            End Get
            Set(value As Simple_Code)
                Me.typeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An optional date gated by DateSpecified, plus two coded values, each omitted when Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.InterRegimes.fr/namespace/EXP/0/0")>  _
    Public Class CURMEDContexteMAServiceFacture

        Private dateField As Date

        ''' <summary>
        ''' Must be True for Date to be sent; after reading, it tells whether the Date element was
        ''' present.
        ''' </summary>
        Private dateFieldSpecified As Boolean

        Private risqueField As Simple_Code

        Private exonerationField As Simple_Code

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property [Date]() As Date
            Get
                Return Me.dateField
            End Get
            Set(value As Date)
                Me.dateField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DateSpecified() As Boolean
            Get
                Return Me.dateFieldSpecified
            End Get
            Set(value As Boolean)
                Me.dateFieldSpecified = value
            End Set
        End Property

        Public Property Risque() As Simple_Code
            Get
                Return Me.risqueField
            End Get
            Set(value As Simple_Code)
                Me.risqueField = value
            End Set
        End Property

        Public Property Exoneration() As Simple_Code
            Get
                Return Me.exonerationField
            End Get
            Set(value As Simple_Code)
                Me.exonerationField = value
            End Set
        End Property
    End Class
End Namespace
