Imports System.Net

Module Globales

    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, _
                ByVal lpKeyName As String, _
                ByVal nDefault As Integer, _
                ByVal lpFileName As String) As Integer
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, _
                             ByVal lpKeyName As String, _
                             ByVal lpDefault As String, _
                             ByVal lpReturnedString As String, _
                             ByVal nSize As Integer, _
                             ByVal lpFileName As String) As Integer

    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, _
                           ByVal lpKeyName As String, _
                           ByVal lpString As String, _
                           ByVal lpFileName As String) As Integer

    Public AppIni As String

    Public Structure ObjSession
        Dim IdCpt As Integer
        Dim User As Byte
        Dim Outil As Byte
        Dim TeleUser As Byte       'telesecretariat oui non
        Dim ComptaUser As Byte     'compta oui non
        Dim AgendaUser As Byte     'agenda oui non
        Dim AnCours As Short
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim Nom() As Char      'Nom du Cpt
        <VBFixedString(50), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> Dim PNom() As Char      'Nom du Cpt
        <VBFixedString(9), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=9)> Dim IdNat() As Char 'Nature du Cpt D M P A 
        Dim RedacZoom As Byte      'Zoom de l'edit rapide
        Dim ModePage As Byte       'Edition rapide ou en tache de fond
        'Courrier
        Dim CourrierFormat As Byte 'Format de sortie : A4
        Dim OrdoFormat As Byte     'Format de sortie : A5
        Dim CourrierEnTete As Short
        Dim OrdoEntete As Short    'aucune, IdCpt(MD), Nom Prénom
        Dim CourrierDupli As Short
        Dim OrdoDupli As Short
        ' Sys
        Dim Trace As Short
        'Horaires Agenda
        Dim hDeb As Short 'Heure de debut de journe de travail
        Dim hFin As Short 'Heure de Fin de journne de travail
        'Permission d'accession au poste
        Dim CpE As Byte              'cpt interdit E 1, autorise O 0
        Dim FirstPageDifferent As Short
        'Compilation magique
        Dim ArchiveSVDone As Short
        'Compta
        Dim PerHour As Short 'facture en equivalence d'heure
        'Site
        'particularite du site de vie 
        <VBFixedString(8), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=8)> Dim PassSite() As Char 'mot de passe pour l'abbrabant site de vie
        Dim IsEval As Short         'On licence l'utilisation du module autre verrou de protection
        Dim ComptaOnLy As Short     'Transparence logicielle pour site de vie
        Dim DossierOnLy As Short     'Transparence logicielle pour site de vie
        Dim SVOnLy As Short     'Transparence logicielle pour site de vie
        Dim HomeoQuick As Short     'Transparence logicielle pour site de vie
        Dim IdSecretaire As Short   'Transparence logicielle pour site de vie
        Dim IsSite As Short         'si l'utilisateur est un site de vie
        Dim CurEd As Short          'Curseur d'edition rapide auto incremente eventuellement sans enreg
        Dim PauseNumpa As Integer    'interdiction de deconnecter un code avant une certaine date 
        <VBFixedString(5), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> Dim SignSec() As Char       'signature de la secretaire site 03976  
        <VBFixedString(20), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> Dim LockInfo() As Char      'info de lock placee quand on clique sur avertir 
        '
        Dim UnLP As Byte            'On peut entrer 0 1 article qui lit le module de parametrage 3 5
        Dim UnLS As Byte            'On peut entrer 0 1 article qui lit le module de lancement campagne  3 6
        '
        <VBFixedString(71), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=71)> Dim G1150() As Char
        '
        <VBFixedString(80), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=80)> Dim Ville() As Char
        Dim MEDIWIN As Short        ' c'est le listing des patients par Mediwin plutot que par les nôtre
    End Structure
    Public MySession As ObjSession
    Public CPSBLOC1 As String
    Public CPSBLOC2 As String
    Public PasDeCarteVitale As Boolean = False
    Public DateReponseTLS As String = ""

    Public Function AcceptAllCertifications(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As Net.Security.SslPolicyErrors) As Boolean
        ' n'accepter que les certificats SSL valides
        Return sslPolicyErrors = Net.Security.SslPolicyErrors.None
    End Function

    Public Function passwordEncryptSHA(password As String) As String
        Dim SHA As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim asciibytes() As Byte = System.Text.Encoding.ASCII.GetBytes(password)
        asciibytes = SHA.ComputeHash(asciibytes)
        Dim ssPassword As String = ""
        For Each b As Byte In asciibytes
            ssPassword = ssPassword & b.ToString("x2")
        Next
        Return ssPassword
    End Function


    Public Sub CurseurAttendre()            ' curseur en forme dee sablier
        Cursor.Current = Cursors.WaitCursor
    End Sub

    Public Sub CurseurDefaut()              ' curseur normal
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub FormatRTF(ByRef txtRTF As RichTextBox)
        On Error Resume Next

        Dim sRTF, sColor As String
        Dim Originalfont As Font = txtRTF.SelectionFont
        Dim StartPos, EndPos, DeBalise, FiBalise, NewLen, LBalise As Integer
        Dim iDeb, iFin, lenDeb, lenFin As Integer
        Dim Count As Short
        Dim i As Short
        'Gestion generique
        Dim Baliste() As Object
        Dim S As String
        Dim stylefont As FontStyle

        With txtRTF

            'On recherche et changement de rubrique FONT
            sRTF = "<FONT="
            sColor = "</FONT>"

            iDeb = InStr(1, .Text, sRTF)
            Count = 0

            Do While iDeb > 0
                lenDeb = Len(sRTF)
                lenFin = Len(sColor)
                iDeb = InStr(1, .Text, sRTF)
                ' Si iDeb= 0 alors il n'y a pas de balise FONT donc sortie de la Fct
                If iDeb = 0 Then Exit Do

                iFin = InStr(iDeb, .Text, sColor)
                If iFin = 0 Then Exit Do
                S = Mid(.Text, iDeb + lenDeb, InStr(iDeb + lenDeb, .Text, ">") - (iDeb + lenDeb))
                LBalise = Len(sRTF & S & ">")
                NewLen = iFin - LBalise - iDeb

                'Mem.Position Py nvelle selection < /FONT >
                .SelectionStart = iFin - 1
                .SelectionLength = lenFin
                'Suppr Font
                .SelectedText = ""
                'Mem.Position Py nvelle selection < FONT=" & S & ">
                .SelectionStart = iDeb - 1
                .SelectionLength = LBalise
                'Suppr Font
                .SelectedText = ""
                'Mem.Position Py nvelle balise
                .SelectionStart = iDeb - 1
                'Mem.Size Py nvelle balise
                .SelectionLength = NewLen
                'Pas de modif de la Font

                'Securite 100 sorties
                Count = Count + 1
                If Count > 100 Then Exit Do
            Loop

            'On recherche et changement de rubrique SIZE
            sRTF = "<SIZE="
            sColor = "</SIZE>"

            iDeb = InStr(1, .Text, sRTF)
            Count = 0

            Do While iDeb > 0
                lenDeb = Len(sRTF)
                lenFin = Len(sColor)
                iDeb = InStr(1, .Text, sRTF)
                ' Si iDeb= 0 alors il n'y a pas de balise SIZE donc sortie de la Fct
                If iDeb = 0 Then Exit Do

                iFin = InStr(iDeb, .Text, sColor)
                If iFin = 0 Then Exit Do
                S = Mid(.Text, iDeb + lenDeb, InStr(iDeb + lenDeb, .Text, ">") - (iDeb + lenDeb))
                LBalise = Len(sRTF & S & ">")
                NewLen = iFin - LBalise - iDeb

                'Suppr Size,S," ">"
                .Rtf = Replace(.Rtf, sRTF & S & ">", "", 1, 1)
                'Suppr < / SIZE>
                .Rtf = Replace(.Rtf, sColor, "", 1, 1)
                'Mem.Position Py nvelle balise
                .SelectionStart = iDeb - 1
                'Mem.Size Py nvelle balise
                .SelectionLength = NewLen

                'Securite 100 Sorties
                Count = Count + 1
                If Count > 100 Then Exit Do
            Loop


            'On recherche et changement de rubrique COLOR
            sRTF = "<COLOR="
            sColor = "</COLOR>"

            StartPos = InStr(1, .Text, sRTF)
            Count = 0

            Do While StartPos > 0
                DeBalise = Len(sRTF)
                FiBalise = Len(sColor)
                StartPos = InStr(1, .Text, sRTF)
                ' Si StartPos = 0 alors il n'y a pas de balise COLOR donc sortie de la Fct
                If StartPos = 0 Then Exit Do

                EndPos = InStr(StartPos, .Text, sColor)
                If EndPos = 0 Then Exit Do
                'Mem.Color du Type (COLOR="&H...&;">)
                S = Mid(.Text, StartPos + DeBalise, InStr(StartPos + DeBalise, .Text, ">") - (StartPos + DeBalise))
                LBalise = Len(sRTF & S & ">")
                NewLen = EndPos - LBalise - StartPos

                'Suppr Color,S,' ">"
                .Rtf = Replace(.Rtf, sRTF & S & ">", "", 1, 1)
                'Suppr < / COLOR>
                .Rtf = Replace(.Rtf, sColor, "", 1, 1)
                'Mem.Position Py nvelle selection < / COLOR>
                .SelectionStart = StartPos - 1
                'Mem.Size Py nvelle balise
                .SelectionLength = NewLen
                'Modif de la Color de la balise
                .SelectionColor = ColorTranslator.FromOle(CInt(S))

                'Securite 100 sorties
                Count = Count + 1
                If Count > 100 Then Exit Do
            Loop


            'On recherche et changement de rubrique ALIGN
            sRTF = "<ALIGN="
            sColor = "</ALIGN>"

            StartPos = InStr(1, .Text, sRTF)
            Count = 0
            Do While StartPos > 0
                DeBalise = Len(sRTF)
                FiBalise = Len(sColor)
                StartPos = InStr(1, .Text, sRTF)
                ' Si StartPos = 0 alors il n'y a pas de balise ALIGN donc sortie de la Fct
                If StartPos = 0 Then Exit Do

                EndPos = InStr(StartPos, .Text, sColor)
                If EndPos = 0 Then Exit Do
                'Mem.Position du Type (ALIGN="&H...&;">)
                S = Mid(.Text, StartPos + DeBalise, InStr(StartPos + DeBalise, .Text, ">") - (StartPos + DeBalise))
                LBalise = Len(sRTF & S & ">")
                NewLen = EndPos - LBalise - StartPos

                'Suppr Position,S,' ">"
                .Rtf = Replace(.Rtf, sRTF & S & ">", "", 1, 1)
                'Suppr < / Position>
                .Rtf = Replace(.Rtf, sColor, "", 1, 1)
                'Mem.Position Py nvelle balise
                .SelectionStart = StartPos - 1
                'Mem.Size Py nvelle balise
                .SelectionLength = NewLen

                'Modif de Jusification
                Select Case UCase(S)
                    Case "LEFT" : .SelectionAlignment = HorizontalAlignment.Left
                    Case "RIGHT" : .SelectionAlignment = HorizontalAlignment.Right
                    Case "CENTER" : .SelectionAlignment = HorizontalAlignment.Center
                End Select

                'Securite 100 sorties
                Count = Count + 1
                If Count > 100 Then Exit Do
            Loop


            '-------------------
            'On recherche et changement parmi les canaux de base  BIUSANGING
            Baliste = {"B", "U", "I", "STRIKE", "BULLET"}

            For i = LBound(Baliste) To UBound(Baliste)
                'Numero de balise
                S = "<" & Baliste(i) & ">"
                sRTF = "</" & Baliste(i) & ">"

                StartPos = InStr(1, .Text, S)
                Count = 0

                Do While StartPos > 0
                    DeBalise = Len(S)
                    FiBalise = Len(sRTF)
                    StartPos = InStr(1, .Text, S)
                    ' Si StartPos = 0 alors il n'y a pas de balise UBI donc sortie de la Fct
                    If StartPos = 0 Then Exit Do

                    EndPos = InStr(StartPos, .Text, sRTF)
                    If EndPos = 0 Then Exit Do

                    LBalise = Len(S)
                    NewLen = EndPos - LBalise - StartPos

                    'Suppr < / UBIB  >
                    .Rtf = Replace(.Rtf, S, "", 1, 1)
                    .Rtf = Replace(.Rtf, sRTF, "", 1, 1)
                    'Mem.Position Py nvelle balise
                    .SelectionStart = StartPos - 1
                    'Mem.Size Py nvelle balise
                    .SelectionLength = NewLen

                    'Mem.En cours de la Font
                    stylefont = .Font.Style
                    ' A selection of mixed fonts has no SelectionFont; On Error Resume Next then
                    ' keeps .Font's style.
                    stylefont = .SelectionFont.Style

                    Select Case i
                        Case 0
                            stylefont = stylefont Or FontStyle.Bold
                        Case 1
                            stylefont = stylefont Or FontStyle.Underline
                        Case 2
                            stylefont = stylefont Or FontStyle.Italic
                        Case 3
                            stylefont = stylefont Or FontStyle.Strikeout
                        Case 4 : .SelectionBullet = True
                    End Select
                    txtRTF.SelectionFont = New Font(Originalfont.FontFamily, Originalfont.Size, stylefont)
                    'Securite 100 sorties
                    Count = Count + 1
                    If Count > 100 Then Exit Do
                Loop
            Next
            .SelectionStart = 0
        End With
    End Sub
    Public Function ParseCString(ByRef AStr As String) As String
        'majuscule et minuscules
        Dim S As String
        S = Replace(AStr, vbNullChar, "")
        ParseCString = S
    End Function
    Public Function Lire_Ini(ByRef SECTION As String, ByRef Rubrique As String, ByRef def As String, ByRef AFile As String) As String
        Dim X As Short
        Dim unIniStr As String = Space(128)
        Dim S As String
        X = GetPrivateProfileString(SECTION, Rubrique, def, unIniStr, 128, AFile)
        S = Left(Trim(unIniStr), X)
        If Trim(S) = "" Then S = " "
        Lire_Ini = S
    End Function
    Public Sub Ecrire_Ini(ByRef SECTION As String, ByRef Rubrique As String, ByRef Valeur As String, ByRef AFile As String)
        WritePrivateProfileString(SECTION, Rubrique, Valeur, AFile)
    End Sub

    Public Function MgRDV_SynchroJob(ByVal DernierAppel As String, ByVal _url As String, ByVal _login As String, ByVal _pwd As String, ByVal fichierout As String) As String

        Dim ReponseWS As String = "OK"
        Dim api_id As String = "<API_ID>"
        Dim api_key As String = "<API_KEY>"
        Dim request_url As String
        Dim json As String
        Dim sr, sr2 As IO.StreamReader
        Dim objet As Object, TokenName As String
        Dim WSClient As WebClient
        Dim texte As String, start_date As String
        Dim lu As Date
        Dim s As IO.Stream

        request_url = _url & "token?login=" & Uri.EscapeDataString(_login) & "&pwd=" & passwordEncryptSHA(_pwd) & "&api_id=" & api_id & "&api_key=" & api_key
        '------param pour le passage https ------------------------------------------
        ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf AcceptAllCertifications
        '-------------------------------------------------------------------------------
        WSClient = New WebClient
        s = WSClient.OpenRead(request_url)
        sr = New IO.StreamReader(s)
        json = ""
        json = sr.ReadToEnd
        sr.Close()
        s.Close()
        objet = Newtonsoft.Json.JsonConvert.DeserializeObject(json)
        TokenName = objet("token").ToString
        '------------------------------------------------------------------------------
        request_url = _url & "events?filter[0][field]=created&filter[0][value]=" & DernierAppel & "&filter[0][comp]=%3E%3D&filter[1][field]=modified&filter[1][value]=" & DernierAppel & "&filter[1][comp]=%3E%3D&token=" & TokenName
        s = WSClient.OpenRead(request_url)
        sr2 = New IO.StreamReader(s)
        json = sr2.ReadToEnd
        sr2.Close()
        s.Close()
        objet = Newtonsoft.Json.JsonConvert.DeserializeObject(json)
        '------------------------------------------------------------------------------
        Dim Count As Integer
        Dim Fini As Boolean = False
        Dim FileWriteout As Integer

        Count = 0
        Do While Fini = False
            Try
                texte = objet("result")(Count)("text").ToString
                start_date = objet("result")(Count)("start_date").ToString
                lu = Date.Parse(start_date)
                MsgBox(texte + " le " + lu.ToLongDateString)
            Catch ex As Exception
                Fini = True
            End Try
            Count += 1
        Loop
        FileWriteout = Count
        '------------------------------------------------------------------------------
        Return ReponseWS
    End Function


End Module
