Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports VelraRo.DMTV3

Namespace DMTITest

    ''' <summary>
    ''' SOAP client of the older attending doctor declaration service: the client data and the
    ''' Vitale card data travel as SOAP headers, the declaration as the body; the CPS card's
    ''' certificate authenticates the caller.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DMTServiceBinding", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Partial Public Class TeledeclarerMT
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The SoapHeaderAttribute on CallTeledeclarerMT names this field. Whatever it holds when
        ''' the call is made goes into the request as a SOAP header, so set it before each call.
        ''' </summary>
        Public donneesClient As type_donneesClient

        ''' <summary>
        ''' This is the second header named on CallTeledeclarerMT. Its type inherits SoapHeader
        ''' through the partial class type_donnees_vitale in the DMTV3 namespace.
        ''' </summary>
        Public donneesVitale As type_donnees_vitale

        ''' <summary>
        ''' The endpoint comes from the application setting DMTITest_TeledeclarerMT, and messages
        ''' use SOAP 1.2. Url can be reassigned after construction to call another endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            Me.Url = Global.VelraRo.My.MySettings.Default.DMTITest_TeledeclarerMT
        End Sub

        ''' <summary>
        ''' Bare parameter style with literal use makes the parameter itself the body element
        ''' TeledeclarerMT, with no wrapper element. The body types come from DMTV3, the same ones
        ''' the version 3 client uses.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("donneesVitale"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("donneesClient"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("TeledeclarerMT", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function CallTeledeclarerMT(<System.Xml.Serialization.XmlElementAttribute("TeledeclarerMT", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")> ByVal TeledeclarerMT1 As type_teledeclarerMT) As <System.Xml.Serialization.XmlElementAttribute("TeledeclarerMTResponse", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")> type_teledeclarerMTResponse
            ' Invoke finds this method's attributes by the name passed in, so the string must
            ' match the method name. A SOAP fault reply is thrown as a SoapException rather than
            ' returned.
            Dim results() As Object = Me.Invoke("CallTeledeclarerMT", New Object() {TeledeclarerMT1})
            Return CType(results(0),type_teledeclarerMTResponse)
        End Function
    End Class
End Namespace
