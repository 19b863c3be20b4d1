' Gathers the details of one medical act and runs a rule check on them through the GIEAPI session
' API. TabCCAM_Fill copies one grid row into the TabCCAM record. Forcer_Regle asks the user
' whether to correct the entry or force a failed rule. BC99 first gets a BC1 answer for the
' current act. It then reserves a session and adds groups 3400, 3420, 3411 and one 3530 group per
' Force value. It applies the "C-Base" rule and reads three fields back from group 3421 before it
' releases the session.
Imports VelraRo.SVSRT
Imports VelraRo.Globales
Partial Module SVSRT

    ''' <summary>
    ''' Grid rows are zero-based, and NumP is one-based. Row 0 becomes "1". CodeActe and the other
    ''' fields come from columns 1 and 3 to 13 of Ct2100, so column 2 is skipped.
    ''' </summary>
    Public Sub TabCCAM_Fill(ByRef i As Short)
        Dim Frm As Object

        TabCCAM.NumP = Format(i + 1, "0").ToCharArray()
        ' The date cell is rewritten as yyyyMMdd and then padded with "0000", which always gives
        ' 12 characters.
        TabCCAM.DateExec = (Format(CDate(Frm.CtPrestation.CellText(i, 1)), "yyyyMMdd") & "0000").ToCharArray()
        TabCCAM.LieuExec = CType(Frm.CtCompl.CellText(i, 1), Char())
        TabCCAM.CodeActe = CType(Frm.Ct2100.CellText(i, 1), Char())
        TabCCAM.Activite = CType(Frm.Ct2100.CellText(i, 3), Char())
        TabCCAM.Phase = CType(Frm.Ct2100.CellText(i, 4), Char())
        ' From here on the values are trimmed. LieuExec, CodeActe, Activite and Phase above are
        ' copied without trimming.
        TabCCAM.M1 = Trim(Frm.Ct2100.CellText(i, 5)).ToCharArray()
        TabCCAM.M2 = Trim(Frm.Ct2100.CellText(i, 6)).ToCharArray()
        TabCCAM.M3 = Trim(Frm.Ct2100.CellText(i, 7)).ToCharArray()
        TabCCAM.M4 = Trim(Frm.Ct2100.CellText(i, 8)).ToCharArray()
        TabCCAM.Association = Trim(Frm.Ct2100.CellText(i, 9)).ToCharArray()
        TabCCAM.RembExcep = Trim(Frm.Ct2100.CellText(i, 10)).ToCharArray()
        TabCCAM.SupplCharge = Trim(Frm.Ct2100.CellText(i, 11)).ToCharArray()
        TabCCAM.CC13 = Trim(Frm.Ct2100.CellText(i, 12)).ToCharArray()
        TabCCAM.Force = Trim(Frm.Ct2100.CellText(i, 13)).ToCharArray()
    End Sub
    Public Function Forcer_Regle(ByRef Texte As String, ByRef Regle As String) As Short
        Dim REP As Short
        Dim MESG As String

        MESG = vbCrLf & vbCrLf & _
        "Cliquer sur Oui pour modifier la saisie, cliquer sur Non pour Forcer la règle !"
        ' Comparing the button to No gives a Boolean, and storing it in a Short turns True into
        ' -1. The function returns -1 when the user clicks No to force the rule, and 0 when the
        ' user clicks Yes to edit the entry.
        REP = (MsgBox(Texte & vbCrLf & Regle & vbCrLf & MESG, MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Alerte règle non respectée") = MsgBoxResult.No)

        Forcer_Regle = REP

    End Function
    ''' <summary>
    ''' Returns "field2;field3;field4;" taken from group 3421 when the rule succeeds. If it does not
    ''' succeed, the result stays "?".
    ''' </summary>
    Public Function BC99(ByRef CurIdx As Short, ByRef CaisseExec As String) As String
        Dim TMP$
        Dim BC1Reponse As String
        Dim ValZone As String
        Dim Compteur As Object
        Dim NumChamp As Short
        Dim OK As Integer

        ' When CurIdx is -1, the CurCCAM record is used as it already stands.
        If CurIdx <> -1 Then CurCCAM_Fill(CurIdx)

        BC1Reponse = BC1(Trim(New String(CurCCAM.CodeActe)), Trim(New String(CurCCAM.DateExec)), Trim(New String(CurCCAM.Activite)), CaisseExec)
        BC99 = "?"

        ' The whole request is built and read inside this reserved session, which is released at
        ' the end.
        OK = GIEAPI.SGD_ReserverSession(500, GIEAPI.LaSession140)

        OK = GIEAPI.SGD_AjouterGroupe(GIEAPI.LaSession140, 3400)
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(SVJob.CPSACTIVE.CODECONV)))

        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, CaisseExec)

        OK = GIEAPI.SGD_AjouterGroupe(GIEAPI.LaSession140, 3420)
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.NumP)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.DateExec)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.LieuExec)))
        ' SupplCharge exactly equal to "C" (untrimmed) sends an empty field, and so does a blank
        ' one. Any other value sends the structure number joined with its key.
        If New String(CurCCAM.SupplCharge) <> "C" Then
            If Trim(New String(CurCCAM.SupplCharge)) = "" Then
                OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, "")
            Else
                OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(SVJob.CPSACTIVE.NUMSTRUCT)) & Trim(New String(SVJob.CPSACTIVE.CLESTRUCT)))
            End If
        Else
            OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, "")
        End If
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.CodeActe)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.Activite)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.Phase)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.M1)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.M2)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.M3)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.M4)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.Association)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.RembExcep)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.SupplCharge)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(SVJob.CPSACTIVE.NUMIDENT)))
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(SVJob.CPSACTIVE.CLEIDENT)))
        OK = GIEAPI.SGD_AjouterGroupe(GIEAPI.LaSession140, 3411)
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.NumP)))
        ' The answer from BC1 is sent back in group 3411, linked to the act by NumP.
        OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, BC1Reponse)


        TMP$ = Trim(New String(CurCCAM.Force))

        ' Force holds values separated by "/". For "12/7", the first pass sends "12" and leaves
        ' "7". The second pass sends "7" and leaves nothing. Each value becomes its own 3530 group
        ' that repeats NumP.
        Do While TMP$ <> ""
            NumChamp = InStr(TMP$, "/")
            If NumChamp = 0 Then
                ValZone = TMP
                TMP = ""
            Else
                ValZone = Left(TMP$, NumChamp - 1)
                TMP = Mid(TMP$, NumChamp + 1)
            End If
            Compteur = Compteur + 1
            OK = GIEAPI.SGD_AjouterGroupe(GIEAPI.LaSession140, 3530)
            OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, Trim(New String(CurCCAM.NumP)))
            OK = GIEAPI.SGD_AjouterChamp(GIEAPI.LaSession140, ValZone)
        Loop

        ' The rule name ends in Chr(0), so the string reaches the API already null-terminated.
        OK = GIEAPI.SRT_AppliquerRegle_S("C-Base" & Chr(0), GIEAPI.LaSession140)
        If OK = 0 Then
            If OK = 0 Then
                BC1Reponse = Space(20)
                ' Each read fills a 20-space buffer. ParseCString and Trim then cut the raw value
                ' down before it is added to the result.
                OK = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 3421, 1, 2, BC1Reponse, 20)
                BC1Reponse = Trim(ParseCString(BC1Reponse))
                BC99 = BC1Reponse & ";"

                BC1Reponse = Space(20)
                OK = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 3421, 1, 3, BC1Reponse, 20)
                BC1Reponse = Trim(ParseCString(BC1Reponse))
                BC99 = BC99 & BC1Reponse & ";"

                BC1Reponse = Space(20)
                OK = GIEAPI.SGD_LireChamp(GIEAPI.LaSession140, 3421, 1, 4, BC1Reponse, 20)
                BC1Reponse = Trim(ParseCString(BC1Reponse))
                BC99 = BC99 & BC1Reponse & ";"
            End If
        End If

        ' This runs whatever the rule returned.
        OK = GIEAPI.SGD_LibererSession(GIEAPI.LaSession140)

    End Function

End Module
