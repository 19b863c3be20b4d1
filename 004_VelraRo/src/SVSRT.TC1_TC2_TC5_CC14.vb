' Builds requests for an external rule engine and turns its answers into short strings or into
' updated invoice lines. Each function reserves the shared LaSession140, adds numbered groups with
' their fields in a fixed order, applies a named rule or data lookup, reads result fields back by
' group, occurrence and field number, then releases the session, so no other call may use that
' session in between. TC1, TC2 and one branch of TC5 join the values they read with hyphens and
' keep "-" when the rule returns nonzero. TC5 can instead walk every returned group and write
' rates, exemption codes and amounts back into G1610.
Partial Module SVSRT
    ''' <summary>
    ''' Fixed-length record whose VBFixedString and ByValArray sizes match field by field, so it
    ''' marshals as 151 characters in declaration order: 4+12+1+13, nine one-character flags, 50+50,
    ''' then 12.
    ''' </summary>
    Structure T3420
        <VBFixedString(4), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4)> Public NumP() As Char
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public DateExec() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public LieuExec() As Char
        <VBFixedString(13), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=13)> Public CodeActe() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public Activite() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public Phase() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public M1() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public M2() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public M3() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public M4() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public Association() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public RembExcep() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public SupplCharge() As Char
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Public CC13() As Char
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Public Force() As Char
        <VBFixedString(12), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> Public BRembInit() As Char
    End Structure

    ''' <summary>
    ''' Record that marshals as a Short followed by 2, 1 and 1 fixed characters; IsForce is public
    ''' because Dim inside a Structure declares a public field.
    ''' </summary>
    Structure TForcagerFacture
        Dim IsForce As Short
        <VBFixedString(2), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=2)> Public iAMO() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public iAMC() As Char
        <VBFixedString(1), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> Public PieceAMC() As Char
    End Structure

    ''' <summary>
    ''' Sends occurrence 1 of group 3430 with the date-time, the act and the prevention flag,
    ''' applies rule C-ExoPrevention, and returns fields 2 and 3 of group 3431 joined by a hyphen,
    ''' such as "x-y".
    ''' </summary>
    Public Function TC1(ByRef Acte As String, ByRef AAAAMMJJMMSS As String, ByRef TopPrevention As String)
        Dim RES As Object
        Dim Libelle As String
        Dim Cret As Integer

        ' Default kept when the rule returns nonzero, so callers get "-" rather than an empty
        ' string.
        RES = "-"

        Cret = SGD_ReserverSession(500, LaSession140)

        Cret = SGD_AjouterGroupe(LaSession140, 3430)

        ' "1" is the occurrence number that later reads address as occurrence 1 of group 3431.
        Cret = SGD_AjouterChamp(LaSession140, "1")
        Cret = SGD_AjouterChamp(LaSession140, AAAAMMJJMMSS)
        Cret = SGD_AjouterChamp(LaSession140, Acte)
        Cret = SGD_AjouterChamp(LaSession140, TopPrevention)

        ' Rule names and other strings for the engine are passed with a trailing null character.
        Cret = SRT_AppliquerRegle_S("C-ExoPrevention" & vbNullChar, LaSession140)
        If Cret = 0 Then
            ' Each read uses a fresh 20-space buffer, and the text is then passed through
            ' Globales.ParseCString and trimmed; values longer than 20 characters do not fit.
            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3431, 1, 2, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = Libelle
            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3431, 1, 3, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = RES & "-" & Libelle
        End If
        ' The session is released on both the success and the failure path before the result is
        ' returned.
        Cret = SGD_LibererSession(LaSession140)


        TC1 = Trim(RES)
    End Function

    ''' <summary>
    ''' Like TC1, but it also sends a 3400 header and a 3421 group built from CaisseExec, applies
    ''' C-ExoActe, and appends field 2 of group 3441, giving three parts such as "a-b-c".
    ''' </summary>
    Public Function TC2(ByRef Acte As String, ByRef AAAAMMJJMMSS As String, ByRef Activite As String, ByRef CaisseExec As String, ByRef ContexteExonerant As String)
        Dim RES As String
        Dim CpfSav As String
        Dim Libelle As String
        Dim Cret As Integer
        RES = "-"

        ' The result is split by GetSep into items 1, 2 and 3, which become the last three fields
        ' of group 3421.
        CpfSav = BC99(-1, CaisseExec)

        Cret = SGD_ReserverSession(500, LaSession140)

        ' Group 3400 carries the trimmed CPSACTIVE.CODECONV and the executing fund, the same
        ' header TC5 sends.
        Cret = SGD_AjouterGroupe(LaSession140, 3400)
        Cret = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.CODECONV))
        Cret = SGD_AjouterChamp(LaSession140, CaisseExec)
        Cret = SGD_AjouterGroupe(LaSession140, 3440)
        Cret = SGD_AjouterChamp(LaSession140, "1")
        Cret = SGD_AjouterChamp(LaSession140, AAAAMMJJMMSS)
        Cret = SGD_AjouterChamp(LaSession140, Acte)
        Cret = SGD_AjouterChamp(LaSession140, ContexteExonerant)
        Cret = SGD_AjouterGroupe(LaSession140, 3421)
        Cret = SGD_AjouterChamp(LaSession140, "1")
        Cret = SGD_AjouterChamp(LaSession140, GetSep(CpfSav, 1))
        Cret = SGD_AjouterChamp(LaSession140, GetSep(CpfSav, 2))
        Cret = SGD_AjouterChamp(LaSession140, GetSep(CpfSav, 3))
        Cret = SRT_AppliquerRegle_S("C-ExoActe" & vbNullChar, LaSession140)
        If Cret = 0 Then
            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3431, 1, 2, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = Libelle
            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3431, 1, 3, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = RES & "-" & Libelle

            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3441, 1, 2, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = RES & "-" & Libelle


        End If
        Cret = SGD_LibererSession(LaSession140)


        TC2 = RES
    End Function

    ''' <summary>
    ''' Sends one set of groups per row of the grid, with occurrence numbers starting at 1, then
    ''' applies C-Exofacture. If field 1 of group 3461 reads "2", it returns one line per returned
    ''' group and updates G1610. Otherwise it returns that field followed by three hyphen-joined
    ''' values.
    ''' </summary>
    Public Function TC5(ByRef CaisseExec As String) As String
        Dim RES As String
        Dim Libelle As String
        Dim Lib2 As Object
        Dim PrixM As String

        Dim iL As Short, Quote As Short, i As Short, J As Short, K As Short
        Dim iRang As Short, NumPrest As Short, m As Short, Pos As Short
        Dim iC1031 As Short

        Dim Chainei As String

        Dim AV As Object
        Dim Cret As Integer
        Dim CretLecture As Integer

        RES = "-"

        Cret = SGD_ReserverSession(500, LaSession140)

        Cret = SGD_AjouterGroupe(LaSession140, 3400)
        Cret = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.CODECONV))
        Cret = SGD_AjouterChamp(LaSession140, CaisseExec)

        ' Grid row iL pairs with G1610(iL + 1), because the grid rows start at 0 and G1610 is read
        ' from index 1.
        With AV
            For iL = 0 To .Ct2100.ListCount - 1
                ' Takes the row date from column 1 of CtPrestation as yyyyMMdd and appends "0000",
                ' giving the same twelve-character form as the AAAAMMJJMMSS arguments.
                PrixM = Format(CDate(.CtPrestation.CellText(iL, 1)), "yyyyMMdd") & "0000"

                ' A row with a number in column 1 of Ct2100 is sent as groups 3450, 3421, 3431 and
                ' 3441, plus any 3530 groups. A row without one is sent only as 3460 and 3431,
                ' keyed by its CODEPRESTATION.
                If Trim(.Ct2100.CellText(iL, 1)) <> "" Then
                    Cret = SGD_AjouterGroupe(LaSession140, 3450)

                    ' Format(iL + 1, "0") gives occurrence "1" for row 0, and every group of one
                    ' row shares that number.
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, PrixM)
                    'Numero de prestation de la CPx
                    Cret = SGD_AjouterChamp(LaSession140, Trim(.Ct2100.CellText(iL, 1)))
                    Cret = SGD_AjouterGroupe(LaSession140, 3421)
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).BASREMBOURSEMENT))
                    ' The middle field is the lower of the base and the unit price. A price of 30
                    ' with a base of 25 sends 25, and a price of 20 sends 20.
                    If Val(Trim(G1610(iL + 1).PRIXUNITAIRE)) > Val(Trim(G1610(iL + 1).BASREMBOURSEMENT)) Then
                        Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).BASREMBOURSEMENT))
                    Else
                        Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).PRIXUNITAIRE))
                    End If
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).BASREMBOURSEMENT))

                    Cret = SGD_AjouterGroupe(LaSession140, 3431)
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).TAUXPRESTATION))
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).CODEEXO))

                    Cret = SGD_AjouterGroupe(LaSession140, 3441)
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, "N")

                    ' Column 13 holds slash-separated values, each sent as its own 3530 group.
                    ' "12/34" yields "12" and then "34". RES is only scratch space here.
                    If .Ct2100.CellText(iL, 13) <> "" Then
                        RES = .Ct2100.CellText(iL, 13)

                        Do While RES <> ""
                            Pos = InStr(RES, "/")
                            If Pos = 0 Then
                                Lib2 = RES
                                RES = ""
                            Else
                                Lib2 = Left(RES, Pos - 1)
                                RES = Mid(RES, Pos + 1)
                            End If

                            iC1031 = iC1031 + 1
                            Cret = SGD_AjouterGroupe(LaSession140, 3530)
                            Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                            Cret = SGD_AjouterChamp(LaSession140, CStr(Lib2))
                        Loop
                    End If
                Else
                    Cret = SGD_AjouterGroupe(LaSession140, 3460)
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, PrixM)
                    'Codeprestation de la CPx 1610
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).CODEPRESTATION))

                    Cret = SGD_AjouterGroupe(LaSession140, 3431)
                    Cret = SGD_AjouterChamp(LaSession140, Format(iL + 1, "0"))
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).TAUXPRESTATION))
                    Cret = SGD_AjouterChamp(LaSession140, Trim(G1610(iL + 1).CODEEXO))
                End If
            Next iL
        End With
        ' Resets the scratch used by the split so that a nonzero rule result returns "-".
        RES = "-"

        Cret = SRT_AppliquerRegle_S("C-Exofacture" & vbNullChar, LaSession140)
        If Cret = 0 Then
            Libelle = Space(20)
            Cret = SGD_LireChamp(LaSession140, 3461, 1, 1, Libelle, 20)
            Libelle = Trim(Globales.ParseCString(Libelle))
            RES = Libelle

            ' Field value "2" selects the detailed walk over returned groups, and any other value
            ' selects the short hyphenated summary.
            If RES = "2" Then
                i = 0
                J = 0
                CretLecture = 0
                K = 0
                ' Output here is one line per group, lines joined by vbNewLine, each starting with
                ' the group number and ";".
                RES = ""

                Do While CretLecture = 0
                    ' Reading stops at the first nonzero return. K and Quote, as left by the call,
                    ' identify the group and occurrence now being read.
                    CretLecture = SGD_LireGroupeSuivant(LaSession140, i, J, K, Quote)
                    If CretLecture <> 0 Then Exit Do

                    If RES <> "" Then
                        RES = RES & vbNewLine & Format(K, "0") & ";"
                    Else
                        RES = Format(K, "0") & ";"
                    End If

                    Cret = 0
                    ' This loop runs at most once, because both the Case Else and the final Exit
                    ' Do leave it. It only gives the Select a way to break out.
                    Do While Cret = 0
                        Select Case K
                            Case 3431
                                Chainei = ""

                                ' Reads fields 1 to 3 into 100-character null-filled buffers. Each
                                ' value is appended to the line after ";", so values "2", "80",
                                ' "0" give "3431;;2;80;0". Chainei collects them as "2;80;0;" for
                                ' GetSep.
                                For iL = 1 To 3
                                    Libelle = New String(Chr(0), 100)
                                    Cret = SGD_LireChamp(LaSession140, K, Quote, iL, Libelle, 100)
                                    Libelle = Globales.ParseCString(Libelle)
                                    RES = RES & ";" & Libelle
                                    Chainei = Chainei & Libelle & ";"

                                    Select Case iL
                                        ' Field 1 is a service number. iRang becomes the first
                                        ' G1610 index whose own number, or that of one of its four
                                        ' sub-records, has the same numeric value. It stays 0 when
                                        ' none does.
                                        Case 1
                                            iRang = 0
                                            NumPrest = Val(Libelle)

                                            For m = 1 To Nb1610
                                                If Val(Trim(G1610(m).NumPrestation)) = NumPrest Then
                                                    iRang = m
                                                    Exit For
                                                End If
                                                If Val(Trim(G1610(m).G1620.NumPrestation)) = NumPrest Then
                                                    iRang = m
                                                    Exit For
                                                End If
                                                If Val(Trim(G1610(m).G1630IK.NumPrestation)) = NumPrest Then
                                                    iRang = m
                                                    Exit For
                                                End If
                                                If Val(Trim(G1610(m).G1630IKM.NumPrestation)) = NumPrest Then
                                                    iRang = m
                                                    Exit For
                                                End If
                                                If Val(Trim(G1610(m).G1630IKS.NumPrestation)) = NumPrest Then
                                                    iRang = m
                                                    Exit For
                                                End If
                                            Next
                                        ' Once field 3 is read, Chainei holds all three values, so
                                        ' the rate and the exemption code can be applied together.
                                        Case 3
                                            If iRang > 0 Then
                                                With G1610(iRang)
                                                    ' Leaves the line untouched when its exemption code
                                                    ' is "0" and its grid row is painted red. The row
                                                    ' index is iRang - 1 for the same 0-based versus
                                                    ' 1-based reason as above.
                                                    If Not (Trim(.CODEEXO) = "0" And AV.CtPrestation.ListBackColor(iRang - 1) = ColorTranslator.ToOle(Color.Red)) Then
                                                        .TAUXPRESTATION = GetSep(Chainei, 2)
                                                        .CODEEXO = GetSep(Chainei, 3)
                                                        ' Recomputes the share as rate times base over 100,
                                                        ' rounded by Format "0". A rate of 80 on a base of
                                                        ' 25 gives "20".
                                                        .PART_AMO = Format((Val(.TAUXPRESTATION) * Val(.BASREMBOURSEMENT)) / 100, "0")
                                                    End If
                                                End With
                                            End If
                                    End Select
                                Next iL

                            Case Else
                                Exit Do
                        End Select

                        Exit Do
                    Loop

                    ' Feeds the position just read back into the next SGD_LireGroupeSuivant call.
                    i = K
                    J = Quote
                Loop
            Else
                ' Starts from the 3461 value already in RES, so the result reads like "1-x-y-z".
                Libelle = Space(20)
                Cret = SGD_LireChamp(LaSession140, 3431, 1, 2, Libelle, 20)
                Libelle = Trim(Globales.ParseCString(Libelle))
                RES = RES & "-" & Libelle
                Libelle = Space(20)
                Cret = SGD_LireChamp(LaSession140, 3431, 1, 3, Libelle, 20)
                Libelle = Trim(Globales.ParseCString(Libelle))
                RES = RES & "-" & Libelle


                Libelle = Space(20)
                Cret = SGD_LireChamp(LaSession140, 3441, 1, 2, Libelle, 20)
                Libelle = Trim(Globales.ParseCString(Libelle))
                RES = RES & "-" & Libelle


            End If
        End If
        Cret = SGD_LibererSession(LaSession140)

        TC5 = RES
    End Function

    ''' <summary>
    ''' Adds group 3100 with the key, looks it up through CCAM-39 for the given date, and returns
    ''' field 1 of group 3117, trimmed. Activite and Phase are not read.
    ''' </summary>
    Public Function CC14(ByRef PClé As String, ByRef AAAAMMJJ As String, ByRef Activite As String, ByRef Phase As String) As String
        Dim Libelle1 As String
        Dim Cret As Integer

        Cret = SGD_ReserverSession(500, LaSession140)

        Cret = SGD_AjouterGroupe(LaSession140, 3100)
        Cret = SGD_AjouterChamp(LaSession140, PClé)

        ' Both the lookup name and the date are passed null-terminated.
        Cret = SRT_ConsulterDonnee_S("CCAM-39" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        ' Uses a 30-character buffer, wider than the 20 used elsewhere in this module.
        Libelle1 = Space(30)
        Cret = SGD_LireChamp(LaSession140, 3117, 1, 1, Libelle1, 30)
        Libelle1 = Trim(Globales.ParseCString(Libelle1))

        ' The result is assigned before the session is released, so releasing the session does not
        ' affect the value returned.
        CC14 = Libelle1

        Cret = SGD_LibererSession(LaSession140)


    End Function

End Module
