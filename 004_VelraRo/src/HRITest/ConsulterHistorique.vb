Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace HRITest

    ''' <summary>
    ''' Each member maps to the digit in its XmlEnum attribute, so Item2 is written and read as "2"
    ''' in the CPS namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.81.0"),  _
     System.Serializable(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/CPS")>  _
    Public Enum type_carteCPS
        <System.Xml.Serialization.XmlEnumAttribute("0")> Item0
        <System.Xml.Serialization.XmlEnumAttribute("1")> Item1
        <System.Xml.Serialization.XmlEnumAttribute("2")> Item2
        <System.Xml.Serialization.XmlEnumAttribute("3")> Item3
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0")>  _
    Public Delegate Sub ConsulterHistoriqueCompletedEventHandler(ByVal sender As Object, ByVal e As ConsulterHistoriqueCompletedEventArgs)

    ''' <summary>
    ''' Passes the outcome of the asynchronous ConsulterHistorique call to the completion handler.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.81.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ConsulterHistoriqueCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw results of the call, and only the first element is read, by Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' The base class keeps the exception, the cancelled flag and userState, and this class
        ''' adds only the results array.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As type_consulterHRResponse
            Get
                ' Throws instead of returning when the call ended with an error or was cancelled,
                ' so check Error or Cancelled first to avoid the exception.
                Me.RaiseExceptionIfNecessary
                ' Index 0 must hold a type_consulterHRResponse, since any other type there makes
                ' the cast fail.
                Return CType(Me.results(0),type_consulterHRResponse)
            End Get
        End Property
    End Class

End Namespace
