Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace olblicencing

    ''' <summary>
    ''' SOAP client of the software maker's licence service. Every operation takes one
    ''' "product;identifier;name;first name" style line and answers "OK;…" or "NOK;reason".
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LicencingSoap", [Namespace]:="urn:olblicencing")>  _
    Partial Public Class Licencing
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The constructor takes the service address from the application settings, so changing the
        ''' endpoint is a configuration change; a caller may still assign Url after construction.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.Url = Global.VelraRo.My.MySettings.Default.VelraRo_olblicencing_Licencing
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:olblicencing/VerifLicence", RequestNamespace:="urn:olblicencing", ResponseNamespace:="urn:olblicencing", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function VerifLicence(ByVal demande As String) As String
            ' Invoke sends the single request string as the wrapped literal body of this SOAP
            ' action and returns the response parts as an object array, of which element 0 is the
            ' operation's result.
            Dim results() As Object = Me.Invoke("VerifLicence", New Object() {demande})
            ' The first response part is converted to String and returned as is; reading its
            ' status and reason is left to the caller.
            Return CType(results(0),String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:olblicencing/DemanderAttestation", RequestNamespace:="urn:olblicencing", ResponseNamespace:="urn:olblicencing", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DemanderAttestation(ByVal demande As String) As String
            ' Same call shape as VerifLicence; only the SOAP action and the operation name differ,
            ' and the request line is passed through unchecked.
            Dim results() As Object = Me.Invoke("DemanderAttestation", New Object() {demande})
            Return CType(results(0),String)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:olblicencing/EnregistrerUtilisateur", RequestNamespace:="urn:olblicencing", ResponseNamespace:="urn:olblicencing", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function EnregistrerUtilisateur(ByVal demande As String) As String
            ' The request string is forwarded unchanged, so its field order and separators are
            ' whatever the caller built.
            Dim results() As Object = Me.Invoke("EnregistrerUtilisateur", New Object() {demande})
            Return CType(results(0),String)
        End Function
    End Class
End Namespace
