' Builds an electronic work-stoppage notice request from card data held in SVJob and from the
' form's controls, sends it through GetAAT.demandefluxaat, and returns that call's string result
' unchanged. AAT_Demande first splits the four semicolon-delimited card strings into arrays. It
' then reads every combo box selection and fills a ContexteBAM envelope and a nested
' AvisArretTravail_SE_AvisArretTravail tree, covering the beneficiary, insurer, activity,
' stoppage, prescriber and insured person. Which optional branches are attached depends on the
' combo values, which compare against literal codes such as "OUI", "NON", "SA", "SE", "TC" and
' "P".
Imports Newtonsoft.Json
Imports System.ServiceModel
Imports WelnoVik
Imports WelnoVik.ServiceAATv2

Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every combo box read below must have a selection: a Nothing SelectedItem casts to Nothing
    ''' and the .Value access then throws. The split arrays must reach the indexes used (TBAssure
    ''' 12, TBBenef 13, TBUser1 7, TBUser2 10), or an IndexOutOfRangeException is raised.
    ''' </summary>
    Public Function AAT_Demande() As String

        Dim AssureAAT As ServiceAATv2.Assure

        Dim UnAvisArretTravail As ServiceAATv2.AvisArretTravail_SE_AvisArretTravail

        Dim TBUser1(), TBUser2(), TBBenef(), TBAssure() As String

        Dim STUser1, STUser2, STVITALEBENEF, STVITALEASSURE, NomComplet, Porteur As String

        Dim Couverture As ServiceAATv2.Couverture

        Dim ContexteBam As ServiceAATv2.ContexteBAM

        Dim DateEnvoi As DateTime

        Dim TypeArret, ALD, Grossesse, TPALD, Nature, TPT, SansEmploi As String

        Dim ReponseStr As String

        Dim SEP As String = ";"

        Dim TypeRech, Accident, PensionGuerre, Statut As String

        ' The leading ";" shifts every field up by one, so index N is the Nth field counted from
        ' 1, and index 0 is always an empty string. For example "A;B" becomes ";A;B", which splits
        ' into "", "A", "B", giving TB(1) = "A".
        STUser1 = ";" & SVJob.CPS_B1
        STUser2 = ";" & SVJob.CPS_B2
        STVITALEBENEF = ";" & SVJob.Vitale_Beneficiaire
        STVITALEASSURE = ";" & SVJob.Vitale_Assure

        TBUser1 = STUser1.Split(SEP)
        TBUser2 = STUser2.Split(SEP)

        TBBenef = STVITALEBENEF.Split(SEP)
        TBAssure = STVITALEASSURE.Split(SEP)

        NomComplet = ""

        ' Each combo holds ValueDescriptionPair items, and only the Value code is sent. The
        ' display text is used only where noted further down.
        TypeArret = CType(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        Nature = CType(CbNature.SelectedItem, ValueDescriptionPair).Value
        TPT = CType(CbTempsPartiel.SelectedItem, ValueDescriptionPair).Value
        TPALD = CType(CbTPALD.SelectedItem, ValueDescriptionPair).Value
        ALD = CType(CbALD.SelectedItem, ValueDescriptionPair).Value
        Grossesse = CType(CbGrossesse.SelectedItem, ValueDescriptionPair).Value

        TypeRech = CType(CbAccident.SelectedItem, ValueDescriptionPair).Value
        PensionGuerre = CType(CbPensionGuerre.SelectedItem, ValueDescriptionPair).Value

        ' CPSEmetteur is a form-level member, not a local. The same emitter object goes into the
        ' context here and into the service call at the end.
        CPSEmetteur = CPS_GetEmetteur()

        ContexteBam = New ServiceAATv2.ContexteBAM
        ContexteBam.Nature = "CTXBAM"
        ContexteBam.Version = "01_02"
        ' A fresh GUID is generated on each call, so two requests never share a context Id.
        ContexteBam.Id = System.Guid.NewGuid.ToString
        DateEnvoi = Date.UtcNow()
        ' The value is formatted and parsed back with the same pattern, which keeps only the
        ' precision that pattern prints (down to "fff" milliseconds). The result is used both as
        ' the context time and as the notice time.
        DateEnvoi = Date.ParseExact(DateEnvoi.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        ContexteBam.Temps = DateEnvoi.ToUniversalTime
        ContexteBam.Emetteur = CPSEmetteur

        Couverture = New ServiceAATv2.Couverture

        ' Fields 10 to 12 of the insured person's card are used twice: here individually as
        ' coverage data, and below concatenated into the insurer's ORGIR.
        Couverture.GrandRegime = TBAssure(10)
        Couverture.CodeCentre = TBAssure(12)
        Couverture.Organisme = TBAssure(11)

        ' assure (AE)
        AssureAAT = New ServiceAATv2.Assure

        ' partie vitale
        Dim Beneficiaire As ServiceAATv2.Beneficiaire
        Beneficiaire = New ServiceAATv2.Beneficiaire

        AssureAAT.Id = New NIR
        AssureAAT.Id.Num = TBAssure(8)
        AssureAAT.Id.Cle = TBAssure(9)

        ' TBBenef(12) is read as yyyyMMdd and rewritten with dashes. For example, "19850314"
        ' becomes "1985-03-14".
        Beneficiaire.DateNai = Microsoft.VisualBasic.Left(TBBenef(12), 4) + "-" + Mid(TBBenef(12), 5, 2) + "-" + Mid(TBBenef(12), 7, 2)

        Beneficiaire.Rang = TBBenef(13)

        ' Any Vitale_Porteur value other than exactly "1", including an empty string, is sent as
        ' "0".
        If (SVJob.Vitale_Porteur = "1") Then
            Beneficiaire.Porteur = "1"
        Else
            Beneficiaire.Porteur = "0"
        End If

        ContexteBam.COUVERTURE = Couverture

        UnAvisArretTravail = New ServiceAATv2.AvisArretTravail_SE_AvisArretTravail
        With UnAvisArretTravail
            .Identification = "AAT-LPS"
            .Temps = DateEnvoi.ToUniversalTime
            .Type = CType(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
            .Info = "O"

            Dim UnBeneficiaire As New ServiceAATv2.Beneficiaire_SE_AvisArretTravail 'Informations sur le bénéficiaire
            With UnBeneficiaire
                .NIR = TBAssure(8)
                ' The net effect of the next three lines is that NomFamille takes field 2 when it
                ' is non-blank, otherwise field 1, and NomUsage takes field 1 when it is
                ' non-blank. With field 1 = "DUPONT" and field 2 = "MARTIN", NomFamille is MARTIN
                ' and NomUsage is DUPONT. With field 2 blank, both are DUPONT.
                If Trim$(TBBenef(1)) <> "" Then .NomFamille = TBBenef(1) Else .NomFamille = TBBenef(2)
                If TBBenef(2).Trim <> "" Then .NomFamille = TBBenef(2)
                If TBBenef(1).Trim <> "" Then .NomUsage = TBBenef(1)
                .Prenom = TBBenef(3)
                .Qualite = "00"
                .DateNai = TBBenef(12)
                .DateNai = Microsoft.VisualBasic.Left(TBBenef(12), 4) + "-" + Mid(TBBenef(12), 5, 2) + "-" + Mid(TBBenef(12), 7, 2)
                'Informations complémentaires sur le bénéficiaire
                If TabAdresse.SelectedTab Is TabPageAutreAdresse Then
                    ' The visit address and phone number are sent only while the alternate-address
                    ' tab is the selected tab. Otherwise both stay Nothing.
                    .AdresseVisite = New ServiceAATv2.AdresseDetail_SE_AvisArretTravail 'Eventuelle adresse de visite
                    .AdresseVisite.CodePostal = txCP.Text
                    .AdresseVisite.Localite = txVille.Text
                    .AdresseVisite.NomVoie = txVoie.Text
                    ' Sub-parts are joined with "|" even when they are empty. A blank building and
                    ' residence code "12" gives "|12".
                    .AdresseVisite.Complement = txBatiment.Text & "|" & txCodeResidence.Text
                    .AdresseVisite.PointRemise = txEscalier.Text & "|" & txEtage.Text & "|" & txAppartement.Text
                    .Telephone = New ServiceAATv2.Telecommunication_SE_AvisArretTravail
                    .Telephone.Numero = txTel.Text
                End If
            End With

            Dim UnAssureur As New ServiceAATv2.Assureur_SE_AvisArretTravail
            ' The insurer code is the concatenation of card fields 10, 11 and 12 followed by a
            ' literal "0". For example, "01" & "123" & "4567" gives "0112345670".
            UnAssureur.ORGIR = TBAssure(10) & TBAssure(11) & TBAssure(12) & "0"
            UnBeneficiaire.Assureur = UnAssureur

            Dim UneActivite As New ServiceAATv2.Activite_SE_AvisArretTravail 'Informations sur la situation professionnelle du patient
            With UneActivite
                Statut = CType(CbStatut.SelectedItem, ValueDescriptionPair).Value
                .Statut = Statut
                ' Only "SA" attaches an employer, and only "SE" sends an end date with
                ' FinSpecified set. Any other status sends the bare Statut code.
                Select Case Statut
                    Case "SA"
                        Dim UnEmployeur As New ServiceAATv2.Employeur_SE_AvisArretTravail
                        With UnEmployeur
                            .RaisonSociale = txRaisonSociale.Text
                            Dim UneAdresse As New ServiceAATv2.AdresseLigne_SE_AvisArretTravail
                            UneAdresse.Ligne = txAdresseEmployeur1.Text
                            .Adresse = UneAdresse
                            Dim UnTel As New ServiceAATv2.Telecommunication_SE_AvisArretTravail
                            UnTel.Numero = txTelEmployeur.Text
                            .Telephone = UnTel
                            Dim UnMail As New ServiceAATv2.Telecommunication_SE_AvisArretTravail
                            UnMail.Numero = txMailEmployeur.Text
                            .Email = UnMail
                        End With
                        UnAvisArretTravail.Employeur = UnEmployeur

                    ' In this branch, SansEmploi holds the no-employment reason. The same variable
                    ' is reused further down for the exit options.
                    Case "SE"
                        SansEmploi = CType(CbSansEmploi.SelectedItem, ValueDescriptionPair).Value
                        .Fin = DTSE.Value.ToUniversalTime
                        .FinSpecified = True
                        .Info = SansEmploi
                End Select
            End With
            UnBeneficiaire.Activite = UneActivite

            Dim UnArretdeTravail As New ServiceAATv2.ArretDeTravail_SE_AvisArretTravail
            UnArretdeTravail.Nature = Nature

            ' A "TC" nature combined with part-time therapeutic work ("OUI") is sent as "TCP".
            ' Every other nature passes through unchanged.
            If UnArretdeTravail.Nature = "TC" AndAlso TPT = "OUI" Then
                UnArretdeTravail.Nature = "TCP"
            End If
            UnArretdeTravail.DateDeb = DTDEBUTARRET.Value.ToUniversalTime
            UnArretdeTravail.DateFin = DTFINARRET.Value.ToUniversalTime

            'Circonstance de l'arrêt
            Dim Circonstance1 As New ServiceAATv2.Circonstance_SE_AvisArretTravail
            Circonstance1.Nature = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
            Circonstance1.Nature.Q = "AT"
            ' The accident flag maps "OUI" to "O" and "NON" to "N". Any other value leaves
            ' Nature.Value unset. Only "O" carries an accident date.
            Accident = CType(CbAccident.SelectedItem, ValueDescriptionPair).Value
            Select Case Accident
                Case "OUI"
                    Circonstance1.Nature.Value = "O"
                    Circonstance1.Date = DTAccident.Value.ToUniversalTime
                    Circonstance1.DateSpecified = True
                Case "NON"
                    Circonstance1.Nature.Value = "N"
            End Select

            Dim circonstance2 As New ServiceAATv2.Circonstance_SE_AvisArretTravail
            circonstance2.Nature = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
            circonstance2.Nature.Q = "CU"
            Accident = CType(CbCureThermale.SelectedItem, ValueDescriptionPair).Value
            Select Case Accident
                Case "OUI"
                    circonstance2.Nature.Value = "O"
                Case "NON"
                    circonstance2.Nature.Value = "N"
            End Select

            Dim circonstance3 As New ServiceAATv2.Circonstance_SE_AvisArretTravail
            circonstance3.Nature = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
            circonstance3.Nature.Q = "PG"
            Accident = CType(CbPensionGuerre.SelectedItem, ValueDescriptionPair).Value
            Select Case Accident
                Case "OUI"
                    circonstance3.Nature.Value = "O"
                Case "NON"
                    circonstance3.Nature.Value = "N"
            End Select

            ' A VB array bound is the upper index, so Dim Circonstance(3) has slots 0 to 3. Only
            ' slots 0 to 2 are filled, and slot 3 stays Nothing.
            Dim Circonstance(3) As ServiceAATv2.Circonstance_SE_AvisArretTravail
            UnArretdeTravail.Circonstance = Circonstance

            UnArretdeTravail.Circonstance(0) = Circonstance1
            UnArretdeTravail.Circonstance(1) = circonstance2
            UnArretdeTravail.Circonstance(2) = circonstance3

            'Maladies ouvrant droit
            Dim Maladie1 As New ServiceAATv2.Maladie_SE_AvisArretTravail
            Maladie1.Classe = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
            Maladie1.Classe.Q = "A"
            ' The ALD and pregnancy flags use the same OUI/NON to O/N mapping as the
            ' circumstances, under qualifiers "A" and "G".
            Select Case ALD
                Case "OUI"
                    Maladie1.Classe.Value = "O"
                Case "NON"
                    Maladie1.Classe.Value = "N"
            End Select

            Dim Maladie2 As New ServiceAATv2.Maladie_SE_AvisArretTravail
            Maladie2.Classe = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
            Maladie2.Classe.Q = "G"
            Select Case Grossesse
                Case "OUI"
                    Maladie2.Classe.Value = "O"
                Case "NON"
                    Maladie2.Classe.Value = "N"
            End Select

            'Maladie complémentaire pour temps partiel thérapeutique
            If TPT = "OUI" Then
                ' The third disease entry, qualifier "P", exists only when part-time work is
                ' "OUI". That changes the array size between the two branches.
                Dim Maladie3 As New ServiceAATv2.Maladie_SE_AvisArretTravail
                Maladie3.Classe = New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
                Maladie3.Classe.Q = "P"
                Select Case TPALD
                    Case "OUI"
                        Maladie3.Classe.Value = "O"
                    Case "NON"
                        Maladie3.Classe.Value = "N"
                End Select
                ' This branch declares slots 0 to 3 and fills 0 to 2, while the Else branch
                ' declares slots 0 to 2 and fills 0 and 1. In both cases the last slot stays
                ' Nothing.
                Dim Maladie(3) As ServiceAATv2.Maladie_SE_AvisArretTravail
                UnArretdeTravail.Maladie = Maladie
                UnArretdeTravail.Maladie(0) = Maladie1
                UnArretdeTravail.Maladie(1) = Maladie2
                UnArretdeTravail.Maladie(2) = Maladie3
            Else
                Dim Maladie(2) As ServiceAATv2.Maladie_SE_AvisArretTravail
                UnArretdeTravail.Maladie = Maladie
                UnArretdeTravail.Maladie(0) = Maladie1
                UnArretdeTravail.Maladie(1) = Maladie2
            End If

            'Si ALD cocher on indique la pathologie
            If ALD = "OUI" Then
                ' With ALD set to "OUI", the only argument sent is the trimmed complement text,
                ' with no code or label.
                Dim Argument As New ServiceAATv2.Argument_SE_AvisArretTravail
                Argument.Info = txComplementMotif.Text.Trim
                Dim Arguments(1) As ServiceAATv2.Argument_SE_AvisArretTravail
                UnArretdeTravail.Argument = Arguments
                UnArretdeTravail.Argument(0) = Argument
            Else
                If ALD <> "OUI" And Grossesse <> "OUI" Then
                    'Motif d'arrêt
                    Dim Argument2 As New ServiceAATv2.Argument_SE_AvisArretTravail
                    ' BtMotif.Tag must hold at least "code;codification", or TbCom(1) throws. A
                    ' Tag of "ABC;999" sends Code "ABC" with no Codification. A Tag of "ABC;12"
                    ' sends both. When ALD is not "OUI" but pregnancy is "OUI", no argument is
                    ' attached at all.
                    Dim TbCom As String() = BtMotif.Tag.ToString.Split(";"c)

                    Argument2.Code = TbCom(0)
                    If TbCom(1) <> "999" Then
                        Argument2.Codification = TbCom(1)
                    End If
                    Argument2.Libelle = BtMotif.Text
                    ' The Info field is set only when the complement text is non-blank after
                    ' trimming.
                    If txComplementMotif.Text.Trim <> "" Then
                        Argument2.Info = txComplementMotif.Text.Trim
                    End If
                    Dim Arguments(1) As ServiceAATv2.Argument_SE_AvisArretTravail
                    UnArretdeTravail.Argument = Arguments
                    UnArretdeTravail.Argument(0) = Argument2
                End If

            End If

            ' The resumption-of-activity dates come from the part-time pickers and are sent only
            ' when part-time work is "OUI".
            If TPT = "OUI" Then
                'Reprise d'activité
                Dim RepriseActivite As New ServiceAATv2.RepriseActivite_SE_AvisArretTravail
                UnArretdeTravail.RepriseActivite = RepriseActivite
                UnArretdeTravail.RepriseActivite.Date = DTDEBUTTP.Value.ToUniversalTime
                UnArretdeTravail.RepriseActivite.DateFin = DTFINTP.Value.ToUniversalTime
            End If

            UnBeneficiaire.ArretDeTravail = UnArretdeTravail

            'informations de sortie (statut SA obligatoire)  
            If Nature <> "TP" Then
                ' Exit information is skipped entirely for nature "TP". Standard exit is sent when
                ' CbSortieAuto is "OUI". The exception block is sent when CbRestrictionHoraire is
                ' "NON".
                SansEmploi = CType(CbSortieAuto.SelectedItem, ValueDescriptionPair).Value
                If SansEmploi = "OUI" Then
                    UnBeneficiaire.SortieStandard = New ServiceAATv2.InformationSortie_SE_AvisArretTravail
                    UnBeneficiaire.SortieStandard.Date = DTSORTIEAUTO.Value.ToUniversalTime
                End If
                SansEmploi = CType(CbRestrictionHoraire.SelectedItem, ValueDescriptionPair).Value
                If SansEmploi = "NON" Then
                    UnBeneficiaire.SortieException = New ServiceAATv2.InformationSortie_SE_AvisArretTravail
                    UnBeneficiaire.SortieException.Date = DTSORTIEEXCEPTION.Value.ToUniversalTime
                    ' The array New Argument_SE_AvisArretTravail(1) {} has slots 0 and 1. Only
                    ' slot 0 is filled, with the exception reason text.
                    UnBeneficiaire.SortieException.Argument = New ServiceAATv2.Argument_SE_AvisArretTravail(1) {}
                    UnBeneficiaire.SortieException.Argument(0) = New ServiceAATv2.Argument_SE_AvisArretTravail
                    UnBeneficiaire.SortieException.Argument(0).Info = txMotifSortieException.Text
                End If

            End If
            UnAvisArretTravail.Beneficiaire = UnBeneficiaire

            Dim Prescripteur As New ServiceAATv2.Prescripteur_SE_AvisArretTravail
            With Prescripteur
                .Nom = TBUser1(6)
                .Prenom = TBUser1(7)
                Dim Identite1 As New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
                Identite1.Q = "PSAM"
                ' The PSAM identity concatenates fields 9 and 10 of the second CPS block with no
                ' separator.
                Identite1.Value = TBUser2(9) + TBUser2(10)
                ' When field 2 of the first CPS block is "6" or "8", an RPPS identity from field 3
                ' is added after the PSAM entry. Otherwise PSAM is the only identity filled.
                Select Case TBUser1(2)
                    Case "6", "8"
                        Dim Identite(2) As ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
                        .Identite = Identite
                        .Identite(0) = Identite1
                        Dim Identite2 As New ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
                        Identite2.Q = "RPPS"
                        Identite2.Value = TBUser1(3)
                        .Identite(1) = Identite2
                    Case Else
                        Dim Identite(1) As ServiceAATv2.CodeStringQualifie_SE_AvisArretTravail
                        .Identite = Identite
                        .Identite(0) = Identite1
                End Select

                ' A framework (Cadre) is built only for stoppage type "P". Its code always comes
                ' from CbProlongePar.
                TypeArret = CType(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
                If TypeArret = "P" Then
                    .Cadre = New ServiceAATv2.Cadre_SE_AvisArretTravail
                    TypeArret = CType(CbProlongePar.SelectedItem, ValueDescriptionPair).Value
                    Select Case TypeArret
                        ' For code "8", the label is the free text in txAutreMed. For any other
                        ' code, the label is the combo's displayed text.
                        Case "8"
                            .Cadre.Code = TypeArret
                            .Cadre.Libelle = txAutreMed.Text
                        Case Else
                            .Cadre.Code = TypeArret
                            .Cadre.Libelle = CbProlongePar.Text
                    End Select
                End If
            End With
            UnAvisArretTravail.Prescripteur = Prescripteur

            UnAvisArretTravail.Assure = New ServiceAATv2.Assure_SE_AvisArretTravail
            UnAvisArretTravail.Assure.NIR = TBAssure(8)
        End With

        ' Appel du service métier
        ReponseStr = GetAAT.demandefluxaat(CPSEmetteur, ContexteBam, UnAvisArretTravail, SVJob.AppPath & "\reponsedemandeaat.xml", RazCodePorteurCPS, "", SVJob.GuidInstallation)

        ' ReponseStr is returned exactly as GetAAT.demandefluxaat produced it. The
        ' reponsedemandeaat.xml path under SVJob.AppPath, RazCodePorteurCPS and the installation
        ' GUID were all passed through to that call unchanged.
        Return ReponseStr

    End Function


End Class
