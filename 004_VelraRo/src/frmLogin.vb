Imports VB = Microsoft.VisualBasic
''' <summary>
''' Login dialog with two tabs: tab 0 takes the four-character CPS card code and opens the SVCPS
''' form, and tab 1 takes a user profile and password. The caller reads OK after the form hides to
''' learn whether login went through; Cancel sets it False.
''' </summary>
Friend Class frmLogin
	Inherits System.Windows.Forms.Form
	
	Public OK As Boolean
	Private Declare Function GetUserName Lib "advapi32.dll" Alias "GetUserNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer
	
	
	''' <summary>
	''' Choosing a profile sends focus to the password box. This also fires when
	''' SSTab1_SelectedIndexChanged picks the only profile for the user.
	''' </summary>
	Private Sub CbUSer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CbUSer.SelectedIndexChanged
		Dim Index As Short =CbUSer.SelectedIndex
        If Index <> -1 Then
            TxtPassWord.Focus()
        End If
	End Sub
	
	Private Sub CbUSer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CbUSer.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter in the profile list submits only once a profile is chosen. With nothing selected,
		' the key is left for the list to handle.
		If KeyAscii = 13 And CbUSer.SelectedIndex <> -1 Then
			Call cmdOK_Click(cmdOK, New System.EventArgs())
		End If
        eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub frmLogin_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Load sets Tag to "*", so the initial focus is set only on the first activation. Clearing
        ' Tag stops later activations, such as after a message box closes, from moving the caret
        ' again.
        If Trim(CStr(Me.Tag)) = "*" Then
            Select Case SSTab1.SelectedIndex
                Case 0
                    txtUserName.Focus()
                Case 1
                    CbUSer.Focus()
            End Select
            Me.Tag = ""
        End If
	End Sub
	
	Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Lets the form see key presses before its controls do.
		Me.KeyPreview = True
		Me.Tag = "*"
	End Sub
	
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        OK = False
        Me.Hide()
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim Index As Short
        Index = SSTab1.SelectedIndex
        Select Case Index
            Case 0
                ' The length is checked on the untrimmed text, so " 123" passes this test and
                ' "123" is what reaches InitSesam.
                If Len(txtUserName.Text) <> 4 Then
                    MsgBox("Le code porteur de la carte CPS doît comporter 4 chiffres !", MsgBoxStyle.Information, "Information")
                Else
                    ' Both values are reset before every card attempt, so a failed earlier attempt
                    ' does not carry over into this one.
                    MySession.CpE = 0
                    CPSACTIVE.CPSOk = True
                    ' Index is reused to hold InitSesam's result.
                    Index = InitSesam(Trim(txtUserName.Text), LReply, 0)
                    ' 0 is a card that was not read: InitSesam has said why and cleared CPSOk, and
                    ' the form stays open for another code.
                    OK = (Index <> 0)
                    If Not OK Then Exit Sub
                    Me.Hide()
                    Dim frm As New SVCPS
                    frm.ShowDialog()
                    ' Runs only after the modal SVCPS form has closed, so the login form stays
                    ' alive, though hidden, for that whole session.
                    Me.Close()
                End If
            Case 1
                Index = CbUSer.SelectedIndex
                If Index = -1 Then
                    MsgBox("Il convient de sélectionner un profil d'utilisateur dans la liste !", MsgBoxStyle.Information, "Information")
                    CbUSer.Focus()
                    ' F4 opens the drop-down list so the user can see the profiles to choose from.
                    SendKeys.SendWait("{F4}")
                Else
                    ' On this tab OK is only read and never assigned here, so it has to be True
                    ' already for the form to close.
                    If Not OK Then
                        MsgBox("Idenfication depuis la saisie du mot de passe non réalisée !", MsgBoxStyle.Information, "Information")
                    Else
                        Me.Hide()
                        Me.Close()
                    End If
                End If
        End Select
    End Sub
	
	Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
		Static last_val As Short = SSTab1.SelectedIndex
		Select Case SSTab1.SelectedIndex
			Case 0
				txtUserName.Focus()
			Case 1
				' When there is exactly one profile, it is selected automatically. The
				' SelectedIndexChanged handler then moves focus to the password box.
				If CbUSer.Items.Count = 1 Then
					CbUSer.SelectedIndex = 0
				Else
					CbUSer.Focus()
				End If
		End Select
		last_val = SSTab1.SelectedIndex
	End Sub
	
	
	Private Sub TxtPassWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassWord.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter in the password box submits the form, as if OK had been clicked.
        If KeyAscii = 13 Then
            Call cmdOK_Click(cmdOK, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtUserName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUserName.DoubleClick
	End Sub
	
	
	Private Sub txtUserName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter in the card-code box submits it, and the code length is checked inside
        ' cmdOK_Click.
        If KeyAscii = 13 Then
            Call cmdOK_Click(cmdOK, New System.EventArgs())
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged

	End Sub
End Class
