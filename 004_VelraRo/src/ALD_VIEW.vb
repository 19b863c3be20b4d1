' Shows the ALDSet table in a grid and keeps two option checkboxes saved in the application INI
' file. On load the boxes are read from the ALD section. Each time the form is activated, the grid
' is rebound to ALDSet and restyled. When the form closes, whatever the boxes hold is written
' back, so the choices persist between openings.
Imports System
Imports System.Data
Imports System.Drawing
Public Class ALD_VIEW

    Public ALDSet As DataTable

    ''' <summary>
    ''' Mode 0 loads both checkboxes from the INI. Any other mode writes them back as "1" or "0".
    ''' </summary>
    Public Sub Config_ALD(ByVal Mode As Integer)
        Dim Lire_Decode As String = ""
        Select Case Mode
            Case 0
                ' Only an exact "1" after trimming checks the box. Any other stored text leaves it
                ' unchecked.
                Lire_Decode = Lire_Ini("ALD", "ALARMES", "1", AppIni).Trim
                CheckAlarmes.Checked = IIf(Lire_Decode = "1", True, False)
                Lire_Decode = Lire_Ini("ALD", "PROFIL_TP", "1", AppIni).Trim
                CheckTP.Checked = IIf(Lire_Decode = "1", True, False)
            Case Else
                If CheckAlarmes.Checked = True Then
                    Ecrire_Ini("ALD", "ALARMES", "1", AppIni)
                Else
                    Ecrire_Ini("ALD", "ALARMES", "0", AppIni)
                End If
                If CheckTP.Checked = True Then
                    Ecrire_Ini("ALD", "PROFIL_TP", "1", AppIni)
                Else
                    Ecrire_Ini("ALD", "PROFIL_TP", "0", AppIni)
                End If
        End Select
    End Sub

    Public Sub Affiche_Ald()
        ' With automatic columns off, only columns defined on the grid appear. A DataTable column
        ' shows only if a grid column is bound to it by name.
        DataGridALD.AutoGenerateColumns = False
        DataGridALD.DataSource = ALDSet
        Call GridCellStyle()
        DataGridALD.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridALD.Refresh()
    End Sub

    ''' <summary>
    ''' Headers get bold, wrapped text on the control color. Body cells get regular, unwrapped text.
    ''' Alternate rows change only the font, so they look the same as other rows.
    ''' </summary>
    Public Sub GridCellStyle()
        Dim grdALDsBoldean As New DataGridViewCellStyle
        Dim datagridviewcellstyle1 As New DataGridViewCellStyle
        Dim dataGRIDVIewCellStyle2 As New DataGridViewCellStyle
        grdALDsBoldean.Font = New Font("Tahoma", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridALD.AlternatingRowsDefaultCellStyle = grdALDsBoldean
        Me.DataGridALD.BackgroundColor = Color.WhiteSmoke
        Me.DataGridALD.CellBorderStyle = DataGridViewCellBorderStyle.Sunken
        datagridviewcellstyle1.Alignment = DataGridViewContentAlignment.MiddleLeft
        datagridviewcellstyle1.BackColor = SystemColors.Control
        datagridviewcellstyle1.Font = New Font("Tahoma", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        datagridviewcellstyle1.ForeColor = SystemColors.WindowText
        datagridviewcellstyle1.SelectionBackColor = SystemColors.Highlight
        datagridviewcellstyle1.SelectionForeColor = SystemColors.HighlightText
        datagridviewcellstyle1.WrapMode = DataGridViewTriState.[True]
        Me.DataGridALD.ColumnHeadersDefaultCellStyle = datagridviewcellstyle1
        dataGRIDVIewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
        dataGRIDVIewCellStyle2.BackColor = SystemColors.Window
        dataGRIDVIewCellStyle2.Font = New Font("Tahoma", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        dataGRIDVIewCellStyle2.ForeColor = SystemColors.ControlText
        dataGRIDVIewCellStyle2.SelectionBackColor = SystemColors.Highlight
        dataGRIDVIewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        dataGRIDVIewCellStyle2.WrapMode = DataGridViewTriState.[False]
        Me.DataGridALD.DefaultCellStyle = dataGRIDVIewCellStyle2
    End Sub

    ''' <summary>
    ''' Rebinds to whatever ALDSet holds at each activation, so ALDSet must be assigned before the
    ''' form is shown for rows to appear.
    ''' </summary>
    Private Sub ALD_VIEW_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Call Affiche_Ald()
    End Sub

    Private Sub BtQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtQuitter.Click
        Me.Close()
    End Sub

    Private Sub ALD_VIEW_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Saves the checkbox states however the form is closed, not only through the quit button.
        Call Config_ALD(1)
    End Sub

    Private Sub ALD_VIEW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Config_ALD(0)
    End Sub

End Class
