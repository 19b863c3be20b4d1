''' <summary>
''' Confirmation dialog that returns OK only once both checkboxes are ticked: acceptance of the
''' treating-doctor role and confirmation that the patient was informed.
''' </summary>
Public Class FormMTConfirm

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ' Checks run in order, so a click with both boxes unticked shows only the acceptance
        ' message.
        If Not Me.CheckAccept.Checked Then

            MsgBox("Vous devez valider votre acceptation d'être le médecin traitant du bénéficiaire indiqué !", MsgBoxStyle.Exclamation, "Validation requise")

            Exit Sub
        End If

        If Not Me.CheckInform.Checked Then

            MsgBox("Vous devez confirmer que vous avez informé le patient de la réalisation de la présente déclaration et qu'il est averti qu'il peut modifier son choix à tout moment !", MsgBoxStyle.Exclamation, "Validation requise")

            Exit Sub
        End If


        ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK


    End Sub
End Class
