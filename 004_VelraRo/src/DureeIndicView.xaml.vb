''' <summary>
''' Interaction logic for DureeIndicView.xaml
''' </summary>
Partial Public Class DureeIndicView
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' InitializeComponent loads the XAML; the grid it defines is empty.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
