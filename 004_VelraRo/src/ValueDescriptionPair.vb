''' <summary>
''' An item of the forms' combo boxes: the code sent to the services (Value) and the text shown
''' (Description).
''' </summary>
Public Class ValueDescriptionPair

    Public ReadOnly Value As Object
    Public ReadOnly Description As String

    Public Sub New(ByVal NewValue As Object, ByVal NewDescription As String)
        Value = NewValue
        Description = NewDescription
    End Sub

    Public Overrides Function ToString() As String
        Return Description
    End Function

End Class
