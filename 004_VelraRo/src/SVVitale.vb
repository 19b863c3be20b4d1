' A form that reads a card through SVPeriodeVitale and lists the beneficiaries found in the shared
' BLOC41s table. Choosing one copies its data into the shared VITALACTIVE record and shows it in
' RTFVitale. The card must be read first (BVitale_Click returning 0). That fills the list, and
' each selection then runs Affiche_Vitale. Button2 instead builds the shared BLOC101 and B104
' strings from manual text boxes.
Partial Friend Class SVVitale
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copy of the selected beneficiary's columns 1 to 30; index 0 is never filled.
    ''' </summary>
    Dim Bloc41(30) As String
    ''' <summary>
    ''' Cleared on load and set only in Affiche_Vitale, when the RAPPEL_CMU setting is "1" and an
    ''' end-of-rights date is present.
    ''' </summary>
    Dim FinCMU As String

    ''' <summary>
    ''' The StreamWriter opens in append mode, so each call adds one line after the existing
    ''' content.
    ''' </summary>
    Sub Ajouter_au_Fichier(ByVal NomFichier As String, ByVal Ligne As String)
        Dim FS As New IO.StreamWriter(NomFichier, True)
        FS.WriteLine(Ligne)
        FS.Close()
    End Sub

    ''' <summary>
    ''' The list is cleared first so beneficiaries from a previous read never remain. The period
    ''' starts and ends on today's short date. Only return code 0 fills the list, and the cursor is
    ''' reset in every case.
    ''' </summary>
    Private Sub BVitale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BVitale.Click
        Dim Ret As Integer
        Dim DteDeb, DteFin As Date

        CbVitale.Items.Clear()
        CurseurAttendre()

        DteDeb = Now
        DteFin = Now
        Ret = SVPeriodeVitale("Log_SV", "CPS", "", DteDeb.ToShortDateString,
         DteFin.ToShortDateString, 0)

        Select Case Ret
            Case 0 : Liste_Vitale()
            Case Else
        End Select
        CurseurDefaut()
    End Sub

    Sub Liste_Vitale()
        Dim II As Short

        ' List item k corresponds to BLOC41s row k+1, because the combo box is zero-based and the
        ' table starts at 1.
        VitaleNumSerie.Text = BLOC40(2)
        For II = 1 To NbBenef
            CbVitale.Items.Add(BLOC41s(II, 1) & " " & BLOC41s(II, 3))
        Next II
        ' Auto-selecting a lone beneficiary raises SelectedIndexChanged, which displays it without
        ' a click.
        If CbVitale.Items.Count = 1 Then CbVitale.SelectedIndex = 0
    End Sub

    Private Sub CbVitale_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CbVitale.SelectedIndexChanged
        Dim II, IdxBenef As Short

        ' The index is -1 after the list is cleared or when nothing is chosen.
        If CbVitale.SelectedIndex = -1 Then Exit Sub
        IdxBenef = CbVitale.SelectedIndex

        ' Copies row IdxBenef+1; for example, selected index 0 reads row 1.
        For II = 1 To 30
            Bloc41(II) = BLOC41s(IdxBenef + 1, II)
        Next II

        If IdxBenef = -1 Then Exit Sub
        Affiche_Vitale(IdxBenef)

    End Sub

    ''' <summary>
    ''' idx is the zero-based list position and idxvit the matching table row. Card-level fields
    ''' come from BLOC40, beneficiary fields from BLOC41s, and the rest from VITALDRAFT.
    ''' </summary>
    Sub Affiche_Vitale(ByRef idx As Short)
        Dim idxvit As Short
        Dim CleNir, NumNir, Msg104 As String
        Dim DteFin, FinDroits As String

        idxvit = idx + 1

        VITALACTIVE.TYPEIDENT = BLOC40(3)
        VITALACTIVE.NUMIDENT = BLOC40(4)
        VITALACTIVE.CLEIDENT = BLOC40(5)
        VITALACTIVE.REGIME = BLOC40(6)
        VITALACTIVE.CAISSE = Trim(BLOC40(7))
        VITALACTIVE.CENTRE = Trim(BLOC40(8))

        'Bloc41 : infos bénéficiaire
        VITALACTIVE.NOMPRENOM = BLOC41s(idxvit, 1) & " " & BLOC41s(idxvit, 3)
        VITALACTIVE.DateN = Trim(BLOC41s(idxvit, 5))
        VITALACTIVE.RANGGEM = BLOC41s(idxvit, 6)
        ' Val then "00" pads the value: "1" gives "01", and an empty field gives "00".
        VITALACTIVE.QUALITE = Format(Val(BLOC41s(idxvit, 7)), "00")
        VITALACTIVE.DATEFINAMC = VITALDRAFT.DATEFINAMC

        'maj du 24 05 2016
        If LecteurAJour Then
            VITALACTIVE.NUMMUTUELLE = BLOC41s(idxvit, 8)
            VITALACTIVE.GARANTIE = BLOC41s(idxvit, 9)
            If Trim(VITALACTIVE.NUMMUTUELLE) = "99999997" Or
             Trim(VITALACTIVE.NUMMUTUELLE) = "88888888" Then
                ' For these two numbers only, the end date goes through ParseCString and
                ' DATEFINAMC is rewritten from DteFin afterwards.
                DteFin = VITALACTIVE.DATEFINAMC
                FinDroits = Trim(ParseCString(DteFin))
                VITALACTIVE.DATEFINAMC = DteFin

                'Referentiel des beneficiaires CMU
                If FinDroits <> "" Then
                    ' The INI default of "0" keeps FinCMU empty unless the setting is "1".
                    If Trim(Lire_Ini("CONFIG", "RAPPEL_CMU", "0", AppIni)) = "1" Then
                        FinCMU = DateSVToDateCal(FinDroits)
                    End If
                End If
            End If
        Else
            VITALACTIVE.NUMMUTUELLE = VITALDRAFT.NUMMUTUELLE
            VITALACTIVE.GARANTIE = VITALDRAFT.GARANTIE
        End If

        VITALACTIVE.CODEGESTION = Trim(BLOC40(9))
        VITALACTIVE.CODEALD = VITALDRAFT.CODEALD
        VITALACTIVE.CODESIT = VITALDRAFT.CODESIT
        VITALACTIVE.NBPERIODEAMC = VITALDRAFT.NBPERIODEAMC

        RTFVitale.Text = ""
        ' The text uses custom tags. Closing tags are appended before FormatRTF runs on the
        ' control.
        RTFVitale.Text = "<ALIGN=CENTER><COLOR=8454143><FONT=VERDANA><SIZE=10><B>" &
         BLOC41s(idxvit, 1) & " " & BLOC41s(idxvit, 3) & "</SIZE></B>"
        RTFVitale.Text &= vbCrLf & "<SIZE=10><B>Né(e) le " & DateSVToDateCal(Trim(BLOC41s(idxvit, 5))) & vbCrLf & "N°SS :" & BLOC40(4) & " " & BLOC40(5) & "</B>"
        RTFVitale.Text &= vbCrLf & "Organisme :<B>" & BLOC40(6) & "." & BLOC40(7) & "." & BLOC40(8) & "</B>"

        ' Fields 9 and 10 of the row give the number and its key. If they are empty and QUALITE is
        ' "00", the card identity number and key are used instead.
        Msg104 = GIEAPI.GetSep(BLOC104(idxvit), 9)
        CleNir = GIEAPI.GetSep(BLOC104(idxvit), 10)
        If Msg104 = "" And VITALACTIVE.QUALITE = "00" Then
            Msg104 = CStr(VITALACTIVE.NUMIDENT)
            CleNir = CStr(VITALACTIVE.CLEIDENT)
        End If

        ' A computed key equal to CleNir leaves Msg104 unchanged. An empty number only sets a
        ' message, and a mismatch also shows a warning.
        NumNir = ClefNumSecu(Msg104)
        If NumNir = CleNir Then
        ElseIf Msg104 = "" Then
            Msg104 = "calcul impossible Nir absent"
        Else
            Msg104 = "calcul impossible Nir incorrect"
            MsgBox(Msg104, 48, "Information")
        End If
        B104 = ""
        B104 = BLOC104(idxvit) & ";"

        MsgBox(B104, 64, 104)
        MsgBox(BLOC101, 64, "101")
        RTFVitale.Text = RTFVitale.Text & vbCrLf & "</SIZE></FONT></ALIGN></COLOR>"
        FormatRTF(RTFVitale)
        ' Index 0, the first beneficiary, marks Vitale_Porteur as "1"; all others give "0".
        If idx = 0 Then
            Vitale_Porteur = "1"
        Else
            Vitale_Porteur = "0"
        End If
    End Sub

    Private Sub SVVitale_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FinCMU = ""

        ' With Check1 checked, the card is read as soon as the form loads.
        If Check1.CheckState Then BVitale_Click(BVitale, New System.EventArgs())
    End Sub

    Private Sub SVVitale_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub _BAction_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _BAction_0.Click
        ' Closing requires a selected beneficiary; after that, every Tag value ends with the form
        ' closing.
        If CbVitale.SelectedIndex = -1 Then
            MsgBox("Il convient de sélectionner un bénéficiaire inscrit sur la carte !", 64, "Information")
            CbVitale.Focus()
            Exit Sub
        End If
        Dim Typ As String = Trim(Me.Tag)

        Select Case Typ
            Case "OPEN"
            Case "SHOW"
                Me.Close()
        End Select
        Me.Close()
    End Sub

    Private Sub _BAction_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _BAction_1.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Seven empty fields come before the identity number, key, regime, caisse and centre. In
        ' B104 the name appears twice, and "0000" is appended to the birth date.
        BLOC101 = ";;;;;;;" & txNumident.Text & ";" & txCleIdent.Text & ";" & txRegime.Text & ";" & txCaisse.Text & ";" & txCentre.Text & ";;;"
        B104 = txNom.Text & ";" & txNom.Text & ";" & txPrenom.Text & ";;;;;;;;;" & txDateNaissance.Text & "0000;" & txRang.Text & ";;;;;;"

        Me.Close()
    End Sub

    Private Sub txNumident_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txNumident.TextChanged

    End Sub
End Class
