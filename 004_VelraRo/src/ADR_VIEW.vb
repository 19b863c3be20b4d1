' Checks that the card reader still holds the initial CPS and Vitale cards, sends an ADR request
' built from the card strings in SVJob through WelnoVik.GetADR, and turns the response into a text
' file of numbered lines plus an HTML page shown in Web1. On load, ADR_Init fills the form and
' ADR_CheckCartes runs the card check. BtADR_Click checks the cards again, rebuilds Vitale_Assure
' from the text boxes and calls ADR_DemandeFlux. On success, ADR_DemandeFlux passes the service's
' response file to ADR_AnalyseFlux, which loads it, writes FichierRetour through ADR_Reponse2GRP
' and renders adr.xml through adr.xsl. A file picked in txFichier goes through the ADR_FluxCNDA
' parser instead, and ADR_VOIR only displays FichierEntree. All working files have fixed names
' under SVJob.AppPath, so each run overwrites the previous ones.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Xsl
Imports System.Text
Imports System.IO

''' <summary>
''' The methods share state through the fields below and through SVJob. Controls such as Web1,
''' txFichier, DateRef and the tx text boxes are read and written directly by the methods, not
''' passed as arguments.
''' </summary>
Public Class ADR_VIEW
    ''' <summary>
    ''' FichierEntree is the response file ADR_VOIR displays; when it is empty, the Load handler
    ''' reads the cards and fills the form instead. FichierRetour is the path ADR_Reponse2GRP
    ''' overwrites, so it must be set before any response is analysed.
    ''' </summary>
    Public FichierEntree, FichierRetour As String
    ''' <summary>
    ''' Serial numbers stored only by ADR_CheckCartes when its First argument is nonzero; the Load
    ''' handler resets both to empty strings.
    ''' </summary>
    Private NumSerieCPS, NumSerieVitale As String
    ''' <summary>
    ''' Filled by ADR_Init from CPS_B1 and CPS_B2. Medecin_Adeli becomes the request emitter once
    ''' BtADR_Click puts a "0" in front of it.
    ''' </summary>
    Private Medecin_Nom, Medecin_PNom, Medecin_Adeli As String
    ''' <summary>
    ''' Set to True only in ADR_CheckCartes, after the user agrees to reinsert the CPS card. Nothing
    ''' here resets it, so every later request from the same form passes True to demandefluxadr.
    ''' </summary>
    Private RazCodePorteurCPS As Boolean = False

    ''' <summary>
    ''' Returns -1 to let the caller go on and 0 when the operation must stop; both callers close
    ''' the form on 0. verifcps and verifvitale each answer with a ';'-separated string: element 0
    ''' is taken as a serial number and element 1 as a state word, so each answer needs at least two
    ''' fields or the indexing throws. With First nonzero the method only stores the two serials and
    ''' returns -1 without looking at any state.
    ''' </summary>
    Function ADR_CheckCartes(First As Integer) As Integer
        Dim B12(), B6() As String
        ' Both queries use the serials recorded in SVJob for the initial cards, so the reader is
        ' compared with those cards and not with whatever card it held last time.
        Dim Reponse As String = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
        Dim ReponseVitale As String
        ' Split on ';' keeps every field in place, e.g. "S1;Present" gives {"S1", "Present"}.
        B12 = Reponse.Split(";")
        Dim msg As String = ""
        ReponseVitale = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
        B6 = ReponseVitale.Split(";")

        ' First nonzero: only element 0 of each answer is kept, e.g. "S1;Absent" stores "S1" even
        ' though the card is absent.
        If First <> 0 Then
            NumSerieCPS = B12(0)
            NumSerieVitale = B6(0)
        Else
            ' CPS state: Present and Identique fall through with nothing to do, while Absent and
            ' Different give the user one chance to reinsert the initial card. Any other word
            ' aborts and shows that word. A CPS failure returns 0 before the Vitale answer is
            ' examined.
            Select Case B12(1)
                Case "Present", "Identique"

                Case "Different", "Absent"
                    If B12(1) = "Absent" Then
                        msg = "Attention la carte CPS est absente du lecteur !"
                    Else
                        msg = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                    End If
                    msg += vbCrLf & "Veuillez insérer la carte CPS initiale ou bien annuler cette opération."
                    ' Cancel returns 0 at once. OK re-queries the reader a single time, so a card
                    ' that is still wrong after this one retry aborts the operation.
                    If MsgBox(msg, vbCritical + vbOKCancel + vbQuestion, "Insérer la carte CPS initiale") = MsgBoxResult.Cancel Then
                        Return (0)
                    End If
                    ' Set before the re-query, so it stays True even if the retry then fails.
                    RazCodePorteurCPS = True
                    ' Same initial serial as the first query; the new answer replaces B12 so the
                    ' inner Select sees the fresh state.
                    Reponse = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
                    B12 = Reponse.Split(";")
                    Select Case B12(1)
                        Case "Present", "Identique"

                        Case Else
                            If B12(1) = "Absent" Then
                                msg = "Attention la carte CPS est absente du lecteur !"
                            Else
                                msg = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                            End If
                            msg += vbCrLf & "Opération abandonnée !"
                            MsgBox(msg, vbExclamation, "Opération abandonnée")
                            Return (0)
                    End Select
                Case Else
                    ' Reached for any state word other than the four handled ones; the raw word is
                    ' shown so the reader error can be identified.
                    MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte CPS état  : " & B12(1), vbExclamation, "Opération abandonnée")
                    Return (0)
            End Select

            ' Vitale state, handled like the CPS one except for the PasDeCarteVitale case below.
            Select Case B6(1)
                Case "Present", "Identique"

                Case "Absent", "Different"
                    ' When PasDeCarteVitale is true, an absent Vitale card is accepted at once
                    ' with -1 and no prompt. A Different card still triggers the prompt even then.
                    If B6(1) = "Absent" AndAlso PasDeCarteVitale Then
                        Return (-1)
                    End If
                    If B6(1) = "Absent" Then
                        msg = "Attention la carte Vitale est absente du lecteur !"
                    Else
                        msg = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                    End If
                    msg += vbCrLf & "Veuillez insérer la carte Vitale initiale ou bien annuler cette opération."
                    If MsgBox(msg, vbCritical + vbOKCancel + vbQuestion, "Insérer la carte Vitale initiale") = MsgBoxResult.Cancel Then
                        Return (0)
                    End If
                    ' Single retry with the initial Vitale serial, mirroring the CPS retry; a
                    ' second failure returns 0.
                    ReponseVitale = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
                    B6 = ReponseVitale.Split(";")
                    Select Case B6(1)
                        Case "Present", "Identique"

                        Case Else
                            If B6(1) = "Absent" Then
                                msg = "Attention la carte Vitale est absente du lecteur !"
                            Else
                                msg = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                            End If
                            msg += vbCrLf & "Opération abandonnée !"
                            MsgBox(msg, vbExclamation, "Opération abandonnée")
                            Return (0)
                    End Select
                Case Else
                    ' Unknown Vitale state word: abort with the word in the message.
                    MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte Vitale état : " & B6(1), vbExclamation, "Opération abandonnée")
                    Return (0)
            End Select
        End If
        ' Reached when First is nonzero, or when both cards end up Present or Identique, possibly
        ' after a retry.
        Return (-1)
    End Function

    ''' <summary>
    ''' Shows a stored response without calling the service. FichierEntree is read with
    ''' XmlSerializer, written back to adr.xml in the serializer's own layout, then transformed by
    ''' adr.xsl into adr.html, which Web1 displays. Unlike ADR_AnalyseFlux, it does not write
    ''' FichierRetour.
    ''' </summary>
    Sub ADR_VOIR()
        Dim SortieXML, SortieXSL, SortieHtml As String

        PanelTop.Visible = False
        SortieXML = SVJob.AppPath & "\adr.xml"
        SortieXSL = SVJob.AppPath & "\adr.xsl"

        SortieHtml = SVJob.AppPath & "\adr.html"

        ' Deserialisation drops elements the Reponse_SE_INFO_ADR type does not map, so the page
        ' only shows what the type holds.
        Dim serializer As New XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR))
        ' FileMode.Open throws if FichierEntree does not exist. The Finally releases the file even
        ' when Deserialize fails on malformed XML.
        Dim filestream As FileStream = New FileStream(FichierEntree, FileMode.Open)
        Dim RetourBE As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR
        Try
            RetourBE = serializer.Deserialize(filestream)
        Finally
            filestream.Dispose()
        End Try

        Dim Xmlfile As New XmlDocument
        ' Re-serialising means the stylesheet always sees the element layout of
        ' Reponse_SE_INFO_ADR, whatever prefixes or extra elements the input file carried.
        Dim Serialise As New XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR))
        ' FileMode.Create truncates the previous adr.xml. The stream has to be disposed before
        ' Xmlfile.Load reopens the same path.
        Dim filestream2 As FileStream = New FileStream(SortieXML, FileMode.Create)
        Serialise.Serialize(filestream2, RetourBE)
        filestream2.Dispose()
        Xmlfile.Load(SortieXML)

        Dim xmlRdr As XmlNodeReader = New XmlNodeReader(Xmlfile)
        Dim xslt As New XslCompiledTransform
        ' adr.xsl must exist in SVJob.AppPath; Load throws otherwise, before any HTML is written.
        xslt.Load(SortieXSL)

        Dim stringWriter As StringBuilder = New StringBuilder()
        Dim writerSettings As XmlWriterSettings = New XmlWriterSettings
        writerSettings.ConformanceLevel = ConformanceLevel.Auto
        ' The writer takes its settings from the stylesheet's xsl:output, so the output method and
        ' encoding are decided by adr.xsl.
        Dim writer2 As XmlWriter = XmlWriter.Create(stringWriter, xslt.OutputSettings)
        ' The XmlUrlResolver lets document() calls inside the stylesheet load other files.
        xslt.Transform(xmlRdr, Nothing, writer2, New XmlUrlResolver())

        ' WriteAllText replaces adr.html, and Web1 then navigates to that file path so the new
        ' page is loaded.
        File.WriteAllText(SortieHtml, stringWriter.ToString())
        Web1.Navigate(SortieHtml)

    End Sub

    ''' <summary>
    ''' Fills the practitioner fields and the form's text boxes from the ';'-separated strings in
    ''' SVJob. Each string gets a leading ';' so that after Split the first field lands at index 1:
    ''' "A;B" becomes ";A;B" and splits to {"", "A", "B"}. The indexes below are therefore 1-based
    ''' field positions, the same ones ADR_DemandeFlux reads. A string with fewer fields than the
    ''' highest index used (6 for CPS_B1, 9 for CPS_B2, 12 for Vitale_Assure, 13 for
    ''' Vitale_Beneficiaire) raises IndexOutOfRangeException.
    ''' </summary>
    Sub ADR_Init()
        Dim GRP_B1, GRP_B2, GRP_B6_Beneficiaire, GRP_B6_Assure, Sep As String
        Dim TGRP_B1(), TGRP_B2(), TGRP_B6_Beneficiaire(), TGRP_B6_Assure() As String

        GRP_B1 = ";" & SVJob.CPS_B1
        GRP_B2 = ";" & SVJob.CPS_B2
        GRP_B6_Beneficiaire = ";" & SVJob.Vitale_Beneficiaire
        GRP_B6_Assure = ";" & SVJob.Vitale_Assure
        Sep = ";"
        TGRP_B1 = GRP_B1.Split(Sep)
        TGRP_B2 = GRP_B2.Split(Sep)
        TGRP_B6_Beneficiaire = GRP_B6_Beneficiaire.Split(Sep)
        TGRP_B6_Assure = GRP_B6_Assure.Split(Sep)
        Medecin_Nom = TGRP_B1(5)
        Medecin_PNom = TGRP_B1(6)
        ' + on two Strings joins them rather than adding, so fields "12" and "3" give "123".
        Medecin_Adeli = TGRP_B2(8) + TGRP_B2(9)
        ' Fields 1 and 3 of Vitale_Beneficiaire fill the name boxes. The boxes are only displayed;
        ' ADR_DemandeFlux rebuilds the beneficiary from SVJob.Vitale_Beneficiaire, not from these
        ' boxes.
        txNom.Text = TGRP_B6_Beneficiaire(1)
        txPrenom.Text = TGRP_B6_Beneficiaire(3)
        ' Regime, centre, caisse, NIR and key come from positions 10, 12, 11, 8 and 9. BtADR_Click
        ' writes the edited boxes back to exactly these positions.
        txRegime.Text = TGRP_B6_Assure(10)
        txCentre.Text = TGRP_B6_Assure(12)
        txCaisse.Text = TGRP_B6_Assure(11)
        txNIR.Text = TGRP_B6_Assure(8)
        txCle.Text = TGRP_B6_Assure(9)
        ' Shown as stored; ADR_DemandeFlux reads the same field as eight characters in YYYYMMDD
        ' order.
        txDateNaissance.Text = TGRP_B6_Beneficiaire(12)
        txRang.Text = TGRP_B6_Beneficiaire(13)
        ' BtADR_Click copies the picker's value back to SVJob.DateReference before sending.
        DateRef.Value = SVJob.DateReference
        AbsenceVitale.Checked = PasDeCarteVitale
    End Sub

    ''' <summary>
    ''' Builds the context and request objects from the SVJob card strings, saves a copy of the
    ''' request as demandeadr.xml and calls WelnoVik.GetADR.demandefluxadr. On success it hands the
    ''' response file to ADR_AnalyseFlux. Returns "OK" or "NOK". SOAP faults and web errors are
    ''' shown to the user and turned into "NOK". Other exceptions propagate to the caller, including
    ''' index or parse errors raised while building the request before the Try.
    ''' </summary>
    Function ADR_DemandeFlux(Emetteur As String)
        Dim TGRP_B1(), TGRP_B2(), TGRP_B6_Beneficiaire(), TGRP_B6_Assure() As String
        Dim GRP_B1, GRP_B2, GRP_B6_Beneficiaire, GRP_B6_Assure, Sep As String
        Dim ss_compte() As String

        GRP_B1 = ";" & SVJob.CPS_B1
        GRP_B2 = ";" & SVJob.CPS_B2
        GRP_B6_Beneficiaire = ";" & SVJob.Vitale_Beneficiaire
        GRP_B6_Assure = ";" & SVJob.Vitale_Assure
        Sep = ";"
        ' Same leading-';' scheme as ADR_Init, so indexes are 1-based field positions.
        ' StringSplitOptions.None keeps empty fields, which the fixed positions depend on: ";;X"
        ' splits into three elements with X at index 2.
        TGRP_B1 = GRP_B1.Split({Sep}, StringSplitOptions.None)
        TGRP_B2 = GRP_B2.Split({Sep}, StringSplitOptions.None)
        TGRP_B6_Beneficiaire = GRP_B6_Beneficiaire.Split({Sep}, StringSplitOptions.None)
        TGRP_B6_Assure = GRP_B6_Assure.Split({Sep}, StringSplitOptions.None)

        Dim DemandeADR As New WelnoVik.ServiceADR.Requete_SE_REQ_ADR
        Dim ContexteADR As New WelnoVik.ServiceADR.ContexteBAM
        ContexteADR.Nature = "CTXBAM"
        ContexteADR.Version = "1.0"
        ' A new GUID on every call, so repeated requests from the same form carry distinct context
        ' Ids.
        ContexteADR.Id = Guid.NewGuid.ToString
        Dim dateTemps, dateTempsUTC As DateTime
        dateTempsUTC = DateTime.UtcNow
        dateTempsUTC = DateTime.ParseExact(dateTempsUTC.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        ContexteADR.Temps = dateTempsUTC.ToUniversalTime
        ' BtADR_Click passes "0" followed by Medecin_Adeli here.
        ContexteADR.Emetteur = Emetteur
        Dim Versement As New WelnoVik.ServiceADR.Couverture
        ' Positions 10, 12 and 11 of Vitale_Assure give regime, centre and organisme, matching
        ' txRegime, txCentre and txCaisse in ADR_Init.
        Versement.GrandRegime = TGRP_B6_Assure(10)
        Versement.CodeCentre = TGRP_B6_Assure(12)
        Versement.Organisme = TGRP_B6_Assure(11)
        Dim Assure As New WelnoVik.ServiceADR.Assure
        ' The assured NIR number and key come from positions 8 and 9, the same ones BtADR_Click
        ' fills from txNIR and txCle.
        Assure.Id = New WelnoVik.ServiceADR.NIR
        Assure.Id.Num = TGRP_B6_Assure(8)
        Assure.Id.Cle = TGRP_B6_Assure(9)
        Dim Beneficiaire As New WelnoVik.ServiceADR.Beneficiaire
        ' Field 12 is read as YYYYMMDD: Left(,4) takes the year, Mid(,5,2) the month and Mid(,7,2)
        ' the day, giving YYYY-MM-DD. A shorter field gives a truncated string rather than an
        ' error, because Left and Mid stop at the end of the string.
        Beneficiaire.DateNai = Microsoft.VisualBasic.Left(TGRP_B6_Beneficiaire(12), 4) & "-" & Mid(TGRP_B6_Beneficiaire(12), 5, 2) & "-" & Mid(TGRP_B6_Beneficiaire(12), 7, 2)
        Beneficiaire.Rang = TGRP_B6_Beneficiaire(13)
        Dim NirCertifie As String
        ' Only the first eight characters of field 11 matter here. If they are eight zeros, the
        ' Replace leaves "" and the beneficiary is sent without a certified NIR; an empty field
        ' also gives "". Any other value keeps the NIR block, with number and key from fields 9
        ' and 10.
        NirCertifie = Microsoft.VisualBasic.Left(TGRP_B6_Beneficiaire(11), 8)
        NirCertifie = NirCertifie.Replace("00000000", "")
        If NirCertifie <> "" Then
            Beneficiaire.Nir = New WelnoVik.ServiceADR.NIRCertifie
            Beneficiaire.Nir.Num = TGRP_B6_Beneficiaire(9)
            Beneficiaire.Nir.Cle = TGRP_B6_Beneficiaire(10)
            ' The certification date reuses the YYYYMMDD split on field 11.
            Beneficiaire.Nir.DateCertification = Microsoft.VisualBasic.Left(TGRP_B6_Beneficiaire(11), 4) & "-" & Mid(TGRP_B6_Beneficiaire(11), 5, 2) & "-" & Mid(TGRP_B6_Beneficiaire(11), 7, 2)
            ' DateCertificationSpecified must be True, or XmlSerializer leaves DateCertification
            ' out of the request.
            Beneficiaire.Nir.DateCertificationSpecified = True
        End If

        ' Only the exact string "1" marks the beneficiary as the card holder; anything else,
        ' including an empty value, sends "0".
        If SVJob.Vitale_Porteur = "1" Then
            Beneficiaire.Porteur = "1"
        Else
            Beneficiaire.Porteur = "0"
        End If
        Versement.BENEFICIAIRE = Beneficiaire
        Versement.ASSURE = Assure
        ContexteADR.COUVERTURE = Versement
        Dim BenefSoins As New WelnoVik.ServiceADR.BeneficiaireDeSoins_SE_REQ_ADR
        ' Same condition as for Beneficiaire.Nir, so both parts of the request either carry the
        ' certified NIR or both omit it.
        If NirCertifie <> "" Then
            BenefSoins.NIRcertifie = New WelnoVik.ServiceADR.Matricule_SE_REQ_ADR
            BenefSoins.NIRcertifie.Num = TGRP_B6_Beneficiaire(9)
            BenefSoins.NIRcertifie.Cle = TGRP_B6_Beneficiaire(10)
        End If
        ' Same YYYYMMDD to YYYY-MM-DD conversion as Beneficiaire.DateNai.
        BenefSoins.DatedeNaissance = Microsoft.VisualBasic.Left(TGRP_B6_Beneficiaire(12), 4) & "-" & Mid(TGRP_B6_Beneficiaire(12), 5, 2) & "-" & Mid(TGRP_B6_Beneficiaire(12), 7, 2)
        BenefSoins.SituationAdministrativeAMO = New WelnoVik.ServiceADR.SituationAdministrativeAMO_SE_REQ_ADR
        BenefSoins.SituationAdministrativeAMO.RangdeNaissance = TGRP_B6_Beneficiaire(13)
        BenefSoins.Assure = New WelnoVik.ServiceADR.Assure_SE_REQ_ADR
        BenefSoins.Assure.NIRassure = New WelnoVik.ServiceADR.Matricule_SE_REQ_ADR
        ' Copied from Assure.Id, so the context and the request carry the same assured NIR pair.
        BenefSoins.Assure.NIRassure.Num = Assure.Id.Num
        BenefSoins.Assure.NIRassure.Cle = Assure.Id.Cle
        DemandeADR.BeneficiaireDeSoins = BenefSoins
        ' DateReference must be in dd/MM/yyyy form; any other layout throws FormatException here,
        ' outside the Try, so the caller gets the exception. BtADR_Click fills it with
        ' ToShortDateString, so the running culture's short date has to produce that layout.
        dateTemps = Date.ParseExact(SVJob.DateReference, "dd/MM/yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo)
        DemandeADR.DatedeReference = dateTemps
        Dim serializer As New XmlSerializer(GetType(WelnoVik.ServiceADR.Requete_SE_REQ_ADR))
        ' Overwritten on every call; the service receives the objects themselves, not this file.
        Dim filestream As FileStream = New FileStream(SVJob.AppPath & "\demandeadr.xml", FileMode.Create)
        serializer.Serialize(filestream, DemandeADR)
        filestream.Dispose()

        Try
            Dim EtatCarteVitale, RetourADR As String

            ' Built from CPS_B2, which must then have at least 14 fields: fields 9 and 10 are
            ' joined, then field 14 follows, each part ending with ';'. With fields "A", "B" and
            ' "C" the value is "AB;C;".
            EtatCarteVitale = TGRP_B2(9) & TGRP_B2(10) & ";" & TGRP_B2(14) & ";"
            If AbsenceVitale.Checked = True Then
                ' Clears the shared serial itself, not a local copy, so later ADR_CheckCartes
                ' calls also query verifvitale with an empty serial.
                SVJob.NumSerieVitaleInitiale = ""
            End If
            ' The service writes its response to reponselireadr.xml under AppPath. It returns a
            ' ';'-separated status: "OK" first on success, or "NOK;code;label".
            RetourADR = WelnoVik.GetADR.demandefluxadr(Emetteur, ContexteADR, DemandeADR, SVJob.AppPath & "\reponselireadr.xml", RazCodePorteurCPS, SVJob.NumSerieVitaleInitiale, SVJob.GuidInstallation, EtatCarteVitale)
            ' Split keeps positions, so ss_compte(1) and ss_compte(2) are the code and label of a
            ' "NOK" answer.
            ss_compte = RetourADR.Split(";")
            Select Case ss_compte(0)
                Case "OK"
                    ' 0 selects the XmlSerializer branch of ADR_AnalyseFlux, which writes
                    ' FichierRetour and refreshes Web1 before "OK" is returned.
                    ADR_AnalyseFlux(SVJob.AppPath & "\reponselireadr.xml", 0)
                    Return ("OK")
                Case "NOK"
                    ' A "NOK" answer needs at least three fields or indexing ss_compte(2) throws.
                    ' Any first field other than "OK" or "NOK" returns "NOK" with no message.
                    MsgBox(" Code erreur n° :" & ss_compte(1) & vbCrLf & "<" & ss_compte(2) & ">" & vbCrLf & "Opération abandonnée !", vbCritical, "Opération abandonnée !")
                    Return ("NOK")
                Case Else
                    Return ("NOK")
            End Select
        Catch ex As System.Web.Services.Protocols.SoapException
            ' Prefers the SOAP subcode name, falls back to the main fault code name, and shows an
            ' empty code when neither exists.
            MsgBox(" Code erreur n° :" & If(ex.SubCode IsNot Nothing AndAlso ex.SubCode.Code IsNot Nothing, ex.SubCode.Code.Name, If(ex.Code IsNot Nothing, ex.Code.Name, "")) & vbCrLf & "<" & ex.Message & ">" & vbCrLf & "Opération abandonnée !", vbCritical, "Opération abandonnée !")
            Return ("NOK")
        Catch ex As Net.WebException
            ' Network failures show the WebException status in place of a service error code.
            MsgBox(" Code erreur n° :" & ex.Status & vbCrLf & "<" & ex.Message & ">" & vbCrLf & "Opération abandonnée !", vbCritical, "Opération abandonnée [WebException]")
            Return ("NOK")
        End Try
    End Function

    ''' <summary>
    ''' Writes FichierRetour with one line per response value, as group;position;value;label; where
    ''' the fourth column is the response element reference. Only present values produce lines: most
    ''' strings are checked for Nothing and dates for their Specified flag. Dates use
    ''' ToShortDateString, so their layout follows the current culture. For groups 101 and 104 the
    ''' position matches Vitale_Assure and Vitale_Beneficiaire, e.g. 101;8 is the assured NIR that
    ''' ADR_Init reads at index 8 and 104;12 the birth date at index 12.
    ''' </summary>
    Sub ADR_Reponse2GRP(rep As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR)
        Dim i As Integer
        ' Opened with append False, so each call replaces the previous file.
        ' rep.BeneficiaireDeSoins is dereferenced without a check. If any Nothing part throws
        ' midway, the Finally still closes the file, leaving only the lines already written.
        Dim Fichier As New StreamWriter(FichierRetour, False)
        Try
        ' Globales.DateReponseTLS is set before any line is written, so it holds the response date
        ' even if writing fails afterwards.
        Globales.DateReponseTLS = rep.DatedelaReponse.ToString("dd/MM/yyyy")
        Fichier.WriteLine("DATEDELAREPONSE;" & Globales.DateReponseTLS & ";")
        If rep.BeneficiaireDeSoins.NomUsuel IsNot Nothing Then
            ' NomUsuel and NomdeFamille both use 104;1, so a response with both gives two lines
            ' with the same key, told apart only by the label column.
            Fichier.WriteLine("104;1;" & rep.BeneficiaireDeSoins.NomUsuel & ";EF_ADR_002.01;")
        End If
        If rep.BeneficiaireDeSoins.NomdeFamille IsNot Nothing Then
            Fichier.WriteLine("104;1;" & rep.BeneficiaireDeSoins.NomdeFamille & ";EF_ADR_002.02;")
        End If
        If rep.BeneficiaireDeSoins.Prenom IsNot Nothing Then
            Fichier.WriteLine("104;3;" & rep.BeneficiaireDeSoins.Prenom & ";EF_ADR_002.03;")
        End If
        ' Number and key at 104;9 and 104;10, the positions ADR_DemandeFlux reads the certified
        ' NIR from.
        If rep.BeneficiaireDeSoins.NIRcertifie IsNot Nothing Then
            Fichier.WriteLine("104;9;" & rep.BeneficiaireDeSoins.NIRcertifie.Num & ";EF_ADR_002.04;")
            Fichier.WriteLine("104;10;" & rep.BeneficiaireDeSoins.NIRcertifie.Cle & ";EF_ADR_002.05;")
        End If
        ' Written only when the Specified flag is set; ADR_FluxCNDA sets it whenever it reads the
        ' date.
        If rep.BeneficiaireDeSoins.DatedeCertificationduNIRSpecified Then
            Fichier.WriteLine("104;11;" & rep.BeneficiaireDeSoins.DatedeCertificationduNIR.ToShortDateString & ";EF_ADR_002.06;")
        End If
        If rep.BeneficiaireDeSoins.DatedeNaissance IsNot Nothing Then
            Fichier.WriteLine("104;12;" & rep.BeneficiaireDeSoins.DatedeNaissance & ";EF_ADR_002.07;")
        End If
        If rep.BeneficiaireDeSoins.Adresseligne2 IsNot Nothing Then
            Fichier.WriteLine("104;4;" & rep.BeneficiaireDeSoins.Adresseligne2 & ";EF_ADR_002.08;")
        End If
        If rep.BeneficiaireDeSoins.Adresseligne3 IsNot Nothing Then
            Fichier.WriteLine("104;5;" & rep.BeneficiaireDeSoins.Adresseligne3 & ";EF_ADR_002.09;")
        End If
        If rep.BeneficiaireDeSoins.Adresseligne4 IsNot Nothing Then
            Fichier.WriteLine("104;6;" & rep.BeneficiaireDeSoins.Adresseligne4 & ";EF_ADR_002.10;")
        End If
        If rep.BeneficiaireDeSoins.Adresseligne5 IsNot Nothing Then
            Fichier.WriteLine("104;7;" & rep.BeneficiaireDeSoins.Adresseligne5 & ";EF_ADR_002.11;")
        End If
        If rep.BeneficiaireDeSoins.Adresseligne6 IsNot Nothing Then
            Fichier.WriteLine("104;8;" & rep.BeneficiaireDeSoins.Adresseligne6 & ";EF_ADR_002.12;")
        End If
        ' Nested parts are checked level by level, so a missing SituationAdministrativeAMO or
        ' Assure simply skips its lines.
        If rep.BeneficiaireDeSoins.SituationAdministrativeAMO IsNot Nothing Then
            If rep.BeneficiaireDeSoins.SituationAdministrativeAMO.RangDeNaissance IsNot Nothing Then
                Fichier.WriteLine("104;13;" & rep.BeneficiaireDeSoins.SituationAdministrativeAMO.RangDeNaissance & ";EF_ADR_009.01;")
            End If
            If rep.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeQualite IsNot Nothing Then
                Fichier.WriteLine("104;14;" & rep.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeQualite & ";EF_ADR_009.02;")
            End If
            If rep.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt IsNot Nothing Then
                Fichier.WriteLine("104;18;" & rep.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt & ";EF_ADR_009.03;")
            End If
        End If
        ' Assured data goes to group 101 at positions 8 to 13, matching Vitale_Assure.
        If rep.BeneficiaireDeSoins.Assure IsNot Nothing Then
            If rep.BeneficiaireDeSoins.Assure.NIRassure IsNot Nothing Then
                If rep.BeneficiaireDeSoins.Assure.NIRassure.Num IsNot Nothing Then
                    Fichier.WriteLine("101;8;" & rep.BeneficiaireDeSoins.Assure.NIRassure.Num & ";EF_ADR_003.01;")
                End If
                If rep.BeneficiaireDeSoins.Assure.NIRassure.Cle IsNot Nothing Then
                    Fichier.WriteLine("101;9;" & rep.BeneficiaireDeSoins.Assure.NIRassure.Cle & ";EF_ADR_003.02;")
                End If
            End If
            If rep.BeneficiaireDeSoins.Assure.CodeGestionAMassure IsNot Nothing Then
                Fichier.WriteLine("101;13;" & rep.BeneficiaireDeSoins.Assure.CodeGestionAMassure & ";EF_ADR_003.03;")
            End If
            ' The family service block goes to group 102, with start and end dates only when
            ' specified.
            If rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille IsNot Nothing Then
                If rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.CodeServiceAMOfamille IsNot Nothing Then
                    Fichier.WriteLine("102;1;" & rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.CodeServiceAMOfamille & ";EF_ADR_005.01;")
                End If
                If rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamilleSpecified Then
                    Fichier.WriteLine("102;2;" & rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamille.ToShortDateString & ";EF_ADR_005.02;")
                End If
                If rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamilleSpecified Then
                    Fichier.WriteLine("102;3;" & rep.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamille.ToShortDateString & ";EF_ADR_005.03;")
                End If
            End If
            If rep.BeneficiaireDeSoins.Assure.OrganismeAMO IsNot Nothing Then
                If rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeRegime IsNot Nothing Then
                    Fichier.WriteLine("101;10;" & rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeRegime & ";EF_ADR_004.01;")
                End If
                If rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCaisseGestionnaire IsNot Nothing Then
                    Fichier.WriteLine("101;11;" & rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCaisseGestionnaire & ";EF_ADR_004.02;")
                End If
                If rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCentreGestionnaire IsNot Nothing Then
                    Fichier.WriteLine("101;12;" & rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCentreGestionnaire & ";EF_ADR_004.03;")
                End If
                If rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodePresentationSupportAMO IsNot Nothing Then
                    ' The presentation code goes to group 1420 rather than 101, although it comes
                    ' from the assured's OrganismeAMO.
                    Fichier.WriteLine("1420;1;" & rep.BeneficiaireDeSoins.Assure.OrganismeAMO.CodePresentationSupportAMO & ";EF_ADR_004.04;")
                End If
            End If
        End If
        If rep.BeneficiaireDeSoins.SituationParticuliere IsNot Nothing Then
            ' Once SituationParticuliere exists, its code is written unconditionally. A Nothing
            ' code gives an empty value column, since & treats Nothing as "".
            Fichier.WriteLine("104;15;" & rep.BeneficiaireDeSoins.SituationParticuliere.CodeSituationParticuliere & ";EF_ADR_008.01;")
            If rep.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliereSpecified Then
                Fichier.WriteLine("104;16;" & rep.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliere.ToShortDateString & ";EF_ADR_008.02;")
            End If
            If rep.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliereSpecified Then
                Fichier.WriteLine("104;17;" & rep.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliere.ToShortDateString & ";EF_ADR_008.03;")
            End If
            If rep.BeneficiaireDeSoins.SituationParticuliere.CodeSupportSituationParticuliere IsNot Nothing Then
                ' This line, and the EF_ADR_016.01 and EF_ADR_004.04 lines further down, use the
                ' label itself as first column in place of a numeric group.
                Fichier.WriteLine("EF_ADR_008.04;" & rep.BeneficiaireDeSoins.SituationParticuliere.CodeSupportSituationParticuliere & ";EF_ADR_008.04;")
            End If
        End If
        If rep.BeneficiaireDeSoins.PeriodesDroitsAMO IsNot Nothing Then
            ' Each period adds a start line, an end line, both or neither, in array order. Several
            ' periods give repeated 105;1 and 105;2 keys that are paired only by their order.
            ' Entries that are Nothing are skipped.
            For i = 0 To rep.BeneficiaireDeSoins.PeriodesDroitsAMO.Count - 1
                If rep.BeneficiaireDeSoins.PeriodesDroitsAMO(i) IsNot Nothing Then
                    If rep.BeneficiaireDeSoins.PeriodesDroitsAMO(i).DatedeDebutdeDroitsAMOSpecified Then
                        Fichier.WriteLine("105;1;" & rep.BeneficiaireDeSoins.PeriodesDroitsAMO(i).DatedeDebutdeDroitsAMO.ToShortDateString & ";EF_ADR_006.02;")
                    End If
                    If rep.BeneficiaireDeSoins.PeriodesDroitsAMO(i).DatedeFindeDroitsAMOSpecified Then
                        Fichier.WriteLine("105;2;" & rep.BeneficiaireDeSoins.PeriodesDroitsAMO(i).DatedeFindeDroitsAMO.ToShortDateString & ";EF_ADR_006.02;")
                    End If
                End If
            Next
        End If
        If rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture IsNot Nothing Then
            For i = 0 To rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture.Count - 1
                If rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i) IsNot Nothing Then
                    ' CodeALD and CodeSituation are written for every entry, empty when absent, so
                    ' each coverage period yields at least two lines.
                    Fichier.WriteLine("106;3;" & rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).CodeALD & ";EF_ADR_007.01;")
                    Fichier.WriteLine("106;4;" & rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).CodeSituation & ";EF_ADR_007.02;")
                    If rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).DatedeDebutdeCouvertureSpecified Then
                        Fichier.WriteLine("106;1;" & rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).DatedeDebutdeCouverture.ToShortDateString & ";EF_ADR_007.02;")
                    End If
                    If rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).DatedeFindeCouvertureSpecified Then
                        Fichier.WriteLine("106;2;" & rep.BeneficiaireDeSoins.PeriodesDeCodeCouverture(i).DatedeFindeCouverture.ToShortDateString & ";EF_ADR_007.03;")
                    End If
                End If
            Next
        End If
        If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare IsNot Nothing Then
            For i = 0 To rep.BeneficiaireDeSoins.AccidentDeTravailDeclare.Count - 1
                If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i) IsNot Nothing Then
                    ' The first declared accident (i = 0) uses positions 6, 5 and 4; every later
                    ' one shares 9, 8 and 7. From the third accident on, keys repeat and only line
                    ' order separates them. With two accidents, their identifiers appear as 103;6
                    ' then 103;9.
                    If i = 0 Then
                        Fichier.WriteLine("103;6;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).IdentifiantAT & ";EF_ADR_022.01;")
                    Else
                        Fichier.WriteLine("103;9;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).IdentifiantAT & ";EF_ADR_022.01;")
                    End If
                    ' The insurance management code is written only when present, at position 5
                    ' for the first accident and 8 for the others.
                    If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).CodegestionAssuranceATdeclare IsNot Nothing Then
                        If i = 0 Then
                            Fichier.WriteLine("103;5;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).CodegestionAssuranceATdeclare & ";EF_ADR_022.02;")
                        Else
                            Fichier.WriteLine("103;8;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).CodegestionAssuranceATdeclare & ";EF_ADR_022.02;")
                        End If
                    End If
                    If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO IsNot Nothing Then
                        If i = 0 Then
                            ' Regime, caisse and centre all go under one position (4 for the first
                            ' accident, 7 for the others) and are told apart by the label. The
                            ' regime line is written even when its code is Nothing.
                            Fichier.WriteLine("103;4;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeRegime & ";EF_ADR_004.01;")
                        Else
                            Fichier.WriteLine("103;7;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeRegime & ";EF_ADR_004.01;")
                        End If
                        If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCaisseGestionnaire IsNot Nothing Then
                            If i = 0 Then
                                Fichier.WriteLine("103;4;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCaisseGestionnaire & ";EF_ADR_004.02;")
                            Else
                                Fichier.WriteLine("103;7;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCaisseGestionnaire & ";EF_ADR_004.02;")
                            End If
                        End If
                        If rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCentreGestionnaire IsNot Nothing Then
                            If i = 0 Then
                                Fichier.WriteLine("103;4;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCentreGestionnaire & ";EF_ADR_004.03;")
                            Else
                                Fichier.WriteLine("103;7;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodeCentreGestionnaire & ";EF_ADR_004.03;")
                            End If
                        End If
                        ' Written whenever the accident has an OrganismeAMO, so the file can hold
                        ' several 1420;1 lines, one per accident plus the assured's.
                        Fichier.WriteLine("1420;1;" & rep.BeneficiaireDeSoins.AccidentDeTravailDeclare(i).OrganismeAMO.CodePresentationSupportAMO & ";EF_ADR_004.04;")
                    End If
                End If
            Next
        End If
        ' Complementary organism data goes to groups 1321, 107, 108 and 111.
        If rep.BeneficiaireDeSoins.OrganismeComplementaire IsNot Nothing Then
            If rep.BeneficiaireDeSoins.OrganismeComplementaire.CodeModedeGestionComplementaire IsNot Nothing Then
                Fichier.WriteLine("EF_ADR_016.01;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.CodeModedeGestionComplementaire & ";EF_ADR_016.01;")
            End If
            ' Written as soon as OrganismeComplementaire exists, empty if the support code is
            ' absent.
            Fichier.WriteLine("1321;5;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.CodeSupportComplementaire & ";EF_ADR_016.02;")
            If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU IsNot Nothing Then
                ' The GU identifier is written without a Nothing check once
                ' ContratComplementaireEnGU exists.
                Fichier.WriteLine("107;1;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismecomplementaireGU & ";EF_ADR_013.01;")
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeGarantiesEffectives IsNot Nothing Then
                    Fichier.WriteLine("107;2;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeGarantiesEffectives & ";EF_ADR_013.02;")
                End If
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeIndicateurdetraitementenGU IsNot Nothing Then
                    Fichier.WriteLine("107;3;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeIndicateurdetraitementenGU & ";EF_ADR_013.03;")
                End If
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.TypedeServiceAssocieContratenGU IsNot Nothing Then
                    Fichier.WriteLine("107;4;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.TypedeServiceAssocieContratenGU & ";EF_ADR_013.04;")
                End If
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismeComplementaire IsNot Nothing Then
                    Fichier.WriteLine("107;5;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismeComplementaire & ";EF_ADR_013.05;")
                End If
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeAiguillageSTSenGU IsNot Nothing Then
                    Fichier.WriteLine("107;6;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeAiguillageSTSenGU & ";EF_ADR_013.06;")
                End If
                ' GU period dates go to group 108 and only when their Specified flags are set; the
                ' guarantees line sits inside this block, so it needs PeriodesDeDroitsEnGU too.
                If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU IsNot Nothing Then
                    If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGUSpecified Then
                        Fichier.WriteLine("108;1;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGU.ToShortDateString & ";EF_ADR_014.01;")
                    End If
                    If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGUSpecified Then
                        Fichier.WriteLine("108;2;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGU.ToShortDateString & ";EF_ADR_014.02;")
                    End If
                    If rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU IsNot Nothing Then
                        ' ';' inside the guarantee code becomes '|' so the value stays in one
                        ' column of this ';'-separated line: "A;B" is written as "A|B". The code
                        ' is used without a Nothing check, so the element has to carry a value.
                        Fichier.WriteLine("111;1;" & rep.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU.CodeGarantiesComplementairesenGU.Replace(";", "|") & ";EF_ADR_15.01;")
                    End If
                End If
            End If
        End If
        If rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut IsNot Nothing Then
            ' The default accident organism writes regime, caisse and centre all under 103;1 and
            ' its presentation code under its label key; the regime and presentation code lines
            ' are written even when empty.
            Fichier.WriteLine("103;1;" & rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeRegime & ";EF_ADR_004.01;")
            If rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCaisseGestionnaire IsNot Nothing Then
                Fichier.WriteLine("103;1;" & rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCaisseGestionnaire & ";EF_ADR_004.02;")
            End If
            If rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCentreGestionnaire IsNot Nothing Then
                Fichier.WriteLine("103;1;" & rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCentreGestionnaire & ";EF_ADR_004.03;")
            End If
            Fichier.WriteLine("EF_ADR_004.04;" & rep.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodePresentationSupportAMO & ";EF_ADR_004.04;")
        End If
        Finally
            Fichier.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a Reponse_SE_INFO_ADR by walking the XML node by node instead of using XmlSerializer;
    ''' ADR_AnalyseFlux uses it when its flag is -1. Each start tag sets NomCourant and, for
    ''' container elements, creates the matching object. The next text node is stored according to
    ''' NomCourant. End tags are ignored, so context only changes when another start tag arrives.
    ''' Containers must open before their children: a value whose parent element was not seen first
    ''' hits a Nothing object and throws NullReferenceException.
    ''' </summary>
    Function ADR_FluxCNDA(ByVal FichierXML As String) As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR
        Dim NomCourant As String = ""
        Dim ReponseADR As New WelnoVik.ServiceADR.Reponse_SE_INFO_ADR
        Dim Xmlfile As New XmlDocument
        Dim AssureOuBenef As String = ""
        Dim IgroundPeriodesDroitsAMO, IgroundPeriodesDeCodeCouverture, IgroundAccidentDeTravailDeclare As Integer

        ' With XmlResolver set to Nothing, Load does not fetch any external DTD or entity
        ' referenced by the file.
        Xmlfile.XmlResolver = Nothing
        Xmlfile.Load(FichierXML)

        ' Each counter holds the last used index of its repeated element. -1 means none was seen
        ' yet, which is also how the end of the method decides to drop an array.
        IgroundPeriodesDroitsAMO = -1
        IgroundPeriodesDeCodeCouverture = -1
        IgroundAccidentDeTravailDeclare = -1

        ' The loaded document is turned back into a string and read again with a forward-only
        ' XmlReader. Whitespace between tags arrives as Whitespace nodes, which change nothing.
        Dim reader As XmlReader = XmlReader.Create(New StringReader(Xmlfile.OuterXml))
        While reader.Read()
            Select Case reader.NodeType
                Case XmlNodeType.Element
                    ' Only the ns2: prefix is removed. An element with any other prefix matches
                    ' none of the cases below, and its text is ignored.
                    NomCourant = reader.Name.Replace("ns2:", "")
                    Select Case NomCourant
                        Case "CompteRendu"
                            ' CompteRendu must open before CodeduDiagnostic and
                            ' LibelleduDiagnostic, which write into it.
                            ReponseADR.CompteRendu = New WelnoVik.ServiceADR.CompteRendu_SE_INFO_ADR
                        Case "BeneficiaireDeSoins"
                            ' Replaces any earlier beneficiary object, so values read before a
                            ' second BeneficiaireDeSoins element are lost.
                            ReponseADR.BeneficiaireDeSoins = New WelnoVik.ServiceADR.BeneficiaireDeSoins_SE_INFO_ADR
                            ' The initial capacities are 3 PeriodesDroitsAMO, 7
                            ' PeriodesDeCodeCouverture and 2 AccidentDeTravailDeclare (upper
                            ' bounds 2, 6 and 1). Each array grows when a further element
                            ' appears. A second BeneficiaireDeSoins element
                            ' starts everything over with new arrays.
                            ReDim ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(2)
                            ReDim ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(6)
                            ReDim ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(1)
                        Case "NIRcertifie"
                            ReponseADR.BeneficiaireDeSoins.NIRcertifie = New WelnoVik.ServiceADR.Matricule_SE_INFO_ADR
                        Case "SituationAdministrativeAMO"
                            ReponseADR.BeneficiaireDeSoins.SituationAdministrativeAMO = New WelnoVik.ServiceADR.SituationAdministrativeAMO_SE_INFO_ADR
                        ' AssureOuBenef records which block opened last: the assured, a declared
                        ' accident or the default accident. OrganismeAMO, Num, Cle and the four
                        ' organism codes are routed by it. Element order therefore matters:
                        ' NIRcertifie and its Num and Cle must come before Assure, or they are
                        ' stored as the assured's NIR.
                        Case "Assure"
                            AssureOuBenef = "Assure"
                            ReponseADR.BeneficiaireDeSoins.Assure = New WelnoVik.ServiceADR.Assure_SE_INFO_ADR
                        Case "NIRassure"
                            ReponseADR.BeneficiaireDeSoins.Assure.NIRassure = New WelnoVik.ServiceADR.Matricule_SE_INFO_ADR
                        Case "ServiceAMOFamille"
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille = New WelnoVik.ServiceADR.ServiceAMOFamille_SE_INFO_ADR
                        Case "OrganismeAMO"
                            Select Case AssureOuBenef
                                Case "Assure"
                                    ReponseADR.BeneficiaireDeSoins.Assure.OrganismeAMO = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR
                                ' The tag tested here is the one set when an
                                ' AccidentDetravailDeclare element opens; every Select that tests
                                ' it uses the same spelling.
                                Case "AccidentDeTavailDeclare"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).OrganismeAMO = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR
                            End Select
                        Case "SituationParticuliere"
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere = New WelnoVik.ServiceADR.SituationParticuliere_SE_INFO_ADR
                        Case "PeriodesDroitsAMO"
                            IgroundPeriodesDroitsAMO += 1
                            ' Grow on demand. With the initial upper bound of 2, the fourth period
                            ' gets index 3, which exceeds UBound, so the array is resized to 0..3
                            ' keeping the first three entries; each further period grows it by
                            ' one.
                            If IgroundPeriodesDroitsAMO > UBound(ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO) Then ReDim Preserve ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO)
                            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO) = New WelnoVik.ServiceADR.PeriodesDroitsAMO_SE_INFO_ADR
                        Case "PeriodesDeCodeCouverture"
                            IgroundPeriodesDeCodeCouverture += 1
                            If IgroundPeriodesDeCodeCouverture > UBound(ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture) Then ReDim Preserve ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture)
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture) = New WelnoVik.ServiceADR.PeriodesDeDroitsCouverture_SE_INFO_ADR
                        ' Matched with a lowercase 't' in "travail", which differs from the
                        ' property name; the element name in the file must be spelt exactly this
                        ' way.
                        Case "AccidentDetravailDeclare"
                            AssureOuBenef = "AccidentDeTavailDeclare"
                            IgroundAccidentDeTravailDeclare += 1
                            ' Same growth rule, starting from an upper bound of 1, so the third
                            ' accident triggers the first resize.
                            If IgroundAccidentDeTravailDeclare > UBound(ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare) Then ReDim Preserve ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare)
                            ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare) = New WelnoVik.ServiceADR.AccidentDeTravailDeclare_SE_INFO_ADR
                        Case "OrganismeComplementaire"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire = New WelnoVik.ServiceADR.OrganismeComplementaire_SE_INFO_ADR
                        Case "ContratComplementaireEnGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU = New WelnoVik.ServiceADR.ContratComplementaireEnGU_SE_INFO_ADR
                        Case "PeriodesDeDroitsEnGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU = New WelnoVik.ServiceADR.PeriodesDeDroitsEnGU_SE_INFO_ADR
                        Case "GarantiesComplementairesEnGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU = New WelnoVik.ServiceADR.GarantiesComplementairesEnGU_SE_INFO_ADR
                        Case "AccidentDeTravailParDefaut"
                            AssureOuBenef = "AccidentDeTravailParDefaut"
                            ' The default accident reuses OrganismeAMO_SE_INFO_ADR, so its codes
                            ' arrive through the same CodeRegime to CodePresentationSupportAMO
                            ' cases.
                            ReponseADR.BeneficiaireDeSoins.AccidentDeTravailParDefaut = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR
                    End Select
                ' Text is stored according to the name of the most recent start tag, with the
                ' string converted implicitly to each member's type.
                Case XmlNodeType.Text
                    Select Case NomCourant
                        Case "DatedelaReponse"
                            ReponseADR.DatedelaReponse = reader.Value
                        ' The element DatedelaReference fills the member DatedeReference.
                        Case "DatedelaReference"
                            ReponseADR.DatedeReference = reader.Value
                        Case "CodeduDiagnostic"
                            ReponseADR.CompteRendu.CodeduDiagnostic = reader.Value
                        Case "LibelleduDiagnostic"
                            ReponseADR.CompteRendu.LibelleduDiagnostic = reader.Value
                        Case "NomUsuel"
                            ReponseADR.BeneficiaireDeSoins.NomUsuel = reader.Value
                        Case "NomdeFamille"
                            ReponseADR.BeneficiaireDeSoins.NomdeFamille = reader.Value
                        Case "Prenom"
                            ReponseADR.BeneficiaireDeSoins.Prenom = reader.Value
                        ' Num and Cle are shared by both NIR blocks. While AssureOuBenef is
                        ' "Assure" they go to NIRassure; otherwise they go to NIRcertifie, which
                        ' must already exist.
                        Case "Num"
                            If AssureOuBenef = "Assure" Then
                                ReponseADR.BeneficiaireDeSoins.Assure.NIRassure.Num = reader.Value
                            Else
                                ReponseADR.BeneficiaireDeSoins.NIRcertifie.Num = reader.Value
                            End If
                        Case "Cle"
                            If AssureOuBenef = "Assure" Then
                                ReponseADR.BeneficiaireDeSoins.Assure.NIRassure.Cle = reader.Value
                            Else
                                ReponseADR.BeneficiaireDeSoins.NIRcertifie.Cle = reader.Value
                            End If
                        Case "DatedeCertificationduNIR"
                            ' Every date also sets its Specified flag. Without it, XmlSerializer
                            ' would leave the date out of adr.xml and ADR_Reponse2GRP would skip
                            ' its line.
                            ReponseADR.BeneficiaireDeSoins.DatedeCertificationduNIR = reader.Value
                            ReponseADR.BeneficiaireDeSoins.DatedeCertificationduNIRSpecified = True
                        Case "DatedeNaissance"
                            ReponseADR.BeneficiaireDeSoins.DatedeNaissance = reader.Value
                        Case "AdresseLigne2"
                            ReponseADR.BeneficiaireDeSoins.Adresseligne2 = reader.Value
                        Case "AdresseLigne3"
                            ReponseADR.BeneficiaireDeSoins.Adresseligne3 = reader.Value
                        Case "AdresseLigne4"
                            ReponseADR.BeneficiaireDeSoins.Adresseligne4 = reader.Value
                        Case "AdresseLigne5"
                            ReponseADR.BeneficiaireDeSoins.Adresseligne5 = reader.Value
                        Case "AdresseLigne6"
                            ReponseADR.BeneficiaireDeSoins.Adresseligne6 = reader.Value
                        Case "RangDeNaissance"
                            ReponseADR.BeneficiaireDeSoins.SituationAdministrativeAMO.RangDeNaissance = reader.Value
                        Case "CodeQualite"
                            ReponseADR.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeQualite = reader.Value
                        ' The element CodeExistenceDeclarationMTt fills the member
                        ' CodeExistenceDeclarationdeMTt.
                        Case "CodeExistenceDeclarationMTt"
                            ReponseADR.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt = reader.Value
                        Case "CodeGestionAMassure"
                            ReponseADR.BeneficiaireDeSoins.Assure.CodeGestionAMassure = reader.Value
                        Case "CodeServiceAMOfamille"
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille.CodeServiceAMOfamille = reader.Value
                        Case "DatedeDebutdeServiceAMOfamille"
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamille = reader.Value
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamilleSpecified = True
                        Case "DatedefindeServiceAMOfamille"
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamille = reader.Value
                            ReponseADR.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamilleSpecified = True
                        ' Organism codes go to the block named by AssureOuBenef. With any other
                        ' value, such as "" before any of those blocks has opened, the text is
                        ' dropped.
                        Case "CodeRegime"
                            Select Case AssureOuBenef
                                Case "Assure"
                                    ReponseADR.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeRegime = reader.Value
                                Case "AccidentDeTavailDeclare"
                                    ' Always targets the most recently opened declared accident,
                                    ' whose OrganismeAMO must already have been created by its own
                                    ' start tag.
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).OrganismeAMO.CodeRegime = reader.Value
                                Case "AccidentDeTravailParDefaut"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeRegime = reader.Value
                            End Select
                        Case "CodeCaisseGestionnaire"
                            Select Case AssureOuBenef
                                Case "Assure"
                                    ReponseADR.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCaisseGestionnaire = reader.Value
                                Case "AccidentDeTavailDeclare"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).OrganismeAMO.CodeCaisseGestionnaire = reader.Value
                                Case "AccidentDeTravailParDefaut"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCaisseGestionnaire = reader.Value
                            End Select
                        Case "CodeCentreGestionnaire"
                            Select Case AssureOuBenef
                                Case "Assure"
                                    ReponseADR.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCentreGestionnaire = reader.Value
                                Case "AccidentDeTavailDeclare"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).OrganismeAMO.CodeCentreGestionnaire = reader.Value
                                Case "AccidentDeTravailParDefaut"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCentreGestionnaire = reader.Value
                            End Select
                        Case "CodePresentationSupportAMO"
                            Select Case AssureOuBenef
                                Case "Assure"
                                    ReponseADR.BeneficiaireDeSoins.Assure.OrganismeAMO.CodePresentationSupportAMO = reader.Value
                                Case "AccidentDeTavailDeclare"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).OrganismeAMO.CodePresentationSupportAMO = reader.Value
                                Case "AccidentDeTravailParDefaut"
                                    ReponseADR.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodePresentationSupportAMO = reader.Value
                            End Select
                        Case "CodeSituationParticuliere"
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.CodeSituationParticuliere = reader.Value
                        Case "DatedeDebutdelaSituationParticuliere"
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliere = reader.Value
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliereSpecified = True
                        Case "DatedeFindelaSituationParticuliere"
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliere = reader.Value
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliereSpecified = True
                        Case "CodeSupportSituationParticuliere"
                            ReponseADR.BeneficiaireDeSoins.SituationParticuliere.CodeSupportSituationParticuliere = reader.Value
                        Case "DatedeDebutdeDroitsAMO"
                            ' Period values go to the latest period opened; text arriving before
                            ' the first PeriodesDroitsAMO would use index -1 and throw.
                            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO).DatedeDebutdeDroitsAMO = reader.Value
                            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO).DatedeDebutdeDroitsAMOSpecified = True
                        Case "DatedeFindeDroitsAMO"
                            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO).DatedeFindeDroitsAMO = reader.Value
                            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO).DatedeFindeDroitsAMOSpecified = True
                        Case "CodeALD"
                            ' Coverage values go to the latest PeriodesDeCodeCouverture, by the
                            ' same rule as the AMO periods.
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).CodeALD = reader.Value
                        Case "CodeSituation"
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).CodeSituation = reader.Value
                        Case "DatedeDebutdeCouverture"
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).DatedeDebutdeCouverture = reader.Value
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).DatedeDebutdeCouvertureSpecified = True
                        Case "DatedeFindeCouverture"
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).DatedeFindeCouverture = reader.Value
                            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture).DatedeFindeCouvertureSpecified = True
                        Case "IdentifiantAT"
                            ' Accident values go to the latest declared accident opened.
                            ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).IdentifiantAT = reader.Value
                        Case "CodegestionAssuranceATdeclare"
                            ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare).CodegestionAssuranceATdeclare = reader.Value
                        Case "CodeModedeGestionComplementaire"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.CodeModedeGestionComplementaire = reader.Value
                        Case "CodeSupportComplementaire"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.CodeSupportComplementaire = reader.Value
                        Case "IdentifiantdeOrganismecomplementaireGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismecomplementaireGU = reader.Value
                        Case "CodeGarantiesEffectives"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeGarantiesEffectives = reader.Value
                        Case "CodeIndicateurdetraitementenGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeIndicateurdetraitementenGU = reader.Value
                        Case "TypedeServiceAssocieContratenGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.TypedeServiceAssocieContratenGU = reader.Value
                        Case "IdentifiantdeOrganismeComplementaire"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismeComplementaire = reader.Value
                        Case "CodeAiguillageSTSenGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeAiguillageSTSenGU = reader.Value
                        Case "DatedeDebutdesdroitsGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGU = reader.Value
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGUSpecified = True
                        Case "DatedeFindesdroitsGU"
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGU = reader.Value
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGUSpecified = True
                        Case "CodeGarantiesComplementairesenGU"
                            ' Guarantee codes are stored as read, ';' included; ADR_Reponse2GRP
                            ' replaces the ';' when writing.
                            ReponseADR.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU.CodeGarantiesComplementairesenGU = reader.Value
                    End Select

                ' Other node kinds are ignored, CDATA included, so a value wrapped in CDATA is not
                ' stored.
                Case XmlNodeType.CDATA
                Case XmlNodeType.EntityReference
                Case XmlNodeType.Entity
                Case XmlNodeType.ProcessingInstruction
                Case XmlNodeType.Comment
                Case XmlNodeType.Document
                Case XmlNodeType.DocumentType
                Case XmlNodeType.DocumentFragment
                Case XmlNodeType.Notation
                Case XmlNodeType.Whitespace
                Case XmlNodeType.SignificantWhitespace

                ' End tags change nothing: NomCourant keeps the closed element's name until the
                ' next start tag.
                Case XmlNodeType.EndElement

            End Select
        End While
        ' Arrays are cut to the number of entries actually read, or set to Nothing when none were
        ' read, so ADR_Reponse2GRP and the serializer see no empty slots. For example, one
        ' PeriodesDeCodeCouverture in the initial 7-slot array ends with UBound 0. This step needs
        ' a BeneficiaireDeSoins element to have been present.
        If IgroundAccidentDeTravailDeclare = -1 Then
            ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare = Nothing
        Else
            ReDim Preserve ReponseADR.BeneficiaireDeSoins.AccidentDeTravailDeclare(IgroundAccidentDeTravailDeclare)
        End If
        If IgroundPeriodesDeCodeCouverture = -1 Then
            ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture = Nothing
        Else
            ReDim Preserve ReponseADR.BeneficiaireDeSoins.PeriodesDeCodeCouverture(IgroundPeriodesDeCodeCouverture)
        End If
        If IgroundPeriodesDroitsAMO = -1 Then
            ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO = Nothing
        Else
            ReDim Preserve ReponseADR.BeneficiaireDeSoins.PeriodesDroitsAMO(IgroundPeriodesDroitsAMO)
        End If
        Return (ReponseADR)

    End Function

    ''' <summary>
    ''' Loads a response with XmlSerializer when IsCNDA is 0 or with ADR_FluxCNDA when it is -1. It
    ''' then writes FichierRetour through ADR_Reponse2GRP, renders the response to adr.html the same
    ''' way ADR_VOIR does, and shows it in Web1. The return file is written before the stylesheet
    ''' step, so a missing adr.xsl still leaves FichierRetour filled.
    ''' </summary>
    Sub ADR_AnalyseFlux(ByVal FichierXML As String, ByVal IsCNDA As Integer)
        Dim SortieXML, SortieXSL, SortieHtml As String

        SortieXML = SVJob.AppPath & "\adr.xml"
        SortieXSL = SVJob.AppPath & "\adr.xsl"

        SortieHtml = SVJob.AppPath & "\adr.html"
        Dim ReponseADR As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR

        ' Not on an Integer is bitwise: Not 0 is -1 (True) and takes the serializer branch, while
        ' Not -1 is 0 (False) and takes ADR_FluxCNDA. Any other nonzero value, such as 1, gives a
        ' nonzero result and also takes the serializer branch.
        If Not IsCNDA Then
            Dim serializer As New XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR))
            ' FileMode.Open throws when the response file is missing. The Finally releases the
            ' file even if Deserialize fails.
            Dim filestream As FileStream = New FileStream(FichierXML, FileMode.Open)
            Try
                ReponseADR = serializer.Deserialize(filestream)
            Finally
                filestream.Dispose()
            End Try
        Else
            ReponseADR = ADR_FluxCNDA(FichierXML)
        End If

        ' Called before re-serialisation, so FichierRetour reflects the object exactly as loaded.
        ADR_Reponse2GRP(ReponseADR)
        Dim Xmlfile As New XmlDocument
        Dim Serialise As New XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR))
        ' Overwrites adr.xml; the stream is disposed before Xmlfile.Load reopens it.
        Dim filestream2 As FileStream = New FileStream(SortieXML, FileMode.Create)
        Serialise.Serialize(filestream2, ReponseADR)
        filestream2.Dispose()

        Xmlfile.Load(SortieXML)
        Dim xmlRdr As XmlNodeReader = New XmlNodeReader(Xmlfile)
        Dim xslt As New XslCompiledTransform
        xslt.Load(SortieXSL)

        Dim stringWriter As StringBuilder = New StringBuilder()
        Dim writerSettings As XmlWriterSettings = New XmlWriterSettings
        writerSettings.ConformanceLevel = ConformanceLevel.Auto
        ' Output settings come from adr.xsl, as in ADR_VOIR.
        Dim writer2 As XmlWriter = XmlWriter.Create(stringWriter, xslt.OutputSettings)
        xslt.Transform(xmlRdr, Nothing, writer2, New XmlUrlResolver())

        File.WriteAllText(SortieHtml, stringWriter.ToString())
        Web1.Navigate(SortieHtml)

    End Sub

    ''' <summary>
    ''' Returns the chosen path, or "" when the dialog is cancelled. The filter becomes
    ''' "label|pattern", e.g. "Fichier XML|*.xml", and FichierIn pre-fills the file name box.
    ''' </summary>
    Function RechercherFichier(FichierIn As String, FichierRecherche As String, LibelleFichier As String)
        Dim Fichier As String = ""
        With OpenFileDialog1
            .Title = "Localisation de : " & LibelleFichier
            .FileName = FichierIn
            .Filter = LibelleFichier & "|" & FichierRecherche
            If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Fichier = .FileName
            End If
        End With
        Return (Fichier)
    End Function

    Private Sub txFichier_DoubleClick(sender As Object, e As EventArgs) Handles txFichier.DoubleClick
        ' Assigning Text raises TextChanged, which analyses the file if it exists. A cancelled
        ' dialog sets "" and nothing is analysed.
        Me.txFichier.Text = RechercherFichier(Me.txFichier.Text, "*.xml", "Fichier XML")
    End Sub

    ''' <summary>
    ''' AppIni is set here for other code to read. Without FichierEntree, the form fills its fields
    ''' and checks both cards, closing at once if the check returns 0. With FichierEntree set, it
    ''' does neither.
    ''' </summary>
    Private Sub ADR_VIEW_Load(sender As Object, e As EventArgs) Handles Me.Load
        NumSerieCPS = ""
        NumSerieVitale = ""
        AppIni = SVJob.AppPath & "\Cerfacil.ini"
        If FichierEntree = "" Then
            ADR_Init()
            Dim Res As Integer = ADR_CheckCartes(0)
            If Res = 0 Then
                Me.Close()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub BtADR_Click(sender As Object, e As EventArgs) Handles BtADR.Click
        Dim Resultat As String

        ' The cards are checked again before every request, because they may have been removed
        ' since the form opened; a 0 result closes the form.
        Dim Res As Integer = ADR_CheckCartes(0)
        If Res = 0 Then
            Me.Close()
            Exit Sub
        End If
        ' ADR_DemandeFlux parses this string back with the dd/MM/yyyy pattern.
        SVJob.DateReference = DateRef.Value.ToShortDateString
        ' After ADR_DemandeFlux prefixes a ';', the seven leading empty fields put txNIR at index
        ' 8, txCle at 9, txRegime at 10, txCaisse at 11 and txCentre at 12, the positions ADR_Init
        ' read them from. All other fields of the previous Vitale_Assure are replaced by empty
        ' ones.
        SVJob.Vitale_Assure = ";;;;;;;" & txNIR.Text & ";" & txCle.Text & ";" & txRegime.Text & ";" & txCaisse.Text & ";" & txCentre.Text & ";;;"
        ' Errors are shown, and on success the result is displayed, inside ADR_DemandeFlux and
        ' ADR_AnalyseFlux.
        Resultat = ADR_DemandeFlux("0" & Medecin_Adeli)
    End Sub

    Private Sub txFichier_TextChanged(sender As Object, e As EventArgs) Handles txFichier.TextChanged
        ' Fires on every edit, so typing the full path of an existing file starts the analysis,
        ' and each later keystroke that still forms an existing path runs it again; -1 selects the
        ' ADR_FluxCNDA parser.
        If File.Exists(txFichier.Text) Then
            ADR_AnalyseFlux(txFichier.Text, -1)
        End If
    End Sub


End Class
