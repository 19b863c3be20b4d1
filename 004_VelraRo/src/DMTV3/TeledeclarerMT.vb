Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace DMTV3

    ''' <summary>
    ''' SOAP client of the attending doctor declaration service (version 3): the LPS and BAM
    ''' contexts travel as SOAP headers, the declaration as the body.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DeclarationMedecinTraitantBinding", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>  _
    Partial Public Class TeledeclarerMT
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The SoapHeaderAttribute on CallTeledeclarerMT finds this field by name, so renaming it
        ''' means changing that attribute too. Its value at call time is sent as a header.
        ''' </summary>
        Public ContexteLPSValue As ContexteLPS

        ''' <summary>
        ''' This is the second header field, matched by name in the same way. It is set by the
        ''' caller before the call.
        ''' </summary>
        Public ContexteBAMValue As ContexteBAM

        ''' <summary>
        ''' The endpoint comes from a separate setting, DMTV3_TeledeclarerMT, so this client and the
        ''' DMTITest client can target different addresses. Both send SOAP 1.2.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.SoapVersion = System.Web.Services.Protocols.SoapProtocolVersion.Soap12
            Me.Url = Global.VelraRo.My.MySettings.Default.DMTV3_TeledeclarerMT
        End Sub

        ''' <summary>
        ''' The binding name differs from the DMTITest client, but the body and response elements
        ''' and their namespace are the same. Only the headers differ between the two.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("ContexteLPSValue"),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("ContexteBAMValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("TeledeclarerMT", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function CallTeledeclarerMT(<System.Xml.Serialization.XmlElementAttribute("TeledeclarerMT", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")> ByVal TeledeclarerMT1 As type_teledeclarerMT) As <System.Xml.Serialization.XmlElementAttribute("TeledeclarerMTResponse", [Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")> type_teledeclarerMTResponse
            ' Invoke serializes TeledeclarerMT1 as the body and the two header fields as headers.
            ' It returns the deserialized TeledeclarerMTResponse as element 0.
            Dim results() As Object = Me.Invoke("CallTeledeclarerMT", New Object() {TeledeclarerMT1})
            Return CType(results(0),type_teledeclarerMTResponse)
        End Function
    End Class

    ''' <summary>The card data also travel as a SOAP header of the older declaration client.</summary>
    Partial Public Class type_donnees_vitale
        Inherits System.Web.Services.Protocols.SoapHeader
    End Class
End Namespace
