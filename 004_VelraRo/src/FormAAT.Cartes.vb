' Turns the semicolon-separated card strings held by SVJob (two CPS blocks plus the Vitale
' beneficiary and insured blocks) into form fields, AppIni entries and on-screen labels.
' CPSVitale_To_Ini reads the doctor and patient fields and resolves a licence identifier from a
' cached INI entry or the licencing service. It then writes the MEDECIN and PATIENT sections.
' Affiche_Patient fills the patient labels and status list, and falls back to the PATIENT address
' that CPSVitale_To_Ini writes, so calling that first makes the fallback match the current card.
Imports TiersLiens
Imports System.Windows.Forms.Control
Imports System.Drawing.Bitmap
Imports VelraRo.olblicencing
Imports System.Math

Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Every field is read by fixed index, so a card string with fewer fields than the highest
    ''' index used throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub CPSVitale_To_Ini()

        Dim cpsb1 As String = SVJob.CPS_B1
        Dim aCPSB1 As String()
        Dim aCPSB2 As String()
        Dim aVitaleB As String()
        Dim aVitaleA As String()
        Dim sGuid As String
        Dim sDateNaissanceCal As String
        Dim aGuid As String()
        Dim licencing As olblicencing.Licencing
        '-----------------------------------
        '----- Déchiffrage message carte CPS
        '-----------------------------------
        aCPSB1 = cpsb1.Split(";"c)
        Dim cpsb2 As String = SVJob.CPS_B2
        aCPSB2 = cpsb2.Split(";"c)
        Dim vitaleb As String = SVJob.Vitale_Beneficiaire
        aVitaleB = vitaleb.Split(";"c)
        Dim vitalea As String = SVJob.Vitale_Assure
        aVitaleA = vitalea.Split(";"c)

        Medecin_Nom = aCPSB1(5)
        Medecin_PNom = aCPSB1(6)
        Medecin_Adeli = aCPSB2(8) & aCPSB2(9)

        ' The licence value is cached per ADELI number in the LICENCES section, and the service is
        ' called only when that entry is missing or blank.
        sGuid = Trim(Lire_Ini("LICENCES", Medecin_Adeli, "", AppIni))
        If sGuid = "" Then
            licencing = New VelraRo.olblicencing.Licencing
            Try

                Dim sRet As String
                Dim sRetPart As String()
                sRet = licencing.VerifLicence("SHAMAN;" & Medecin_Adeli & ";" & Medecin_Nom & ";" & Medecin_PNom)
                sRetPart = sRet.Split(";"c)
                ' Only an OK reply is cached, so after a NOK or an exception the service is asked
                ' again on the next call. Any other first field leaves sGuid empty, and
                ' GuidInstallation then becomes an empty string.
                Select Case sRetPart(0)
                    Case "NOK"
                        ' Pas de licence !
                        MsgBox(sRetPart(1), MsgBoxStyle.Critical, "Erreur accès serveur licence")
                        sGuid = "0;0;"
                    Case "OK"
                        ' The two reply fields are stored swapped: a reply "OK;A;B" is cached as
                        ' "B;A;", so field 0, used below as GuidInstallation, is B.
                        sGuid = sRetPart(2) & ";" & sRetPart(1) & ";"
                        Ecrire_Ini("LICENCES", Medecin_Adeli, sGuid, AppIni)
                End Select
            Catch ex As Exception
                MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Erreur accès serveur licence")
                sGuid = "0;0;"
            End Try
        End If

        aGuid = sGuid.Split(";"c)
        SVJob.GuidInstallation = aGuid(0)

        Ecrire_Ini("MEDECIN", "IDNAT", Trim(aCPSB2(8) & aCPSB2(9)), AppIni)
        Ecrire_Ini("MEDECIN", "NOM", Trim(aCPSB1(5)), AppIni)
        Ecrire_Ini("MEDECIN", "PRENOM", Trim(aCPSB1(6)), AppIni)
        Ecrire_Ini("MEDECIN", "DATE", Today.ToShortDateString, AppIni)

        Assure_Nir = aVitaleA(7) & aVitaleA(8)

        Ecrire_Ini("PATIENT", "NUMSS", aVitaleA(7), AppIni)
        Ecrire_Ini("PATIENT", "CLENUMSS", aVitaleA(8), AppIni)


        Beneficiaire_Nom_PNom = aVitaleB(0) & " " & aVitaleB(2)
        Ecrire_Ini("PATIENT", "NOM", aVitaleB(0), AppIni)
        Ecrire_Ini("PATIENT", "PRENOM", aVitaleB(2), AppIni)

        ' When beneficiary field 13 is "0", the beneficiary's own name is written as the insured's
        ' name. Otherwise insured fields 15 and 16 are used, and only the surname falls back to
        ' the beneficiary's.
        If aVitaleB(13) = "0" Then
            Assure_Nom = aVitaleB(0)
            Assure_PNom = aVitaleB(2)
            Ecrire_Ini("PATIENT", "NOMASS", aVitaleB(0), AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", aVitaleB(2), AppIni)
        Else
            Assure_Nom = aVitaleA(15)
            If Assure_Nom = "" Then
                Assure_Nom = aVitaleB(0)
            End If
            Assure_PNom = aVitaleA(16)
            Ecrire_Ini("PATIENT", "NOMASS", Assure_Nom, AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", Assure_PNom, AppIni)
        End If
        sDateNaissanceCal = SVJob.DateSVToDateCal(aVitaleB(11))
        Ecrire_Ini("PATIENT", "DATEN", sDateNaissanceCal, AppIni)
        ' ADR1 and ADR2 are written only when the card field is non-empty, so an earlier value in
        ' AppIni stays in place when it is blank.
        If aVitaleB(4) <> "" Then
            Ecrire_Ini("PATIENT", "ADR1", aVitaleB(4), AppIni)
        End If
        If aVitaleB(5) <> "" Then
            Ecrire_Ini("PATIENT", "ADR2", aVitaleB(5), AppIni)
        End If
        ' Fields 6 and 7 are both tried, and when both start with five digits field 7 wins because
        ' it is written last. For "75001 PARIS", CP gets "75001" and VILLE gets "PARIS", taken
        ' from character 6 on.
        If aVitaleB(6) <> "" Then
            If IsNumeric(Strings.Left(aVitaleB(6), 5)) Then
                Ecrire_Ini("PATIENT", "CP", Strings.Left(aVitaleB(6), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(aVitaleB(6), 6)), AppIni)
            End If
        End If
        If aVitaleB(7) <> "" Then
            If IsNumeric(Strings.Left(aVitaleB(7), 5)) Then
                Ecrire_Ini("PATIENT", "CP", Strings.Left(aVitaleB(7), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(aVitaleB(7), 6)), AppIni)
            End If
        End If

    End Sub


    ''' <summary>
    ''' The leading ";" shifts indexes up by one, so this joins zero-based CPS_B1 fields 2 and 3
    ''' behind a "0": fields "12" and "345" give "012345".
    ''' </summary>
    Public Function CPS_GetEmetteur() As String
        Dim sTmp As String()
        Dim sRetour As String
        sRetour = ";" & SVJob.CPS_B1
        sTmp = sRetour.Split(";"c)
        'Conversion ADELI en ADERI
        CPS_GetEmetteur = "0" & sTmp(3) & sTmp(4)
    End Function


    Public Sub Affiche_Patient()

        Dim cpsb1 As String
        Dim cpsb2 As String
        Dim vitaleb As String
        Dim vitalea As String
        Dim aCPSB1 As String()
        Dim aCPSB2 As String()
        Dim aVitaleB As String()
        Dim aVitaleA As String()
        Dim sSeparator As String
        Dim sLigne1 As String
        Dim sLigne2 As String
        Dim sRegime As String

        ' The leading ";" makes index n address the card's field n-1, so aVitaleB(1) here is the
        ' same field as aVitaleB(0) in CPSVitale_To_Ini.
        cpsb1 = ";" & SVJob.CPS_B1
        cpsb2 = ";" & SVJob.CPS_B2
        vitaleb = ";" & SVJob.Vitale_Beneficiaire
        vitalea = ";" & SVJob.Vitale_Assure

        sSeparator = ";"
        aCPSB1 = cpsb1.Split(CChar(sSeparator))
        aCPSB2 = cpsb2.Split(CChar(sSeparator))
        aVitaleB = vitaleb.Split(CChar(sSeparator))
        aVitaleA = vitalea.Split(CChar(sSeparator))

        LabelNumSS.Text = aVitaleA(8)
        If Trim(aVitaleB(1)) <> "" Then
            LabelNom.Text = aVitaleB(1)
        Else
            LabelNom.Text = aVitaleB(2)
        End If
        LabelPrenom.Text = aVitaleB(3)
        ' The organisation label is insured fields 10, 11 and 12 joined, with "0" appended.
        LabelOrg.Text = aVitaleA(10) & aVitaleA(11) & aVitaleA(12) & "0"

        ' Only regime "03", or "02" when field 11 ends in 1 or 2, locks the status list to one
        ' preset entry. Any other value leaves its items and enabled state untouched.
        Select Case aVitaleA(10)
            Case "03"
                CbStatut.Items.Clear()
                CbStatut.Items.Add(New ValueDescriptionPair("PI", "profession indépendante"))
                CbStatut.SelectedIndex = 0
                CbStatut.Enabled = False
            Case "02"
                sRegime = Strings.Right(aVitaleA(11), 1)
                If sRegime = "1" OrElse sRegime = "2" Then
                    CbStatut.Items.Clear()
                    CbStatut.Items.Add(New ValueDescriptionPair("NS", "activité non salariée agricole"))
                    CbStatut.SelectedIndex = 0
                    CbStatut.Enabled = False
                End If
        End Select

        ' Ajouter adresse dans l'interface
        If aVitaleB(4).Trim <> "" Or aVitaleB(5).Trim <> "" Or aVitaleB(6).Trim <> "" Or aVitaleB(7).Trim <> "" Or aVitaleB(8).Trim <> "" Then
            txAdresseHabituelle.Text = aVitaleB(4).Trim & vbNewLine & aVitaleB(5).Trim & vbNewLine & aVitaleB(6).Trim & vbNewLine & aVitaleB(7).Trim & vbNewLine & aVitaleB(8).Trim
        Else ' Adresse lue dans le fichier ini
            sLigne1 = ""
            sLigne2 = ""
            sLigne2 = Trim(Lire_Ini("PATIENT", "ADR1", "", AppIni))
            sLigne1 = sLigne2
            sLigne2 = Trim(Lire_Ini("PATIENT", "ADR2", "", AppIni))
            sLigne1 = sLigne1 & vbNewLine & sLigne2
            sLigne2 = Trim(Lire_Ini("PATIENT", "CP", "", AppIni)) & " " & Trim(Lire_Ini("PATIENT", "VILLE", "", AppIni))
            sLigne1 = sLigne1 & vbNewLine & sLigne2
            txAdresseHabituelle.Text = sLigne1
        End If

    End Sub


End Class
