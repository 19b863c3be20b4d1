' Runs the CC1 check on the association codes of the medical acts listed in the vfct1110 grids,
' which may end in a dialog where the user corrects them. Each filled row of Ct2100 is sent to a
' rule session together with its date, its code and any slash-separated extra entries. The rule
' "C-Association" is applied, and its per-act verdicts are read back into a message. Counts of
' entered codes and verdicts then decide the result. When the rule fails and input is allowed,
' Ecran_associations is shown in a loop until the codes it returns pass, or until each error is
' forced through Forcer_Regle.
Partial Module SVSRT

    ''' <summary>
    ''' Returns -1 when the check passes or does not apply, and 0 when it fails. It returns 16 when
    ''' code 3 is mixed with other codes after entry, and 17 for more than four acts with an
    ''' unplanned association that are not all coded 3. When WithSaisie is zero, no dialog is shown.
    ''' </summary>
    Public Function CC1(ByRef WithSaisie As Short) As Short
        Dim LaCle As String
        Dim LeScore As Integer
        Dim Leresultat As String
        Dim MaClefRes As String
        Dim NumCli As Short
        Dim ind1, ind2 As Short
        Dim Idem As Short
        Dim ReglePrevu As Short
        Dim NbCodeA1 As Short
        Dim NbCodeA2 As Short
        Dim NbCodeA3 As Short
        Dim NbCodeAP As Short
        Dim NbCodeANP As Short
        Dim NbAssocNP As Short
        Dim NbPrest As Short
        Dim NbCodeANPS As Short
        Dim NbCodeNP As Short
        Dim temp As String
        Dim Temp2 As String
        Dim tabmess() As Object
        Dim Code_Erreur As Integer
        Dim vfct1110 As Object
        Dim Ecran_associations As Object
        Dim TerminerCc1 As Object

        Code_Erreur = 0
        ' Règle de gestion CC1 Code d'association des actes 
        ReglePrevu = -1
        NbCodeA1 = 0
        NbCodeA2 = 0
        NbCodeAP = 0
        NbCodeA3 = 0
        NbCodeANP = 0
        NbAssocNP = 0
        NbPrest = 0
        NbCodeANPS = 0
        NbCodeNP = 0

        ' With fewer than two grid rows there is nothing to associate, so the function returns
        ' before any session is reserved.
        If vfct1110.Ct2100.ListCount < 2 Then ReglePrevu = -1 : CC1 = -1 : Exit Function

        ' tabmess is indexed by the 1-based act number sent to the engine, so index 0 stays unused
        ' and ListCount is the highest index.
        ReDim tabmess(vfct1110.Ct2100.ListCount)

        ' The session reserved here is freed both on the NbPrest < 2 exit and after the rule
        ' results are read.
        Code_Erreur = SGD_ReserverSession(1000, LaSession140)
        For ind1 = 0 To vfct1110.Ct2100.ListCount - 1
            ' Only rows with a non-empty column 1 count as acts; blank rows are skipped but keep
            ' their row index in the act number.
            If Trim(vfct1110.Ct2100.CellText(ind1, 1)) <> "" Then
                NbPrest = NbPrest + 1
                ' Each act becomes one group 3310. Its fields are the act number, the CtPrestation
                ' date as yyyyMMdd plus "0000", columns 1 and 3, and the card's NUMIDENT and
                ' CLEIDENT. For example, row index 0 is sent as "1". CDate raises an error if the
                ' date cell is not a date.
                Code_Erreur = SGD_AjouterGroupe(LaSession140, 3310)
                Code_Erreur = SGD_AjouterChamp(LaSession140, CStr(Format(ind1 + 1, "0")))
                tabmess(ind1 + 1) = vfct1110.Ct2100.CellText(ind1, 1)
                Code_Erreur = SGD_AjouterChamp(LaSession140, Format(CDate(Trim(vfct1110.CtPrestation.CellText(ind1, 1))), "yyyyMMdd") & "0000")
                Code_Erreur = SGD_AjouterChamp(LaSession140, vfct1110.Ct2100.CellText(ind1, 1))
                Code_Erreur = SGD_AjouterChamp(LaSession140, vfct1110.Ct2100.CellText(ind1, 3))
                Code_Erreur = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.NUMIDENT))
                Code_Erreur = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.CLEIDENT))
                ' Val of a blank column 9 is 0, so uncoded acts are counted in NbCodeAP. Codes
                ' above 3 go to NbCodeANP, and negative values are counted nowhere.
                Select Case Val(vfct1110.Ct2100.CellText(ind1, 9))
                    Case 0
                        NbCodeAP = NbCodeAP + 1
                    Case 1
                        NbCodeA1 = NbCodeA1 + 1
                    Case 2
                        NbCodeA2 = NbCodeA2 + 1
                    Case 3
                        NbCodeA3 = NbCodeA3 + 1
                    Case Is > 3
                        NbCodeANP = NbCodeANP + 1
                End Select
                ' Column 13 is split on "/" and each piece becomes a group 3530 tied to the act
                ' number. For example, "A/B/" yields "A" then "B", and the trailing slash ends the
                ' loop. Any "CC1/" markers added further down are also sent this way on a later
                ' run.
                If vfct1110.Ct2100.CellText(ind1, 13) <> "" Then
                    LaCle = vfct1110.Ct2100.CellText(ind1, 13)
                    Do While LaCle <> ""
                        NumCli = InStr(LaCle, "/")
                        If NumCli = 0 Then
                            Leresultat = LaCle
                            LaCle = ""
                        Else
                            Leresultat = Left(LaCle, NumCli - 1)
                            LaCle = Mid(LaCle, NumCli + 1)
                        End If
                        NbCodeNP = NbCodeNP + 1
                        Code_Erreur = SGD_AjouterGroupe(LaSession140, 3530)
                        Code_Erreur = SGD_AjouterChamp(LaSession140, CStr(Format(ind1 + 1, "0")))
                        Code_Erreur = SGD_AjouterChamp(LaSession140, Leresultat)
                    Loop ' fin de la boucle Association non prévue 
                End If ' fin de l'analyse de l'association non prévues 
            End If ' fin de quand il y a un code de premier examen saisie 
        Next
        ' Fewer than two filled acts means no association to check, so the session is released and
        ' the rule passes.
        If NbPrest < 2 Then
            Code_Erreur = SGD_LibererSession(LaSession140)
            CC1 = -1
            Exit Function
        Else  ' chargement des codes association
            ' The rule key is passed with a trailing Chr(0), as the null-terminated string that
            ' the engine call takes.
            MaClefRes = "C-Association" & Chr(0)

            Code_Erreur = SRT_AppliquerRegle_S(MaClefRes, LaSession140)
            If Code_Erreur = 0 Then
                ind2 = 0
                Leresultat = "Résultat de la règle :"
                ' LeScore stays 0, so the loop leaves only through an Exit Do when reading field 1
                ' or field 3 of the next group 3321 row fails.
                Do While LeScore = 0
                    temp = Space(30)
                    ind2 = ind2 + 1
                    ' Field 1 of a group 3321 row is the act number the engine echoes back; Val of
                    ' it picks the act code from tabmess. For example, "2" gives the code from
                    ' grid row index 1.
                    Code_Erreur = SGD_LireChamp(LaSession140, 3321, ind2, 1, temp, 30) : temp = Trim(ParseCString(temp))
                    If Code_Erreur <> 0 Then Exit Do
                    Leresultat = Leresultat & vbCrLf & tabmess(CInt(Val(temp))) & " - prestation n°:" & temp
                    temp = Space(30)
                    Code_Erreur = SGD_LireChamp(LaSession140, 3321, ind2, 2, temp, 30) : temp = Trim(ParseCString(temp))
                    Leresultat = Leresultat & " - association n°:" & temp
                    temp = Space(30)
                    Code_Erreur = SGD_LireChamp(LaSession140, 3321, ind2, 3, temp, 30) : temp = Trim(ParseCString(temp))
                    If Code_Erreur <> 0 Then Exit Do
                    ' "P" and "D" count as planned. "N" fails the rule and counts as unplanned.
                    ' "E" fails it without touching any counter.
                    Select Case temp
                        Case "P", "D"
                            Leresultat = Leresultat & " - association prévue. "
                            NbCodeANPS = NbCodeANPS + 1
                        Case "N"
                            Leresultat = Leresultat & " - association non prévue. "
                            ReglePrevu = 0
                            NbAssocNP = NbAssocNP + 1
                        Case "E"
                            Leresultat = Leresultat & " - association de type dentaire non prévue. "
                            ReglePrevu = 0
                            LeScore = 0
                    End Select
                Loop
            End If
            'end du retour de la règle 
            Code_Erreur = SGD_LibererSession(LaSession140)

            ' If the engine found planned associations, the check passes only when their number
            ' equals the acts entered without a code. For example, three uncoded acts all reported
            ' as planned give -1.
            If NbCodeANPS Then
                ReglePrevu = CShort(NbCodeANPS = NbCodeAP)
            ElseIf NbCodeA3 <> 0 And (NbCodeA1 + NbCodeA2 + NbCodeANP) <> 0 Then
                ReglePrevu = 0
                Leresultat = "Le code association 3 ne peut être utilisé avec d'autres codes d'associations ! - Erreur sur la règle RC16 !" & vbCrLf & Leresultat
            ElseIf NbPrest > 4 AndAlso NbAssocNP <> 0 Then
                ReglePrevu = CShort(NbCodeA3 = NbPrest)
                If Not ReglePrevu Then CC1 = 17 : Exit Function Else CC1 = -1 : Exit Function
            ElseIf NbPrest > 4 Then
                ReglePrevu = CShort(NbAssocNP = 0 And NbCodeAP = 0)
                If ReglePrevu Then CC1 = -1 : Exit Function
            End If

            ' If no branch above applied, ReglePrevu keeps the value set while reading the
            ' results: -1 unless an "N" or "E" verdict came back.
            If Not ReglePrevu Then
                ' The validation after the label runs only if TerminerCc1 is true once the modal
                ' dialog closes. It is set False before each display.
                TerminerCc1 = False
                If WithSaisie Then
                    With Ecran_associations
                        ' The list of allowed association codes is loaded for the date in DT1(1).
                        MaClefRes = Format(vfct1110.DT1(1).Value, "yyyyMMdd")
                        Call CC1_Liste(MaClefRes, .CbAssociation)
                        ' The planned entry starts with spaces, so after Left(…,1) and Trim it
                        ' reads back as a blank code.
                        If NbCodeANPS Then .CbAssociation.AddItem("  - Association prévue", 0)
                        For ind1 = 0 To vfct1110.Ct2100.ListCount - 1
                            If Trim(vfct1110.Ct2100.CellText(ind1, 1)) <> "" Then
                                .CtPrestation.AddItem(vfct1110.CtPrestation.ListText(ind1))
                                ' ListData keeps the source row index, so each dialog line can be
                                ' written back to the matching Ct2100 row later.
                                .CtPrestation.ListData(.CtPrestation.ListCount - 1) = ind1
                                LaCle = vfct1110.Ct2100.CellText(ind1, 9)
                                If LaCle <> "" Then
                                    .CbAssociation.ListIndex = -1
                                    If .CbAssociation.ListIndex <> -1 Then
                                        .CtPrestation.CellText(.CtPrestation.ListCount - 1, 8) = .CbAssociation.Text
                                    Else
                                        .CtPrestation.CellText(.CtPrestation.ListCount - 1, 8) = LaCle
                                    End If
                                End If
                            End If
                        Next
                        .TxInfo.Text = Leresultat
                        .Caption = "Renseignement du code associations des actes"
                        Call .Show(1)
                    End With
                Else
                    ' Without input the result is ReglePrevu, which is 0 on this path.
                    CC1 = ReglePrevu
                    Exit Function
                End If
' Every restart recounts the entered codes. NbPrest, NbAssocNP and NbCodeANPS still come from the
' engine run.
TerminerCc1Recommencer:
                NbCodeA1 = 0
                NbCodeA2 = 0
                NbCodeA3 = 0
                NbCodeANP = 0
                NbCodeAP = 0
                If TerminerCc1 Then
                    ReglePrevu = -1
                    For ind1 = 0 To Ecran_associations.CtPrestation.ListCount - 1
                        Idem = Ecran_associations.CtPrestation.ListData(ind1)
                        ' Only the first character of column 8 is the code. For example, "2 - …"
                        ' gives "2" and a blank entry gives "".
                        temp = Trim(Left(Ecran_associations.CtPrestation.CellText(ind1, 8), 1))
                        vfct1110.Ct2100.CellText(Idem, 9) = temp
                        If temp <> "" Then
                            Select Case Val(temp)
                                Case 1
                                    NbCodeA1 = NbCodeA1 + 1
                                Case 2
                                    NbCodeA2 = NbCodeA2 + 1
                                Case 3
                                    NbCodeA3 = NbCodeA3 + 1
                                ' Letters (Val 0) and codes of 4 or more both count as unplanned.
                                Case Else
                                    NbCodeANP = NbCodeANP + 1
                            End Select
                        Else
                            NbCodeAP = NbCodeAP + 1
                        End If
                    Next
                    ' The number of acts left blank must equal the number the engine reported as
                    ' planned. Refusing to force shows the dialog again; forcing writes the codes
                    ' and tags each row once with "CC1/".
                    If NbCodeAP <> NbCodeANPS Then
                        Leresultat = "Association prévue code à code et Association non prévue saisie  !"
                        Temp2 = "Erreur sur la règle CC1 !"
                        If Not Forcer_Regle(Leresultat, Temp2) Then
                            TerminerCc1 = False
                            Ecran_associations.Show(1)
                            ' recommencer 								
                            GoTo TerminerCc1Recommencer
                        Else
                            For ind1 = 0 To Ecran_associations.CtPrestation.ListCount - 1
                                Idem = Ecran_associations.CtPrestation.ListData(ind1)
                                temp = Trim(Left(Ecran_associations.CtPrestation.CellText(ind1, 8), 1))
                                vfct1110.Ct2100.CellText(Idem, 9) = temp
                                If InStr(vfct1110.Ct2100.CellText(Idem, 13), "CC1/") = 0 Then vfct1110.Ct2100.CellText(Idem, 13) = vfct1110.Ct2100.CellText(Idem, 13) & "CC1/"
                            Next
                        End If
                    End If
                    ' Mixing code 3 with other codes after entry returns 16, and nothing more is
                    ' written to column 13.
                    If NbCodeA3 <> 0 And (NbCodeA1 + NbCodeA2 + NbCodeANP) <> 0 Then
                        ReglePrevu = 16
                    Else
                        ' saisie RC et association non prévues
                        For ind1 = 0 To Ecran_associations.CtPrestation.ListCount - 1
                            Idem = Ecran_associations.CtPrestation.ListData(ind1)
                            temp = Trim(Left(Ecran_associations.CtPrestation.CellText(ind1, 8), 1))
                            vfct1110.Ct2100.CellText(Idem, 9) = temp
                            Leresultat = vfct1110.Ct2100.CellText(Idem, 13)
                            ' Earlier CC1 markers are cleared before the line is checked again,
                            ' unless the count error above was forced.
                            ' They are added back only if the error is forced again.
                            If NbCodeAP = NbCodeANPS Then Leresultat = Replace(Leresultat, "CC1/", "")
                            vfct1110.Ct2100.CellText(Idem, 13) = Leresultat
                            ' With more than four acts a blank code cannot be forced: the user
                            ' must enter one.
                            If NbPrest > 4 And temp = "" Then
                                MsgBox("Association de plus de 4 actes > le code association est obligatoire pour chaque prestation !" & vbCrLf & "Erreur sur la Règle RC16", 16, "Corriger la saisie !")
                                TerminerCc1 = False
                                Ecran_associations.Show(1)
                                GoTo TerminerCc1Recommencer
                            ElseIf temp = "" And NbCodeANPS <> NbPrest Then
                                Leresultat = "Absence du code association pour la prestation <" & vfct1110.Ct2100.CellText(Idem, 1) & "> !"
                                Temp2 = "Erreur sur la règle CC1 !"
                                If Not Forcer_Regle(Leresultat, Temp2) Then
                                    TerminerCc1 = False
                                    Ecran_associations.Show(1)
                                    GoTo TerminerCc1Recommencer
                                Else
                                    If InStr(vfct1110.Ct2100.CellText(Idem, 13), "CC1/") = 0 Then vfct1110.Ct2100.CellText(Idem, 13) = vfct1110.Ct2100.CellText(Idem, 13) & "CC1/"
                                End If
                            ElseIf temp <> "" Then
                                ' A non-blank code is checked against the code list. A forced
                                ' invalid code tags the row with "CC1/" and leaves the result at
                                ' -1.
                                Ecran_associations.CbAssociation.ListIndex = -1
                                If Ecran_associations.CbAssociation.ListIndex = -1 Then
                                    Leresultat = "Le code association <" & temp & "> pour la prestation <" & vfct1110.Ct2100.CellText(Idem, 1) & "> est invalide !"
                                    Temp2 = "Erreur sur la règle CC1 !"
                                    If Not Forcer_Regle(Leresultat, Temp2) Then
                                        TerminerCc1 = False
                                        Ecran_associations.Show(1)
                                        GoTo TerminerCc1Recommencer
                                    Else
                                        If InStr(vfct1110.Ct2100.CellText(Idem, 13), "CC1/") = 0 Then vfct1110.Ct2100.CellText(Idem, 13) = vfct1110.Ct2100.CellText(Idem, 13) & "CC1/"
                                    End If
                                    ReglePrevu = -1
                                End If
                            End If
                        Next
                    End If
                Else
                    ' If the dialog closed without TerminerCc1 set, the check fails with 0.
                    ReglePrevu = 0
                End If
            End If
            ' The result is -1, 0 or 16 according to the path taken above.
            CC1 = ReglePrevu
        End If
    End Function

End Module
