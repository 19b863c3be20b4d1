' Wraps a sequence of lookups and rule checks run through the GIEAPI session calls. Every routine
' reserves LaSession140, loads input fields into numbered groups with SGD_AjouterGroupe and
' SGD_AjouterChamp, and runs a named consult, control or rule call. Most of these calls also pass
' the date string. The routine then reads result cells with SGD_LireChamp into pre-sized buffers,
' cleans them with ParseCString and Trim, and releases the session. Because all routines share
' that one session handle, one routine must finish before another starts. Yes/no answers come back
' as Short values, -1 for true and 0 for false.
Partial Module SVSRT
    ''' <summary>
    ''' Clears the combo, then adds one "column1 - column2" entry per row of group 3118 from the
    ''' TB11-3 lookup for the given date. If the lookup fails, the combo stays empty.
    ''' </summary>
    Public Sub CC9(ByRef Acontrol As System.Windows.Forms.ComboBox, ByRef AAAAMMJJ As String)
        Dim Modi As String
        Dim j As Integer

        Acontrol.Items.Clear()

        Dim st As Integer
        Dim Cd As String
        Dim Cf As String
        Dim Cfe As String
        Dim Lg As Integer


        ' Reserves the shared session. The reservation is released at the end of the routine, so
        ' another routine that uses LaSession140 must not be called in between.
        st = GIEAPI.SGD_ReserverSession(20, LaSession140)

        ' The data name and the date are both passed as null-terminated strings. The other SRT
        ' calls in this module pass them the same way.
        Cd = "TB11-3" & vbNullChar
        Cfe = AAAAMMJJ & vbNullChar

        st = GIEAPI.SRT_ConsulterDonnee_S(Cd, Cfe, LaSession140)
        If st = 0 Then
            ' The buffer is pre-filled to 30 characters and its length goes in Lg, so the call has
            ' a sized buffer to write into. ParseCString and Trim then strip the padding.
            Cf = Space(30)
            Lg = Len(Cf)
            ' libell (30)
            st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1, 1, Cf, Lg)
            Cf = Trim(ParseCString(Cf))
            Modi = Cf
            ' The second column gets a larger buffer of 255 characters.
            Cf = Space(255)
            Lg = Len(Cf)
            ' libell (30)
            st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1, 2, Cf, Lg)
            Cf = Trim(ParseCString(Cf))
            Modi = Modi & " - " & Cf
            ' Row 1 is added as soon as the lookup succeeds, whether or not its two reads
            ' succeeded.
            Acontrol.Items.Add(Modi)
            ' j counts rows past the first, so the loop reads row 1+j: with j=1 it reads row 2,
            ' with j=2 row 3, and so on.
            j = 0
            While st = 0
                j = j + 1
                Cf = Space(30)
                Lg = Len(Cf)
                ' libell (30)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1 + j, 1, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                ' Leaving here, before Modi is built, means the first missing row adds nothing. If
                ' the column-2 read fails instead, the entry is still added, and the While test
                ' then ends the loop.
                If st <> 0 Then Exit While
                Modi = Cf
                Cf = Space(255)
                Lg = Len(Cf)
                ' libell (30)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1 + j, 2, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                Modi = Modi & " - " & Cf
                Acontrol.Items.Add(Modi)
            End While

        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
    End Sub

    ''' <summary>
    ''' Works like CC9 but reads the TB13-1 lookup, starts its loop at row 1, and adds a
    ''' modification date to each entry when one is present.
    ''' </summary>
    Public Sub CC12(ByRef Acontrol As System.Windows.Forms.ComboBox, ByRef AAAAMMJJ As String)
        Dim Modi As String
        Dim j As Integer

        Acontrol.Items.Clear()

        Dim st As Integer
        Dim Cd As String
        Dim Cf As String
        Dim Cfe As String
        Dim Lg As Integer


        st = GIEAPI.SGD_ReserverSession(20, LaSession140)

        Cd = "TB13-1" & vbNullChar
        Cfe = AAAAMMJJ & vbNullChar

        st = GIEAPI.SRT_ConsulterDonnee_S(Cd, Cfe, LaSession140)
        If st = 0 Then
            ' Here j itself is the row number: the first pass reads row 1.
            j = 0
            While st = 0
                j = j + 1
                ' These buffers are filled with null characters instead of spaces. They are
                ' cleaned the same way afterwards.
                Cf = New String(vbNullChar, 30)
                Lg = Len(Cf)
                '#	1	T	30	CPP13-1	Libellé
                st = GIEAPI.SGD_LireChamp(LaSession140, 3118, j, 1, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                If st <> 0 Then Exit While
                Modi = Cf
                ' presentation (30
                Cf = New String(vbNullChar, 30)
                Lg = Len(Cf)
                ' libell (30)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3118, j, 2, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                Modi = Modi & " - " & Cf
                Cf = New String(vbNullChar, 30)
                Lg = 80
                ' Reads column 1 of group 3130 for the same row. On success the value goes through
                ' DateSVToDateCal, giving an entry such as "label - text;(modifié le <date>)".
                st = GIEAPI.SGD_LireChamp(LaSession140, 3130, j, 1, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                If st = 0 Then
                    Modi = Modi & ";(modifié le " & DateSVToDateCal(Cf) & ")"
                End If
                ' Resetting st means only a failed column-1 read of group 3118 ends the loop. A
                ' missing date or a failed column-2 read still adds the entry and moves on to the
                ' next row.
                st = 0
                Acontrol.Items.Add(Modi)
            End While
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
    End Sub
    ''' <summary>
    ''' Checks whether m equals the column-1 value of any TB11-3 row for the date. It returns -1 if
    ''' a row matches and 0 if none does.
    ''' </summary>
    Public Function CC9_Verif(ByRef m As String, ByRef AAAAMMJJ As String) As Short
        Dim Modi As String
        Dim j As Integer
        Dim Reponse As Short

        Dim st As Integer
        Dim Cd As String
        Dim Cf As String
        Dim Cfe As String
        Dim Lg As Integer


        st = GIEAPI.SGD_ReserverSession(20, LaSession140)

        Cd = "TB11-3" & vbNullChar
        Cfe = AAAAMMJJ & vbNullChar

        st = GIEAPI.SRT_ConsulterDonnee_S(Cd, Cfe, LaSession140)
        If st = 0 Then
            Cf = Space(30)
            Lg = Len(Cf)
            ' libell (30)
            st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1, 1, Cf, Lg)
            Cf = Trim(ParseCString(Cf))
            Modi = Cf
            j = 0
            ' The loop runs while reads succeed and there is no match yet. For example, if m is in
            ' row 3, the pass with j=1 reads row 2 with no match, then j=2 reads row 3 and stops.
            While Not (st <> 0 Or Cf = m)
                j = j + 1
                Cf = Space(30)
                Lg = Len(Cf)
                ' libell (30)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1 + j, 1, Cf, Lg)
                Cf = Trim(ParseCString(Cf))
                If st <> 0 Then Exit While
                If Cf = m Then Exit While
            End While
        End If

        ' Cf holds the last value read, so the result is true only when the scan stopped on a
        ' match. CShort(True) gives -1 and CShort(False) gives 0.
        Reponse = CShort(Cf = m)
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Reponse
    End Function
    '*************************************************************
    '* Nom de la regle : RC2                                     *
    '* Titre de la regle :                                       *
    '* Commentaires :                                            *
    '*                                                           *

    Public Function RC2(ByRef Acte As String, ByRef Activite As String, ByRef Phase As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Code As Short
        Dim NbPhases As String

        ' RC2 sends Acte and Activite in group 3101 to CCAM-4a. It reads a count from group 3111,
        ' row 1, column 1, and returns -1 when that count is greater than Phase. For example, a
        ' count "3" with Phase "1" gives -1, and Phase "3" gives 0.
        Code = 0
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        ' Fields added after SGD_AjouterGroupe belong to that group, in the order they are added.
        ' Swapping these calls changes which field is which.
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3101)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activite)
        Dim Md As String
        Dim Lg As Integer

        Md = "CCAM-4a" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)

        NbPhases = Space(5)
        Lg = Len(NbPhases)
        st = GIEAPI.SGD_LireChamp(LaSession140, 3111, 1, 1, NbPhases, Lg)
        NbPhases = Trim(ParseCString(NbPhases))
        ' Val turns text that does not start with digits into 0. An empty count is therefore never
        ' greater than any phase of 0 or more.
        Code = CShort(Val(NbPhases) > Val(Phase))
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    ''' <summary>
    ''' Sends SpecExec, Acte and Activite in group 3220 to the C-Executant control. The control
    ''' answers with a single byte.
    ''' </summary>
    Public Function RC5(ByRef Acte As String, ByRef Activite As String, ByRef SpecExec As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Code As Short
        ' Named Val, this local hides the Val function inside this method.
        Dim Val As Byte
        Code = 0
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3220)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, SpecExec)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activite)

        Md = "C-Executant" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ControlerDonnees_S(Md, Ret, LaSession140, Val)
        If st = 0 Then
            ' The returned byte is compared as a character. "O" gives -1 and "N" gives 0. Any
            ' other byte, or a failed control, leaves the initial 0.
            Select Case Chr(Val)
                Case "O"c
                    Code = -1
                Case "N"c
                    Code = 0
            End Select
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    '* Nom de la regle : RC7                                     *
    Public Function RC7(ByRef Acte As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Lg As Integer
        Dim Code As Short

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3100)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)

        Md = "CCAM-24" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)

        If st = 0 Then
            If st = 0 Then
                ' Ret is reused as the output buffer. Its date value has already been sent.
                Ret = Space(2)
                Lg = Len(Ret)
                'libell (2)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3116, 1, 1, Ret, Lg)
                Ret = Trim(ParseCString(Ret))
                Md = Ret
                Select Case Md
                    Case "O"
                        Code = -1
                    Case "N"
                        Code = 0
                End Select
            End If
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    ''' <summary>
    ''' Runs the C-Assurance control on Assurance and Acte in group 3230. The one-byte answer is
    ''' mapped the same way as in RC5.
    ''' </summary>
    Public Function RC8(ByRef Acte As String, ByRef Assurance As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Code As Short
        Dim Val As Byte
        Code = 0
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3230)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Assurance)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)

        Md = "C-Assurance" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ControlerDonnees_S(Md, Ret, LaSession140, Val)
        If st = 0 Then
            Select Case Chr(Val)
                Case "O"c
                    Code = -1
                Case "N"c
                    Code = 0
            End Select
        End If

        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    ''' <summary>
    ''' Runs the C-Radio control on AgrRadio1, Acte and Activite in group 3240. "O" gives -1, and
    ''' every other outcome gives 0.
    ''' </summary>
    Public Function RC9(ByRef Acte As String, ByRef Activite As String, ByRef AgrRadio1 As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Code As Short
        Dim Val As Byte
        Code = 0
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3240)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, AgrRadio1)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activite)

        Md = "C-Radio" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ControlerDonnees_S(Md, Ret, LaSession140, Val)
        If st = 0 Then
            Select Case Chr(Val)
                Case "O"c
                    Code = -1
                Case "N"c
                    Code = 0
            End Select
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function

    '*************************************************************
    '* Nom de la regle : RC11                                     *
    '* Titre de la regle :                                       *
    '* Commentaires :                                            *

    Public Function RC11(ByRef CaisseExecutant As String, ByRef AAAAMMJJ As String) As Short
        ' Looks up CaisseExecutant, in group 3120, in TB08-1. The "O"/"N" flag is read from group
        ' 3116 and mapped to -1 or 0 as in RC7.
        Dim Ret As String
        Dim Md As String
        Dim Lg As Integer

        Dim Code As Short
        Code = 0

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3120)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, CaisseExecutant)
        Md = "TB08-1" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)

        If st = 0 Then
            If st = 0 Then
                Ret = Space(2)
                Lg = Len(Ret)
                'libell (2)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3116, 1, 1, Ret, Lg)
                Ret = Trim(ParseCString(Ret))
                Md = Ret
                Select Case Md
                    Case "O"
                        Code = -1
                    Case "N"
                        Code = 0
                End Select
            End If
        End If

        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    ''' <summary>
    ''' Runs the C-Age-2 control on the beneficiary's birth date plus Acte, Activite and Phase, in
    ''' that field order in group 3250. "O" gives -1.
    ''' </summary>
    Public Function RC13(ByRef Acte As String, ByRef Activite As String, ByRef Phase As String, ByRef DateNaissanceBenef As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Code As Short
        Dim Val As Byte
        Code = 0
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3250)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, DateNaissanceBenef)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activite)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Phase)

        Md = "C-Age-2" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ControlerDonnees_S(Md, Ret, LaSession140, Val)
        If st = 0 Then
            Select Case Chr(Val)
                Case "O"c
                    Code = -1
                Case "N"c
                    Code = 0
            End Select
        End If

        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    Public Function RC14() As Short
        MsgBox("RC14 à faire !", vbInformation + vbOKOnly, "Information")
    End Function
    '* Nom de la regle : RC18                                    *
    '* Titre de la regle :                                       *
    Public Function RC18_Verifier(ByRef CurItemPrestation As Short, ByRef AAAAMMJJ As String, ByRef WhereCur As System.Windows.Forms.Control, ByRef WhereTotal As System.Windows.Forms.ComboBox) As String
        RC18_Verifier = True
    End Function


    '* Nom de la regle : RC18                                    *
    '* Titre de la regle :                                       *
    '* Commentaires :                                            *
    '*************************************************************
    Public Function RC18(ByRef CodeModificateur As String, ByRef AAAAMMJJ As String) As Short
        ' Looks up CodeModificateur, in group 3121, in TB10-2. It returns -1 when the flag in
        ' group 3116 is "O" and 0 otherwise, including when the lookup fails.
        Dim Ret As String
        Dim Md As String
        Dim Lg As Integer

        Dim Code As Short

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3121)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, CodeModificateur)
        Md = "TB10-2" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)
        If st = 0 Then
            If st = 0 Then
                Ret = Space(2)
                Lg = Len(Ret)
                'libell (2)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3116, 1, 1, Ret, Lg)
                Ret = Trim(ParseCString(Ret))
                Md = Ret
                Select Case Md
                    Case "O"
                        Code = -1
                    Case "N"
                        Code = 0
                End Select
            End If
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function
    ''' <summary>
    ''' Applies the C-Pu rule to a single row and returns column 2 of row 1 of group 3411, up to 20
    ''' characters. The result is "?" when the rule call fails.
    ''' </summary>
    Public Function BC1(ByRef Acte As String, ByRef AAAAMMJJMMSS As String, ByRef Activite As String, ByRef CaisseExec As String) As String
        Dim Ret As String
        Dim Md As String

        ' Assigning the function name sets the fallback that is returned if the rule does not
        ' succeed.
        BC1 = "?"
        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)

        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3400)
        ' Builds a string from CPSACTIVE.CODECONV and trims it. This header group is followed by
        ' the caisse code.
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Trim(New String(CPSACTIVE.CODECONV)))
        st = GIEAPI.SGD_AjouterChamp(LaSession140, CaisseExec)

        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3410)
        ' The leading "1" numbers the row. BC1_Test numbers three 3410 groups 1, 2 and 3, and
        ' reads back the output row that has the same position.
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "1")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, AAAAMMJJMMSS)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Acte)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activite)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "0")

        Md = "C-Pu" & vbNullChar
        ' Unlike the consult and control calls, this call takes only the rule name. The date and
        ' time travel as a field of group 3410.
        st = GIEAPI.SRT_AppliquerRegle_S(Md, LaSession140)
        If st = 0 Then
            If st = 0 Then
                Ret = Space(20)
                Dim Lg As Integer
                Lg = Len(Ret)
                st = GIEAPI.SGD_LireChamp(LaSession140, 3411, 1, 2, Ret, Lg)
                Ret = Trim(ParseCString(Ret))
                BC1 = Ret
            End If
        End If

        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return BC1
    End Function
    ''' <summary>
    ''' Loads the same header as BC1 plus three fixed 3410 rows, numbered 1 to 3, and applies C-Pu.
    ''' It returns column 2 of output row 3. No fallback is set, so the function returns Nothing if
    ''' the rule fails.
    ''' </summary>
    Public Function BC1_Test(ByRef CaisseExec As String) As String
        Dim Ret As String
        Dim Md As String

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)

        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3400)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Trim(New String(CPSACTIVE.CODECONV)))
        st = GIEAPI.SGD_AjouterChamp(LaSession140, CaisseExec)

        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3410)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "1")

        st = GIEAPI.SGD_AjouterChamp(LaSession140, "200408130000")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "NFQK902")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "1")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "0")

        ' Each new SGD_AjouterGroupe call with the same number starts another row of group 3410.
        ' Here that makes rows 2 and 3.
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3410)

        st = GIEAPI.SGD_AjouterChamp(LaSession140, "2")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "200408130000")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "NGQK901")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "1")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "0")

        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3410)

        st = GIEAPI.SGD_AjouterChamp(LaSession140, "3")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "200408130000")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "PBQM902")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "1")
        st = GIEAPI.SGD_AjouterChamp(LaSession140, "0")


        Md = "C-Pu" & vbNullChar
        st = GIEAPI.SRT_AppliquerRegle_S(Md, LaSession140)
        If st = 0 Then
            If st = 0 Then
                Ret = Space(20)
                Dim Lg As Integer
                Lg = Len(Ret)
                ' Row index 3 selects the output that matches the third input row.
                st = GIEAPI.SGD_LireChamp(LaSession140, 3411, 3, 2, Ret, Lg)
                Ret = Trim(ParseCString(Ret))
                BC1_Test = Ret
            End If
        End If

        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return BC1_Test
    End Function

    ''' <summary>
    ''' Looks up PClé, in group 3100, in CCAM-9 and returns group 3118, row 1, column 1 as a number.
    ''' For example, "12" gives 12, and text that does not start with digits gives 0.
    ''' </summary>
    Public Function CC3(ByRef PClé As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Lg As Integer

        Dim Code As Short

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3100)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, PClé)

        Md = "CCAM-9" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        ' The status of this call is not checked. The read below runs either way.
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)
        Ret = Space(30)
        Lg = Len(Ret)
        st = GIEAPI.SGD_LireChamp(LaSession140, 3118, 1, 1, Ret, Lg)
        Ret = Trim(ParseCString(Ret))
        ' CShort throws OverflowException for values outside the Short range, for example "40000".
        Code = CShort(Val(Ret))
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function

    ''' <summary>
    ''' Sends PClé, Activité and Phase in group 3102 to CCAM-43a. When the flag in group 3116 is
    ''' "O", it returns the number in group 3111. For example, a flag of "O" with "2" gives 2, and
    ''' any other flag gives 0.
    ''' </summary>
    Public Function CC5(ByRef PClé As String, ByRef Activité As String, ByRef Phase As String, ByRef AAAAMMJJ As String) As Short
        Dim Ret As String
        Dim Md As String
        Dim Lg As Integer
        Dim Code As Short

        Dim st As Integer
        st = GIEAPI.SGD_ReserverSession(500, LaSession140)
        st = GIEAPI.SGD_AjouterGroupe(LaSession140, 3102)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, PClé)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Activité)
        st = GIEAPI.SGD_AjouterChamp(LaSession140, Phase)

        Md = "CCAM-43a" & vbNullChar
        Ret = AAAAMMJJ & vbNullChar
        st = GIEAPI.SRT_ConsulterDonnee_S(Md, Ret, LaSession140)
        Ret = Space(30)
        Lg = Len(Ret)
        st = GIEAPI.SGD_LireChamp(LaSession140, 3116, 1, 1, Ret, Lg)
        Ret = Trim(ParseCString(Ret))
        ' The comparison is exact after trimming, so a lowercase "o" or an empty value takes the
        ' Else branch.
        If Ret = "O" Then
            Ret = Space(30)
            Lg = Len(Ret)
            st = GIEAPI.SGD_LireChamp(LaSession140, 3111, 1, 1, Ret, Lg)
            Ret = Trim(ParseCString(Ret))
            Code = CShort(Val(Ret))
        Else
            Code = 0
        End If
        st = GIEAPI.SGD_LibererSession(LaSession140)
        Return Code
    End Function

End Module
