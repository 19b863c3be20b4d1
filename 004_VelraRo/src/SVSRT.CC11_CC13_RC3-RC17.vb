' Wraps calls to a reference-data and rule engine that checks medical act codes, modifiers and act
' associations against a given date. The functions work the same way: they reserve the shared
' session handle LaSession140, push input groups and fields into it, and run a consult, control or
' apply call with a table or rule name and the date. They then read result fields into a
' space-padded buffer and turn the trimmed text into a number, a string, combo box entries or a
' Short flag. All functions share LaSession140, so no two calls may run over each other. Flags use
' Visual Basic booleans stored in Short: True is -1 and False is 0.
Imports VelraRo.SVJob
Imports VelraRo.SVZone
Imports VelraRo.Globales

Partial Module SVSRT

    ''' <summary>
    ''' Looks up Acte in table CCAM-22 at AAAAMMJJ and returns the number held in occurrence 1,
    ''' field 1 of result group 3118.
    ''' </summary>
    Public Function CC11(ByRef Acte As String, ByRef AAAAMMJJ As String) As Short
        Dim retour As Integer

        Dim ValCode As String
        Dim ValCC11 As Short
        retour = SGD_ReserverSession(20, LaSession140)
        ' Recherche de la cotation 
        retour = SGD_AjouterGroupe(LaSession140, 3100)
        retour = SGD_AjouterChamp(LaSession140, Acte)
        'Test de la cotation
        retour = SRT_ConsulterDonnee_S("CCAM-22" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        ' The buffer is filled with 30 spaces to match the length passed to SGD_LireChamp, so the
        ' read has room to write into it.
        ValCode = Space(30)
        retour = SGD_LireChamp(LaSession140, 3118, 1, 1, ValCode, 30)
        ValCode = Trim(ParseCString(ValCode))
        ' Val reads only the leading numeric part, so "12x" gives 12 and text with no digits gives
        ' 0. A value outside the Short range raises an OverflowException on assignment.
        ValCC11 = Val(ValCode)
        retour = SGD_LibererSession(LaSession140)

        Return ValCC11

    End Function

    ''' <summary>
    ''' Returns, joined into one string, the value that table TB15-1 gives for each modifier that is
    ''' accepted. TB15-2 sets how many of M1 to M4 are examined.
    ''' </summary>
    Public Function CC13_Calcul(ByRef M1 As String, ByRef M2 As String, ByRef M3 As String,
                                ByRef M4 As String, ByRef AAAAMMJJ As String) As String
        Dim Retour As Integer

        Dim N As Short 'Nombre de modificateurs validés permis
        Dim ValCode As String
        Dim Modif As String 'Modificateur testé
        Dim ReponseC13 As String 'Modificateur validé
        Dim ii As Short

        Retour = SGD_ReserverSession(20, LaSession140)
        Retour = SRT_ConsulterDonnee_S("TB15-2" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        ValCode = Space(30)
        Retour = SGD_LireChamp(LaSession140, 3111, 1, 1, ValCode, 30)
        ValCode = Trim(ParseCString(ValCode))
        ' N is the count of modifier positions to check. If N is 0 or negative the loop does not
        ' run and an empty string is returned.
        N = Val(ValCode)

        ReponseC13 = ""
        ' Blank positions still use up part of N. For example, with N = 2, M1 blank and M2 = "A",
        ' only "A" is queried and M3 is never looked at.
        For ii = 1 To N
            Select Case ii
                Case 1
                    Modif = Trim(M1)
                Case 2
                    Modif = Trim(M2)
                Case 3
                    Modif = Trim(M3)
                Case 4
                    Modif = Trim(M4)
            End Select
            'Test de validité du modificateur
            If Modif <> "" Then
                ' The session is released and reserved again before each query, so TB15-1 sees
                ' only this modifier's group. The first pass frees the session that was reserved
                ' for the TB15-2 read.
                Retour = SGD_LibererSession(LaSession140)
                Retour = SGD_ReserverSession(500, LaSession140)
                Retour = SGD_AjouterGroupe(LaSession140, 3121)
                Retour = SGD_AjouterChamp(LaSession140, Modif)
                Retour = SRT_ConsulterDonnee_S("TB15-1" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

                ValCode = Space(30)
                Retour = SGD_LireChamp(LaSession140, 3110, 1, 1, ValCode, 30)
                ValCode = Trim(ParseCString(ValCode))
                ' Values are appended with no separator. For example, results "K" then "7" give
                ' "K7".
                ReponseC13 = ReponseC13 & ValCode
            End If
        Next

        Return ReponseC13
    End Function

    ''' <summary>
    ''' Returns True (-1) when Modificateur matches one of the field-1 values that CCAM-6 lists for
    ''' Acte and the activity. It returns 0 if the query fails or no value matches.
    ''' </summary>
    Public Function RC3(ByRef Acte As String, ByRef Activite As String, ByRef AAAAMMJJ As String, ByRef Modificateur As String) As Short
        Dim retour As Integer

        Dim ValeursCompartiment As String
        Dim CC111 As Object
        Dim CC112 As Integer
        Dim RC301 As Short

        retour = SGD_ReserverSession(500, LaSession140)

        retour = SGD_AjouterGroupe(LaSession140, 3101)
        retour = SGD_AjouterChamp(LaSession140, Acte)
        ' Only the first character of Activite is sent. RC3_Liste sends the whole string.
        retour = SGD_AjouterChamp(LaSession140, Microsoft.VisualBasic.Left(Activite, 1))

        retour = SRT_ConsulterDonnee_S("CCAM-6" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        If retour = 0 Then
            ' Existence du modificateur présent sur la FSE
            ValeursCompartiment = Space(30)
            CC112 = SGD_LireChamp(LaSession140, 3118, 1, 1, ValeursCompartiment, 30)
            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

            ' The Boolean comparison is stored in a Short, giving -1 on a match and 0 otherwise.
            RC301 = (Modificateur = ValeursCompartiment)
            If RC301 = False Then
                ' Recherche du modificateur dans la table CCAM-6
                CC111 = 0
                ' Scans occurrences 2, 3 and onward. It stops at the first read with a nonzero
                ' status or at the first match. If the read of occurrence 1 failed, the loop is
                ' skipped.
                While CC112 = 0
                    CC111 = CC111 + 1
                    ValeursCompartiment = Space(30)
                    CC112 = SGD_LireChamp(LaSession140, 3118, 1 + CC111, 1, ValeursCompartiment, 30)
                    ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

                    If CC112 <> 0 Then Exit While
                    RC301 = (Modificateur = ValeursCompartiment)
                    If RC301 = True Then Exit While

                End While
            End If
        End If

        'Fin de la procédure ********
        RC3 = RC301

        retour = SGD_LibererSession(LaSession140)
        Return RC3
    End Function

    ''' <summary>
    ''' Fills Acontrol with one "field1 - field2" entry for each occurrence that CCAM-6 returns for
    ''' Acte and Activite. The list is cleared first, so it holds only this lookup's results.
    ''' </summary>
    Public Sub RC3_Liste(ByRef Acte As String, ByRef Activite As String, ByRef AAAAMMJJ As String, ByRef Acontrol As System.Windows.Forms.ComboBox)
        Dim retour As Integer

        Dim ValeursCompartiment As String
        Dim RC3 As String = ""
        Dim CC111 As Object
        Dim CC112 As Integer

        Acontrol.Items.Clear()

        retour = SGD_ReserverSession(500, LaSession140)

        retour = SGD_AjouterGroupe(LaSession140, 3101)
        retour = SGD_AjouterChamp(LaSession140, Acte)
        retour = SGD_AjouterChamp(LaSession140, Activite)

        retour = SRT_ConsulterDonnee_S("CCAM-6" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        If retour = 0 Then
            ' Existence du modificateur présent sur la FSE
            ValeursCompartiment = Space(30)
            ' Occurrence 1 is added before the loop, whatever this read's status.
            CC112 = SGD_LireChamp(LaSession140, 3118, 1, 1, ValeursCompartiment, 30)
            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
            RC3 = ValeursCompartiment

            ValeursCompartiment = Space(30)
            CC112 = SGD_LireChamp(LaSession140, 3118, 1, 2, ValeursCompartiment, 30)
            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
            RC3 = RC3 & " - " & ValeursCompartiment
            Acontrol.Items.Add(RC3)
            ' Lecture des modificateurs existants dans la table
            CC111 = 0
            ' With three result occurrences, the combo box ends with three entries.
            While CC112 = 0
                CC111 = CC111 + 1
                ValeursCompartiment = Space(30)
                CC112 = SGD_LireChamp(LaSession140, 3118, 1 + CC111, 1, ValeursCompartiment, 30)
                ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
                If CC112 <> 0 Then Exit While

                RC3 = ValeursCompartiment
                ValeursCompartiment = Space(30)
                ' CC112 now holds the status of the field-2 read. If that read fails, the entry is
                ' still added and then the loop ends.
                CC112 = SGD_LireChamp(LaSession140, 3118, 1 + CC111, 2, ValeursCompartiment, 30)
                ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

                RC3 = RC3 & " - " & ValeursCompartiment
                Acontrol.Items.Add(RC3)
            End While
        End If

        retour = SGD_LibererSession(LaSession140)
    End Sub

    ''' <summary>
    ''' Asks rule C-Age-1 whether modifier CodeModif is allowed for the given birth date-time at
    ''' AAAAMMJJ. The rule's answer comes back as a single byte.
    ''' </summary>
    Public Function RC4(ByRef CodeModif As String, ByRef AAAAMMJJ As String, ByRef DateNaissAAAAMMJJhhmm As String) As Short
        Dim retour As Integer

        Dim C_Age_1 As Byte

        retour = SGD_ReserverSession(500, LaSession140)

        retour = SGD_AjouterGroupe(LaSession140, 3210)
        retour = SGD_AjouterChamp(LaSession140, DateNaissAAAAMMJJhhmm)
        retour = SGD_AjouterChamp(LaSession140, CodeModif)

        retour = SRT_ControlerDonnees_S("C-Age-1" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140, C_Age_1)

        If retour = 0 Then
            ' "O" gives True (-1) and "N" gives False. Any other character, or a failed control
            ' call, leaves RC4 at its default of 0.
            Select Case Chr(C_Age_1)
                Case "O"
                    RC4 = True
                Case "N"
                    RC4 = False
            End Select
        End If

        retour = SGD_LibererSession(LaSession140)
        Return RC4
    End Function

    ''' <summary>
    ''' Uses the CCAM-41 code for Acte to decide whether the travel code CodeIDeplace is allowed. Up
    ''' to 5 characters are read.
    ''' </summary>
    Public Function RC6(ByRef Acte As String, ByRef CodeIDeplace As String, ByRef AAAAMMJJ As String) As Short
        Dim retour As Integer

        Dim ValeursCompartiment As String

        retour = SGD_ReserverSession(500, LaSession140)

        retour = SGD_AjouterGroupe(LaSession140, 3100)
        retour = SGD_AjouterChamp(LaSession140, Acte)

        retour = SRT_ConsulterDonnee_S("CCAM-41" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)

        ValeursCompartiment = Space(5)
        retour = SGD_LireChamp(LaSession140, 3118, 1, 1, ValeursCompartiment, 5)
        ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

        ' "A" always allows and "N" never allows. "B" allows only the exact code "ID", and "C"
        ' allows any code that starts with "IK", such as "IKM". Any other value returns 0.
        Select Case ValeursCompartiment
            Case "N"
                RC6 = False
            Case "A"
                RC6 = True
            Case "B"
                RC6 = (CodeIDeplace = "ID")
            Case "C"
                RC6 = (Microsoft.VisualBasic.Left(CodeIDeplace, 2) = "IK")
        End Select

        retour = SGD_LibererSession(LaSession140)
        Return RC6
    End Function

    ''' <summary>
    ''' Asks table TB09-1 whether modifiers M1 and M2 may be used together. It returns True for "O"
    ''' and 0 for "N", for any other value, or when the query fails.
    ''' </summary>
    Public Function RC12(ByRef M1 As String,
                         ByRef M2 As String,
                         ByRef AAAAMMJJ As String
                         ) As Short
        Dim retour As Integer

        Dim ValeursCompartiment As String

        retour = SGD_ReserverSession(500, LaSession140)

        ' Each modifier goes into its own 3121 group, in the order M1 then M2.
        retour = SGD_AjouterGroupe(LaSession140, 3121)
        retour = SGD_AjouterChamp(LaSession140, M1)
        retour = SGD_AjouterGroupe(LaSession140, 3121)
        retour = SGD_AjouterChamp(LaSession140, M2)

        retour = SRT_ConsulterDonnee_S("TB09-1" & vbNullChar, AAAAMMJJ & vbNullChar, LaSession140)
        If retour = 0 Then
            ValeursCompartiment = Space(2)
            retour = SGD_LireChamp(LaSession140, 3116, 1, 1, ValeursCompartiment, 2)
            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

            Select Case ValeursCompartiment
                Case "O"
                    RC12 = True
                Case "N"
                    RC12 = False
            End Select
        End If

        retour = SGD_LibererSession(LaSession140)
        Return RC12
    End Function

    ''' <summary>
    ''' Sends all filled act rows and their modifiers to rule C-Compatibilite. It returns True (-1)
    ''' when the rule finds no incompatibility. Otherwise it shows the collected reasons in a
    ''' message box and returns 0.
    ''' </summary>
    Public Function RC15_RC17() As Short
        Dim retour As Integer

        Dim ValeursCompartiment As String, ValRC As Short, x As Short, Modif As String, Modif2 As String, Actes As Object, Erreur As String, Pas0 As Short, Compte As Short, NbModif As Short, Presta() As Object
        ValRC = True
        Compte = 0
        NbModif = 0

        ' With fewer than two rows there is nothing to pair, so the result is True and no session
        ' is reserved.
        If Actes.Ct2100.ListCount < 2 Then
            RC15_RC17 = True
        Else
            ' Presta is indexed by the 1-based row number that is also sent as the first field.
            ' Row x = 0 is stored in Presta(1) and sent as "1", which lets the rule's row number
            ' be turned back into an act code. Index 0 is never filled.
            ReDim Presta(Actes.Ct2100.ListCount)
            ' Remplissage (inutile pour le momnent de la table complète/Interface)
            retour = SGD_ReserverSession(1000, LaSession140)
            For x = 0 To Actes.Ct2100.ListCount - 1
                ' Only rows with text in column 1 are sent and counted in Compte.
                If Actes.Ct2100.CellText(x, 1) <> "" Then
                    Compte = Compte + 1
                    retour = SGD_AjouterGroupe(LaSession140, 3310)
                    retour = SGD_AjouterChamp(LaSession140, Format(x + 1, "0"))
                    Presta(x + 1) = Actes.Ct2100.CellText(x, 1)
                    ' The date becomes eight digits followed by "0000" for hour and minute, 12
                    ' characters in all.
                    retour = SGD_AjouterChamp(LaSession140, Format(CDate(Trim(Actes.CtPrestation.CellText(x, 1))), "yyyyMMdd") & "0000")
                    retour = SGD_AjouterChamp(LaSession140, Actes.Ct2100.CellText(x, 1))
                    retour = SGD_AjouterChamp(LaSession140, Actes.Ct2100.CellText(x, 3))
                    retour = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.NUMIDENT))
                    retour = SGD_AjouterChamp(LaSession140, Trim(CPSACTIVE.CLEIDENT))
                    If Actes.Ct2100.CellText(x, 13) <> "" Then
                        Modif2 = Actes.Ct2100.CellText(x, 13)
                        ' The modifier list is split on "/". For example, "A/B/C" sends "A", then
                        ' "B", then "C", each in its own 3530 group tagged with the row number. A
                        ' doubled "//" sends an empty modifier.
                        While Modif2 <> ""
                            Pas0 = InStr(Modif2, "/")
                            If Pas0 = 0 Then
                                Modif = Modif2
                                Modif2 = ""
                            Else
                                Modif = Microsoft.VisualBasic.Left(Modif2, Pas0 - 1)
                                Modif2 = Mid(Modif2, Pas0 + 1)
                            End If
                            NbModif = NbModif + 1
                            retour = SGD_AjouterGroupe(LaSession140, 3530)
                            retour = SGD_AjouterChamp(LaSession140, Format(x + 1, "0"))
                            retour = SGD_AjouterChamp(LaSession140, Modif)

                        End While
                    End If
                End If
            Next
            ' Blank rows may leave fewer than two real acts. The reserved session is then released
            ' and the result is True.
            If Compte < 2 Then
                retour = SGD_LibererSession(LaSession140)
                RC15_RC17 = True
            Else
                retour = SRT_AppliquerRegle_S("C-Compatibilite" & vbNullChar, LaSession140)
                If retour = 0 Then
                    x = 0
                    Erreur = "Résultat de la règle :"
                    ' Walks through the 3311 result occurrences until a read of field 2 returns a
                    ' nonzero status.
                    While retour = 0
                        x = x + 1
                        ValeursCompartiment = Space(30)
                        retour = SGD_LireChamp(LaSession140, 3311, x, 2, ValeursCompartiment, 30)
                        ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
                        If retour <> 0 Then Exit While
                        ' "N" marks an incompatibility. Field 3 selects the message template,
                        ' field 1 is the row number, field 5 fills [Y] and field 6 fills [P].
                        If ValeursCompartiment = "N" Then
                            ValRC = 0
                            ValeursCompartiment = Space(30)
                            retour = SGD_LireChamp(LaSession140, 3311, x, 3, ValeursCompartiment, 30)
                            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))

                            Select Case ValeursCompartiment
                                Case "1"
                                    Erreur = Erreur & vbCrLf & " - l'acte [X] est incompatible avec les autres actes."
                                Case "2"
                                    Erreur = Erreur & vbCrLf & " - l'acte [X] appartient à la même procédure [P] que l'acte [Y]; ces 2 actes peuvent être cependant associés en renseignant le code <association non prévue>."
                                Case "3"
                                    Erreur = Erreur & vbCrLf & " - l'acte [X] appartient à la même procédure [P] que l'acte [Y]; ces 2 actes ne peuvent être associés."
                                Case "4"
                                    Erreur = Erreur & vbCrLf & " - l'acte [X] est incompatible médicalement avec l'acte [Y]; ces 2 actes ne peuvent être associés."
                            End Select
                            ValeursCompartiment = Space(30)
                            retour = SGD_LireChamp(LaSession140, 3311, x, 1, ValeursCompartiment, 30)
                            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
                            ' Replace runs over the whole message. Earlier lines were already
                            ' filled in, so only the newly added template still has placeholders.
                            ' An empty or unknown row number maps to Presta(0), which is empty.
                            Erreur = Replace(Erreur, "[X]", "<" & Presta(Val(ValeursCompartiment)) & ">")

                            ValeursCompartiment = Space(30)
                            retour = SGD_LireChamp(LaSession140, 3311, x, 5, ValeursCompartiment, 30)
                            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
                            Erreur = Replace(Erreur, "[Y]", "<" & ValeursCompartiment & ">")

                            ValeursCompartiment = Space(30)
                            retour = SGD_LireChamp(LaSession140, 3311, x, 6, ValeursCompartiment, 30)
                            ValeursCompartiment = Trim(ParseCString(ValeursCompartiment))
                            Erreur = Replace(Erreur, "[P]", "<" & ValeursCompartiment & ">")
                            ' The status is reset so that a failed read of fields 3, 1, 5 or 6
                            ' does not end the scan.
                            retour = 0
                            ' With exactly two acts, one incompatibility is enough, so the scan
                            ' stops after the first one.
                            If Compte = 2 Then Exit While
                        End If
                    End While
                End If
                retour = SGD_LibererSession(LaSession140)

                ' Not on the Short flag: Not -1 is 0, so no message is shown, while Not 0 is -1,
                ' so the message box appears.
                If Not ValRC Then
                    MsgBox(Erreur & vbCrLf & "Règle RC15-RC17 non respectée !", vbCritical, "Compatibilité des associations d'actes")
                End If
                RC15_RC17 = ValRC
            End If
        End If
    End Function

End Module
