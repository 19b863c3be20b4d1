' Builds requests in a shared SGD session, runs one named SRT rule, lookup or check on them, and
' turns the returned fields into a price, a -1/0 flag, a code or list entries. Every routine keeps
' the same order: reserve LaSession140, add groups and fields, call one SRT operation, read fields
' back with SGD_LireChamp, then free the session. The handle is a module-level variable, so these
' routines must not overlap. Reads only make sense after the SRT call that fills them. Flags come
' back as -1 for true and 0 for false, which is what CShort gives for Booleans.
Imports System.Windows.Forms, System.ComponentModel, System.IO, System.Text, System.Collections
Imports System.Runtime.InteropServices.Marshal, System.Runtime.InteropServices

Partial Module SVSRT

    ''' <summary>
    ''' Prices the current act by sending every other filled grid row plus the current act to the
    ''' C-Base rule, then reading back the current act's amount. The function name first holds the
    ''' starting price: PxUnit, or BC1's result when PxUnit is empty. That price is sent as the
    ''' current act's amount. On success the rule's answer replaces it; when the rule fails the
    ''' result is "?".
    ''' </summary>
    Public Function BC99_Compute(ByRef CurIdx As Short, ByRef CaisseExec As String, ByRef PxUnit As String) As String
        Dim Force As String
        Dim i As Short
        Dim Valeur As String
        Dim CurNumP As Short
        Dim PX As String
        Dim ix As Short
        Dim MyCCAM As Object
        Dim br As Integer
        Dim TotalForce As Short

        Dim aCodeActe As String
        Dim aDateExec As String
        Dim aActivite As String

        TotalForce = 0
        CurNumP = 0

        ' -1 means the caller has already filled CurCCAM; any other index reloads CurCCAM from
        ' that grid row.
        If CurIdx <> -1 Then CurCCAM_Fill(CurIdx)
        If PxUnit <> "" Then
            BC99_Compute = PxUnit
        Else
            aCodeActe = Trim(RTrim(CurCCAM.CodeActe))
            aDateExec = Trim(RTrim(CurCCAM.DateExec))
            aActivite = Trim(RTrim(CurCCAM.Activite))
            BC99_Compute = BC1(aCodeActe, aDateExec, aActivite, CaisseExec)
        End If

        ' Group 3400 heads the request with CPSACTIVE.CODECONV and the executing fund, and must
        ' come before the per-act groups.
        br = SGD_ReserverSession(500, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3400)
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.CODECONV)))
        br = SGD_AjouterChamp(LaSession140, CaisseExec)

        With MyCCAM
            ' Rows with an empty column 1 are skipped and the current row is held back. Other acts
            ' are therefore numbered 1, 2, 3 in grid order, and the current act gets the next
            ' number.
            For ix = 0 To .Ct2100.ListCount - 1
                If .Ct2100.CellText(ix, 1) <> "" Then
                    If CurIdx <> ix Then
                        CurNumP = CurNumP + 1
                        TabCCAM_Fill(ix)
                        ' Column 5 is read as a decimal amount and sent in hundredths: "12.5"
                        ' gives "1250" and "0.05" gives "05".
                        Valeur = Format((Val(Trim(.CtPrestation.CellText(ix, 5))) * 100), "00")

                        br = SGD_AjouterGroupe(LaSession140, 3420)
                        br = SGD_AjouterChamp(LaSession140, Format(CurNumP, "0"))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.DateExec)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.LieuExec)))
                        ' The field after LieuExec carries NUMSTRUCT followed by CLESTRUCT only
                        ' when SupplCharge is neither "C" nor blank; in both other cases an empty
                        ' field is sent.
                        If Not TabCCAM.SupplCharge = "C" Then
                            If Trim(RTrim(TabCCAM.SupplCharge)) = "" Then
                                br = SGD_AjouterChamp(LaSession140, "")
                            Else
                                br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.NUMSTRUCT)) & Trim(RTrim(CPSACTIVE.CLESTRUCT)))
                            End If
                        Else
                            br = SGD_AjouterChamp(LaSession140, "")
                        End If
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.CodeActe)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.Activite)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.Phase)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.M1)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.M2)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.M3)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.M4)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.Association)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.RembExcep)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(TabCCAM.SupplCharge)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.NUMIDENT)))
                        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.CLEIDENT)))

                        br = SGD_AjouterGroupe(LaSession140, 3411)
                        br = SGD_AjouterChamp(LaSession140, Format(CurNumP, "0"))
                        br = SGD_AjouterChamp(LaSession140, Valeur)
                        Force = Trim(RTrim(TabCCAM.Force))
                        ' Force is split on "/" and each piece becomes its own 3530 group tied to
                        ' the act number. "A/B" sends A then B; a trailing slash adds no empty
                        ' piece, but a leading slash sends an empty first piece.
                        Do While Force <> ""
                            i = InStr(Force, "/")
                            If i = 0 Then
                                PX = Force
                                Force = ""
                            Else
                                PX = Left(Force, i - 1)
                                Force = Mid(Force, i + 1)
                            End If
                            TotalForce = TotalForce + 1
                            br = SGD_AjouterGroupe(LaSession140, 3530)
                            br = SGD_AjouterChamp(LaSession140, Format(CurNumP, "0"))
                            br = SGD_AjouterChamp(LaSession140, PX)
                        Loop
                    End If
                End If
            Next
        End With

        ' The current act takes the number after all other acts. The same number is used for its
        ' groups and for reading the result back.
        CurNumP = CurNumP + 1

        CurCCAM.NumP = Format$(Format$(CurNumP, "0"), "0").ToCharArray
        ' Valeur takes the starting price held in the function name, so the current act's 3411
        ' group carries PxUnit or BC1's price.
        Valeur = BC99_Compute

        br = SGD_AjouterGroupe(LaSession140, 3420)
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.NumP)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.DateExec)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.LieuExec)))
        If Not CurCCAM.SupplCharge = "C" Then
            If Trim(RTrim(CurCCAM.SupplCharge)) = "" Then
                br = SGD_AjouterChamp(LaSession140, "")
            Else
                br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.NUMSTRUCT)) & Trim(RTrim(CPSACTIVE.CLESTRUCT)))
            End If
        Else
            br = SGD_AjouterChamp(LaSession140, "")
        End If
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.CodeActe)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.Activite)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.Phase)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.M1)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.M2)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.M3)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.M4)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.Association)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.RembExcep)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.SupplCharge)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.NUMIDENT)))
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.CLEIDENT)))

        br = SGD_AjouterGroupe(LaSession140, 3411)
        br = SGD_AjouterChamp(LaSession140, Format(CurNumP, "0"))
        br = SGD_AjouterChamp(LaSession140, Valeur)
        Force = Trim(RTrim(CurCCAM.Force))
        Do While Force <> ""
            i = InStr(Force, "/")
            If i = 0 Then
                PX = Force
                Force = ""
            Else
                PX = Left(Force, i - 1)
                Force = Mid(Force, i + 1)
            End If
            TotalForce = TotalForce + 1
            br = SGD_AjouterGroupe(LaSession140, 3530)
            br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CurCCAM.NumP)))
            br = SGD_AjouterChamp(LaSession140, PX)
        Loop

        ' Applies the C-Base rule to everything added above; a return of zero means success.
        br = SRT_AppliquerRegle_S("C-Base" & vbNullChar, LaSession140)
        If br = 0 Then
            If br = 0 Then
                Valeur = Space$(20)
                ' Reads field 2 of the 3421 occurrence whose index equals the current act's number
                ' into a 20-character buffer, then passes it through ParseCString and trims it.
                br = SGD_LireChamp(LaSession140, 3421, CurNumP, 2, Valeur, 20)
                Valeur = Trim(ParseCString(Valeur))
                BC99_Compute = Valeur
            End If
        Else
            ' A nonzero return code is shown only when the TRACE key of the SESAM section in
            ' AppIni reads "OK"; either way the result becomes "?".
            If Lire_Ini("SESAM", "TRACE", "NON", AppIni) = "OK" Then
                MsgBox("Retour SRT_AppliquerRegle_S :" & Format(br, "0"), MsgBoxStyle.Information, "Trace API")
            End If
            BC99_Compute = "?"
        End If
        ' Freed on both paths so the shared handle can be reserved again by the next routine.
        br = SGD_LibererSession(LaSession140)
    End Function


    ''' <summary>
    ''' Returns -1 when Activité matches field 1 of any 3118 occurrence from the CCAM-2 lookup for
    ''' PClé at date AAAAMMJJ. Otherwise it returns 0, including when the lookup itself fails.
    ''' </summary>
    Public Function RC1(ByRef PClé As String, ByRef Activité As String, ByRef AAAAMMJJ As String) As Short
        Dim Source As String
        Dim i As Integer
        Dim j As Short
        Dim Res As Short
        Dim ShortRes As Short
        Dim br As Integer

        br = SGD_ReserverSession(200, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3100)
        br = SGD_AjouterChamp(LaSession140, PClé & vbNullChar)
        br = SRT_ConsulterDonnee_S("CCAM-2" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)
        If br = 0 Then
            i = 0
            Res = 0
            ' Occurrences are read from 1 upward until SGD_LireChamp returns nonzero or a match
            ' ends the loop early.
            Do While i = 0
                Source = Space$(80)
                i = SGD_LireChamp(LaSession140, 3118, CShort(1 + Res), 1, Source, 80)
                Source = Trim(ParseCString(Source))
                ' CShort(True) is -1, so a match exits with -1, while the last miss leaves 0.
                ShortRes = CShort(Activité = Source)
                If ShortRes Then Exit Do
                Res = Res + 1
            Loop
        End If
        RC1 = ShortRes
        br = SGD_LibererSession(LaSession140)
    End Function


    ''' <summary>
    ''' Fills Where with one "field 1 - field 2" entry per 3118 occurrence from the CCAM-2 lookup
    ''' for PClé. The box is cleared first, so it stays empty when the lookup fails.
    ''' </summary>
    Public Sub RC1_Liste(ByRef PClé As String, ByRef AAAAMMJJ As String, ByRef Where As System.Windows.Forms.ComboBox)
        Dim Libelle As Object
        Dim Champ As String
        Dim i As Integer
        Dim j As Short
        Dim br As Integer

        Where.Items.Clear()
        br = SGD_ReserverSession(200, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3100)
        br = SGD_AjouterChamp(LaSession140, PClé & vbNullChar)
        br = SRT_ConsulterDonnee_S("CCAM-2" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)
        If br = 0 Then
            i = 0
            j = 0
            ' The loop condition tests the second read's result. An entry is added only when field
            ' 2 was read, and the first failing read stops the loop; fields "1" and "X" give "1 -
            ' X".
            Do While i = 0
                Champ = Space$(80)
                i = SGD_LireChamp(LaSession140, 3118, CShort(1 + j), 1, Champ, 80)
                Champ = Trim(ParseCString(Champ))
                Libelle = CObj(Champ)
                Champ = Space$(80)
                i = SGD_LireChamp(LaSession140, 3118, CShort(1 + j), 2, Champ, 80)
                Champ = Trim(ParseCString(Champ))
                Libelle = Libelle & " - " & Champ
                If i = 0 Then Where.Items.Add((Libelle))
                j = j + 1
            Loop
        End If
        br = SGD_LibererSession(LaSession140)
    End Sub


    ''' <summary>
    ''' Same listing as RC1_Liste, but from the TB02-2 table, which takes no input group, and into a
    ''' ListBox. Field 2 gets a 255-character buffer.
    ''' </summary>
    Public Sub CC1_Liste(ByRef AAAAMMJJ As String, ByRef Where As System.Windows.Forms.ListBox)
        Dim Libelle As Object
        Dim Res As Short
        Dim Champ As String
        Dim i As Integer
        Dim j As Short
        Dim br As Integer

        Where.Items.Clear()
        br = SGD_ReserverSession(200, LaSession140)
        br = SRT_ConsulterDonnee_S("TB02-2" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)
        If br = 0 Then
            i = 0
            j = 0
            Do While i = 0
                Champ = Space$(80)
                i = SGD_LireChamp(LaSession140, 3118, CShort(1 + j), 1, Champ, 80)
                Champ = Trim(ParseCString(Champ))
                Libelle = CObj(Champ)
                Champ = Space$(255)
                i = SGD_LireChamp(LaSession140, 3118, CShort(1 + j), 2, Champ, 255)
                Champ = Trim(ParseCString(Champ))
                Libelle = Libelle & " - " & Champ
                If i = 0 Then Where.Items.Add((Libelle))
                j = j + 1
            Loop
        End If
        br = SGD_LibererSession(LaSession140)
    End Sub


    ''' <summary>
    ''' Checks PClé together with CPSACTIVE.CODESPEC through the C-Ccam control. Returns -1 for an
    ''' "O" answer; an "N" answer, any other answer or a failed call gives 0.
    ''' </summary>
    Public Function CC6(ByRef PClé As String, ByRef AAAAMMJJ As String) As Short
        Dim Res As Byte
        Dim Temp2 As String
        Dim ShortRes As Short = 0
        Dim Temp As String
        Dim br As Integer

        Temp = PClé
        ' Only the text before the first space is sent: "ABCD001 extra" becomes "ABCD001", and a
        ' key with no space is sent whole.
        If InStr(Temp, " ") Then
            Temp = Left(Temp, InStr(Temp, " ") - 1)
        End If
        br = SGD_ReserverSession(500, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3200)
        br = SGD_AjouterChamp(LaSession140, Trim(RTrim(CPSACTIVE.CODESPEC)))
        br = SGD_AjouterChamp(LaSession140, Temp)
        ' Res is an output byte holding a character code, which is read back through Chr.
        br = SRT_ControlerDonnees_S("C-Ccam" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140, Res)
        If br = 0 Then
            Select Case Chr(Res)
                Case "O"
                    ShortRes = -1

                Case "N"
                    ShortRes = 0

            End Select
        End If
        br = SGD_LibererSession(LaSession140)
        CC6 = ShortRes
    End Function


    ''' <summary>
    ''' Looks up field 1 of the first 3118 occurrence from CCAM-42 for the act and activity, reading
    ''' at most 5 characters.
    ''' </summary>
    Public Function CC7(ByRef Acte As String, ByRef Activité As String, ByRef AAAAMMJJ As String, ByRef WithSaisie As Short) As String
        Dim Result As String
        Dim Champ As String
        Dim br As Integer

        ' "?" is kept when the lookup fails and WithSaisie is 0.
        Result = "?"
        br = SGD_ReserverSession(500, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3101)
        br = SGD_AjouterChamp(LaSession140, Acte)
        br = SGD_AjouterChamp(LaSession140, Activité)
        br = SRT_ConsulterDonnee_S("CCAM-42" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)
        If br = 0 Then
            Champ = Space$(5)
            br = SGD_LireChamp(LaSession140, 3118, 1, 1, Champ, 5)
            Champ = Trim(ParseCString(Champ))
            Result = Champ
        Else
            ' Any nonzero WithSaisie prompts the user instead. The answer is upper-cased, and
            ' cancelling gives an empty string rather than "?".
            If WithSaisie Then
                Result = UCase(InputBox("Code regroupement pour l'acte : " & Acte, "Saisie du code regroupement", "", -1, -1))
            End If
        End If
        br = SGD_LibererSession(LaSession140)
        CC7 = Result
    End Function


    ''' <summary>
    ''' Returns -1 when the act's CCAM-1 flag in group 3116 is "O" and AAAAMMJJ falls within the
    ''' inclusive bounds read from CCAM-18 and CCAM-19; otherwise it returns 0.
    ''' </summary>
    Public Function CC8(ByRef Acte As String, ByRef AAAAMMJJ As String) As Short
        Dim Temp As String
        Dim ShortRes As Short = 0
        Dim NaissanceDeb As String
        Dim NaissanceFin As String
        Dim br As Integer

        br = SGD_ReserverSession(500, LaSession140)
        br = SGD_AjouterGroupe(LaSession140, 3100)
        br = SGD_AjouterChamp(LaSession140, Acte)
        ' The lookups use today's date in yyyyMMdd form, not AAAAMMJJ, which serves only as the
        ' value tested against the bounds.
        br = SRT_ConsulterDonnee_S("CCAM-1" & vbNullChar, Format(Now, "yyyyMMdd") & vbNullChar, LaSession140)

        Temp = Space$(20) : br = SGD_LireChamp(LaSession140, 3116, 1, 1, Temp, 20) : Temp = Trim(ParseCString(Temp))
        If Temp = "O" Then
            br = SRT_ConsulterDonnee_S("CCAM-18" & vbNullChar, Format(Now, "yyyyMMdd") & vbNullChar, LaSession140)
            Temp = Space$(20) : br = SGD_LireChamp(LaSession140, 3113, 1, 1, Temp, 20) : Temp = Trim(ParseCString(Temp))
            ' An empty lower bound becomes 19000101 and an empty upper bound 29990101, so a
            ' missing bound does not narrow the test; only the first 8 characters are kept.
            If Temp = "" Then Temp = "19000101"
            NaissanceDeb = Left(Temp, 8)
            br = SRT_ConsulterDonnee_S("CCAM-19" & vbNullChar, Format(Now, "yyyyMMdd") & vbNullChar, LaSession140)
            Temp = Space$(20) : br = SGD_LireChamp(LaSession140, 3113, 1, 1, Temp, 20) : Temp = Trim(ParseCString(Temp))
            If Temp = "" Then Temp = "29990101"
            NaissanceFin = Left(Temp, 8)
            ' Dates in yyyyMMdd form compare correctly as numbers. For example, 20100615 with
            ' bounds 20000101 and 29990101 gives True And True, so the result is -1.
            ShortRes = CShort((Not (Val(AAAAMMJJ) < Val(NaissanceDeb))) And (Not (Val(AAAAMMJJ) > Val(NaissanceFin))))
        Else
            ShortRes = 0
        End If
        br = SGD_LibererSession(LaSession140)
        CC8 = ShortRes
    End Function


End Module
