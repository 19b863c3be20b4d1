' Exposes a COM-visible class with a single method that returns a newly created GUID as text.
Imports System.Runtime.InteropServices

''' <summary>
''' classe pour ComClass
''' </summary>
''' <remarks></remarks>
<ComClass(ComClass1.ClassId, ComClass1.InterfaceId, ComClass1.EventsId)>
Public Class ComClass1

    ''' <summary>
    ''' These three fixed GUIDs identify the class, its interface and its event interface to COM, so
    ''' changing any of them breaks existing registrations.
    ''' </summary>
    Public Const ClassId As String = "cfdc26db-a0c8-4bd8-bcd4-002d9c488aab"
    Public Const InterfaceId As String = "f48af0fe-3fed-44aa-ab99-995b632cf01b"
    Public Const EventsId As String = "fff04124-1430-4555-b67d-d25d0a5c315e"

    Public Sub New()
        MyBase.New()
    End Sub

#Region "propriétés publiques"
    Public Function NewGuid() As String
        Return System.Guid.NewGuid().ToString()
    End Function
#End Region


End Class
