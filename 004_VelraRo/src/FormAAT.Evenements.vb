' Event handlers for one partial form: they show or hide panels and controls from the Value of the
' ValueDescriptionPair picked in each combo box, keep a start date, an end date and a day count in
' step, open date-picker calendars, show fixed help texts and open a page in a side window. The
' start picker DTDEBUTARRET, the end picker DTFINARRET and NumericUpDown1 form a loop through
' their ValueChanged handlers. Each change sets another control, and the loop stops once a setter
' assigns the value the control already holds. Several combo handlers reset other combos to index
' 0, which raises those combos' own handlers in turn.
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Linq


Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

    Private Sub CbAccident_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbAccident.SelectedIndexChanged

        Dim vst As String = ""
        ' SelectedItem must be a ValueDescriptionPair; CType throws for any other item type.
        vst = CType(Me.CbAccident.SelectedItem,  _
                                   ValueDescriptionPair).Value

        ' The three accident controls are visible only while the value is "OUI".
        ' BtDateAccident_Click hides the button again once the calendar has been opened.
        Me.TxAideAccident.Visible = (vst = "OUI")
        Me.DTAccident.Visible = (vst = "OUI")
        Me.BtDateAccident.Visible = (vst = "OUI")

    End Sub

    Private Sub CbCureThermale_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbCureThermale.SelectedIndexChanged

        Dim vst As String = ""
        vst = CType(Me.CbCureThermale.SelectedItem, _
                                   ValueDescriptionPair).Value

    End Sub

    Private Sub CbPensionGuerre_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbPensionGuerre.SelectedIndexChanged

        Dim vst As String = ""
        vst = CType(Me.CbPensionGuerre.SelectedItem, _
                                   ValueDescriptionPair).Value

    End Sub

    Private Sub CbStatut_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbStatut.SelectedIndexChanged

        Dim vst = CType(Me.CbStatut.SelectedItem, _
                                   ValueDescriptionPair).Value

        ' "SE" shows PanelSansEmploi, "SA" shows PanelEmployeur, and any value except "PI" shows
        ' PanelTempsPartiel.
        Me.PanelSansEmploi.Visible = (vst = "SE")
        Me.PanelEmployeur.Visible = (vst = "SA")
        Me.PanelTempsPartiel.Visible = (vst <> "PI")

        ' With "PI" the part-time panel is hidden, so its combo is put back to the first entry
        ' instead of keeping an earlier choice.
        If vst = "PI" Then

            Me.CbTempsPartiel.SelectedIndex = 0

        End If

    End Sub

    Private Sub CbNature_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbNature.SelectedIndexChanged

        Dim vst = CType(Me.CbNature.SelectedItem, _
                                   ValueDescriptionPair).Value

        ' CbNature_SelectedIndexChanged also writes PanelTempsPartiel.Visible, so the panel
        ' follows whichever of the two combos changed last.
        Me.PanelTempsPartiel.Visible = (vst <> "TP")
        Me.GroupSortie.Visible = (vst <> "TP")
        Me.PanelDureeIndicative.Visible = (vst <> "TP")

        If vst = "TP" Then

            Me.PanelTempsPartiel.Visible = False
            Me.CbTempsPartiel.SelectedIndex = 0
            ' Setting SelectedIndex raises CbSortieAuto_SelectedIndexChanged and
            ' CbRestrictionHoraire_SelectedIndexChanged, but only if the index actually changes.
            ' Those handlers then recompute the visibility of their own dependent controls.
            Me.CbSortieAuto.SelectedIndex = 0
            Me.CbRestrictionHoraire.SelectedIndex = 0

        End If

    End Sub

    Private Sub CbSortieAuto_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbSortieAuto.SelectedIndexChanged

        Dim vst = CType(Me.CbSortieAuto.SelectedItem, _
                                   ValueDescriptionPair).Value

        ' "OUI" shows the hour-restriction combo, the exit date and the two exit panels; any other
        ' value hides them all.
        Me.CbRestrictionHoraire.Visible = (vst = "OUI")
        Me.LabelDateSortie.Visible = (vst = "OUI")
        Me.DTSORTIEAUTO.Visible = (vst = "OUI")
        Me.PanelSortieOn.Visible = (vst = "OUI")
        Me.PanelSortieException.Visible = (vst = "OUI")

    End Sub

    Private Sub CbRestrictionHoraire_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbRestrictionHoraire.SelectedIndexChanged

        Dim vst = CType(Me.CbRestrictionHoraire.SelectedItem, _
                                   ValueDescriptionPair).Value

        ' These controls depend only on this combo. Hiding CbRestrictionHoraire from CbSortieAuto
        ' does not hide them unless this combo's value also changes.
        Me.PanelModifSortieException.Visible = (vst = "NON")
        Me.LabelDateSortieException.Visible = (vst = "NON")
        Me.DTSORTIEEXCEPTION.Visible = (vst = "NON")

        Me.txaidesortie2.Visible = (vst = "NON")

    End Sub

    Private Sub BtFermerTableau_Click(sender As System.Object, e As System.EventArgs) Handles BtFermerTableau.Click
        ' Passes only the first character of the button caption to Affichage_Tableau.
        Call Affichage_Tableau(Strings.Left(Me.BtFermerTableau.Text, 1))
    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellMouseDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.CellMouseDoubleClick
        ' Header cells report index -1, so clicks on them are ignored.
        If (e.RowIndex >= 0) AndAlso (e.ColumnIndex >= 0) Then
            Dim strTransfert As String = ""
            Dim DateFinArret As Date
            Dim strNbjArret As String = ""
            Dim NbJourArret As Integer = 0
            strTransfert = Me.DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value.ToString
            ' The cell text is read as a day count with a trailing "j". For example, "15j" becomes
            ' "15", and CInt throws if what remains is not a number.
            strNbjArret = strTransfert.Replace("j", " ").Trim
            If CInt(strNbjArret) > 0 Then
                NbJourArret = CInt(strNbjArret)
                ' Setting NumericUpDown1 raises NumericUpDown1_ValueChanged, which sets the same
                ' end date. Setting Value outside the control's Minimum and Maximum throws.
                Me.NumericUpDown1.Value = NbJourArret
                ' Both days are counted: 15 days starting on the 1st end on the 15th, which is
                ' start plus 14.
                DateFinArret = Me.DTDEBUTARRET.Value.AddDays(NbJourArret - 1)
                Me.DTFINARRET.Value = DateFinArret
                ' After a valid pick, the call is made exactly as BtFermerTableau_Click makes it.
                Call Affichage_Tableau(Strings.Left(Me.BtFermerTableau.Text, 1))
            End If

        End If
    End Sub


    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The count is inclusive: 1 gives an end equal to the start, and 5 gives start plus 4.
        ' Zero or less also sets the end to the start.
        If Me.NumericUpDown1.Value > 0 Then
            Me.DTFINARRET.Value = Me.DTDEBUTARRET.Value.AddDays(Me.NumericUpDown1.Value - 1)
        Else
            Me.DTFINARRET.Value = Me.DTDEBUTARRET.Value
        End If
    End Sub

    Private Sub DTDEBUTARRET_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTDEBUTARRET.ValueChanged
        ' A count of 1 would give AddDays(0) anyway, so both branches give the same end date for
        ' 1. Moving the start shifts the end and keeps the length.
        If Me.NumericUpDown1.Value > 1 Then
            Me.DTFINARRET.Value = Me.DTDEBUTARRET.Value.AddDays(Me.NumericUpDown1.Value - 1)
        Else
            Me.DTFINARRET.Value = Me.DTDEBUTARRET.Value
        End If
    End Sub

    Private Sub DTFINARRET_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTFINARRET.ValueChanged
        Dim resdate As Long = 0
        ' Whole days from start to end, for example start on the 3rd and end on the 7th gives 4.
        resdate = Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, Me.DTDEBUTARRET.Value, Me.DTFINARRET.Value)
        Select Case resdate
            ' Equal dates mean a one-day stop.
            Case 0
                Me.NumericUpDown1.Value = 1
            Case Is < 0
                ' An end before the start is pulled back to the start. That raises this handler
                ' again with a difference of 0, which sets the count to 1.
                Me.DTFINARRET.Value = Me.DTDEBUTARRET.Value
            Case Else
                ' Inclusive count: a difference of 4 becomes 5. If the count already holds that
                ' value, no further event fires and the loop ends.
                Me.NumericUpDown1.Value = resdate + 1
        End Select

    End Sub

    Private Sub BtAnnuleAutreMed_Click _
                 (sender As System.Object, e As System.EventArgs) Handles BtAnnuleAutreMed.Click

        PanelAutreMed.Visible = False

        PanelListeMed.Visible = True

        ' Resetting the combo raises CbProlongePar_SelectedIndexChanged; only the value "8"
        ' switches the panels again there.
        Me.CbProlongePar.SelectedIndex = 0

        Me.PanelModalite.Refresh()

    End Sub

    Private Sub CbProlongePar_SelectedIndexChanged _
                      (sender As System.Object, e As System.EventArgs) Handles CbProlongePar.SelectedIndexChanged

        Dim vst As String = ""
        vst = CType(Me.CbProlongePar.SelectedItem, _
                                   ValueDescriptionPair).Value

        ' Only "8" swaps the list for the free-text entry and focuses txAutreMed. Other values
        ' never swap back; only BtAnnuleAutreMed_Click does that.
        If vst = "8" Then

            PanelAutreMed.Visible = True

            PanelListeMed.Visible = False

            txAutreMed.Select()

            Me.PanelModalite.Refresh()

        End If

    End Sub

    Private Sub BtAideAld_Click(sender As System.Object, e As System.EventArgs) Handles BtAideAld.Click

        ' Builds the help text line by line with vbNewLine and shows it in an information box; the
        ' other help buttons use the same pattern.
        Dim msg As String = " Dispositions relatives aux affections de longue durée :"
        msg = msg & vbNewLine & "Afin de permettre l’indemnisation des arrêts de travail conformément à la réglementation et dans le souci d’un meilleur service rendu à l’assuré(e), il vous est demandé de bien vouloir indiquer sur si l’arrêt est en rapport avec une affection visée aux articles L324-1 et R-613-69 du Code de la Sécurité Sociale"
        msg = msg & vbNewLine & " à savoir : "
        msg = msg & vbNewLine & "" & ChrW(&HF0B7) & " affection non exonérante nécessitant une interruption de travail ou des soins continus supérieurs à 6 mois non exonérante,"
        msg = msg & vbNewLine & "" & ChrW(&HF0B7) & " affection de longue durée exonérante reconnue sur liste (ALD 30) ou hors liste."
        msg = msg & vbNewLine & ""
        msg = msg & vbNewLine & "Eléments d 'ordre médical :"
        msg = msg & vbNewLine & "L'article L.162-4-1, premier alinéa du Code de la sécutité sécurité sociale prévoit la mention des éléments d’ordre médical justifiant l’arrêt de travail, en précisant, si besoin, les éléments justifiant les sorties sans restriction d’horaire."
        MsgBox(msg, MsgBoxStyle.Information, "Texte Légal")

    End Sub

    Private Sub BtAideGrossesse_Click(sender As System.Object, e As System.EventArgs) Handles BtAideGrossesse.Click

        Dim msg As String = "Dispositions relatives à l’assurance maternité :"
        msg = msg & vbNewLine & "un état pathologique résultant de la grossesse permet l’indemnisation d’une période supplémentaire au titre de l’assurance maternité."
        MsgBox(msg, MsgBoxStyle.Information, "Texte Légal")
    End Sub

    Private Sub BtAideElementMedical_Click(sender As System.Object, e As System.EventArgs) Handles BtAideElementMedical.Click
        Dim msg As String = "Eléments d 'ordre médical :"
        msg = msg & vbNewLine & "L'article L.162-4-1, premier alinéa du Code de la sécutité sécurité sociale prévoit la mention des éléments d’ordre médical justifiant l’arrêt de travail, en précisant, si besoin, les éléments justifiant les sorties sans restriction d’horaire."
        MsgBox(msg, MsgBoxStyle.Information, "Texte Légal")
    End Sub

    Private Sub BtDateAccident_Click(sender As System.Object, e As System.EventArgs) Handles BtDateAccident.Click

        ' Select must run before SendKeys so that the Alt+Down keystroke ("%{DOWN}") reaches the
        ' picker and opens its calendar.
        DTAccident.Format = DateTimePickerFormat.Short

        Me.BtDateAccident.Visible = False

        DTAccident.Select()

        SendKeys.Send("%{DOWN}")

    End Sub

    Private Sub BtDTFINTP_Click(sender As System.Object, e As System.EventArgs) Handles BtDTFINTP.Click

        DTFINTP.Format = DateTimePickerFormat.Short

        ' The end picker starts from DTDEBUTTP's date before its calendar is opened.
        Me.DTFINTP.Value = DTDEBUTTP.Value

        BtDTFINTP.Visible = False

        DTFINTP.Select()

        SendKeys.Send("%{DOWN}")

    End Sub

    Private Sub LabelDureeIndicative_LinkClicked _
                   (sender As System.Object, e As _
                    System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles _
                    LabelDureeIndicative.LinkClicked
        ' The address is read from the label's Tag; ToString throws if Tag is Nothing. An empty
        ' Tag opens nothing.
        Dim url As String = Me.LabelDureeIndicative.Tag.ToString
        If url.Length <> 0 Then
            ' Shows a separate, non-modal window filled by a WebBrowser that loads the address.
            Dim wb As New WebBrowser
            Dim f As New Form
            f.Controls.Add(wb)
            wb.Dock = DockStyle.Fill
            wb.Navigate(url)
            f.Text = Me.LabelDureeIndicative.Text
            ' The window takes this form's top-left corner and height, and half its width rounded
            ' by CInt; a width of 1001 gives 500.5, which rounds to 500.
            f.Top = Me.Top
            f.Left = Me.Left
            f.Height = Me.Height
            f.Width = CInt(Me.Width / 2)
            f.Show()
        End If
    End Sub
    Private Sub BtReferentiel_Click(sender As System.Object, e As System.EventArgs) Handles BtReferentiel.Click
        Dim rep As String = CheckandInitReferentielFiles(True)
    End Sub
    Private Sub BtDTSE_Click(sender As System.Object, e As System.EventArgs) Handles BtDTSE.Click
        ' Same sequence as BtDateAccident_Click: short date format, hide the button, focus the
        ' picker, then Alt+Down opens the calendar.
        DTSE.Format = DateTimePickerFormat.Short
        Me.BtDTSE.Visible = False
        DTSE.Select()
        SendKeys.Send("%{DOWN}")
    End Sub

    Private Sub BtAideTransmission_Click(sender As System.Object, e As System.EventArgs) Handles BtAideTransmission.Click
        Dim msg As String = "La transmission équivaut à ma signature de la partie du document concernant les renseignements médicaux"
        msg += vbNewLine & "Elle fait foi du contenu du document jusqu'à preuve du contraire et sous réserve de son étude par les services concernés."
        msg += vbNewLine & "Elle génère l'envoi de l'original du document sur un espace dédié qui garantit le respect du secret médical et n'est accessible qu'aux personnes habilitées."
        msg += vbNewLine & "Seul l'assuré est responsable de la véracité des informations non médicales déclarées : adresse de visite, activité, accident causé par un tiers, suite à une cure thermale, affection pensionné de guerre."
        MsgBox(msg, MsgBoxStyle.Information, "Texte Légal")
    End Sub

End Class
