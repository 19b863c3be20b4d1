''' <summary>
''' Lets the user pick a numbered situation and shows its details. Selecting one copies that row of
''' the shared BLOC2s table, plus names from BLOC1, into CPSACTIVE and rebuilds CPSBLOC2. It also
''' writes a tagged summary into RTFCPS. Load fills the list and auto-selects a lone entry, which
''' runs the selection handler before Lire_Config.
''' </summary>
Friend Class SVCPS
    Inherits System.Windows.Forms.Form
    Sub Verif_REMPLACEMENT()
    End Sub
    Private Sub BOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BOk.Click
        Me.Close()
    End Sub

    Private Sub CbSituation_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CbSituation.SelectedIndexChanged
        Dim Index As Short
        Dim BLOC2() As String
        ReDim BLOC2(21)
        Index = CbSituation.SelectedIndex
        ' SelectedIndex is -1 when the selection is cleared, so nothing is copied.
        If Index = -1 Then
            Exit Sub
        End If
        BOk.Enabled = Index <> -1
        CPSBLOC2 = ""
        ' The row comes from the item's text, not its index. Load adds items "1" to NbBloc2, so
        ' item "2" reads row 2. Columns 1 to 21 are copied, and element 0 of BLOC2 stays unused.
        ' Each value is followed by ";", so CPSBLOC2 ends with a semicolon.
        For I1 As Short = 1 To 21
            BLOC2(I1) = BLOC2s(CInt(Val(CbSituation.Text)), I1)
            CPSBLOC2 = CPSBLOC2 & BLOC2(I1) & ";"
        Next
        CPSACTIVE.BINSIT = Trim(ParseCString(BLOC2(1)))
        CPSACTIVE.CODESPEC = BLOC2(14)
        ' The names come from BLOC1, not from the chosen row.
        CPSACTIVE.Prenom = BLOC1(7)
        CPSACTIVE.Nom = BLOC1(6)
        CPSACTIVE.NUMIDENT = BLOC2(9)
        CPSACTIVE.CLEIDENT = BLOC2(10)
        CPSACTIVE.CODECONV = BLOC2(13)
        CPSACTIVE.RAISONSOCIALE = Trim(BLOC2(8))
        CPSACTIVE.CODEZT = BLOC2(15)
        CPSACTIVE.CODEZIK = BLOC2(16)
        CPSACTIVE.CODEAGR1 = BLOC2(17)
        CPSACTIVE.CODEAGR2 = ""
        CPSACTIVE.CODEAGR3 = ""
        CPSACTIVE.TYPESTRUCT = BLOC2(5)
        CPSACTIVE.NUMSTRUCT = BLOC2(6)
        CPSACTIVE.CLESTRUCT = BLOC2(7)

        ' The tags are written as plain text into RTFCPS before FormatRTF(RTFCPS) is called on
        ' that control.
        RTFCPS.Text = "<ALIGN=CENTER><COLOR=0><FONT=VERDANA><SIZE=10><B>" & CPSACTIVE.CODECIVILITE & vbCrLf & BLOC1(7) & " " & BLOC1(6) & "</SIZE></B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "<SIZE=10>N° identification :" & vbCrLf & "<B>" & CPSACTIVE.NUMIDENT & " " & CPSACTIVE.CLEIDENT & "</B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "Spécialité :" & vbCrLf & "<B>" & CPSACTIVE.SpecLib & "</B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "Code Convention :" & "<B>" & BLOC2(13) & "</B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "Zone Tarifaire :" & "<B>" & CPSACTIVE.CODEZT & "</B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "Zone Ik :" & "<B>" & CPSACTIVE.CODEZIK & "</B>"
        RTFCPS.Text = RTFCPS.Text & vbCrLf & "</SIZE></FONT></ALIGN></COLOR>"

        FormatRTF(RTFCPS)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim IFace As Object = False
        If IFace Then
            Me.Close()
        End If
    End Sub

    Private Sub SVCPS_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim I1 As Short
        Verif_REMPLACEMENT()
        ' When CPSOk is false and IdCpt is positive, the list is not filled here.
        If Not CPSACTIVE.CPSOk And MySession.IdCpt > 0 Then
            CPS_Lire()
        Else
            For I1 = 1 To NbBloc2
                CbSituation.Items.Add(Format(I1, "0"))
            Next
        End If
        ' Setting the index raises SelectedIndexChanged, which fills CPSACTIVE with no click.
        If CbSituation.Items.Count = 1 Then
            CbSituation.SelectedIndex = 0
        End If
        Lire_Config()
    End Sub
    Sub Lire_Config()
    End Sub
    Sub CPS_Lire()
    End Sub

End Class
