' Validates a sick-leave notice form, then either transmits it and prints the resulting PDF, or
' only prints it. AAT_Verifier is the gate both output buttons call first. It reads each combo's
' ValueDescriptionPair code, checks dates and combinations in a fixed order, shows a message box
' at the first failure and returns False. Where the user agrees, it corrects some pregnancy fields
' itself. BtEnvoi_Click then calls AAT_Demande, splits its semicolon reply, and on "OK" fills the
' form template through AAT_PDF and opens the file. The combo handlers keep panel visibility and
' the motif button's Tag in step with the rules the verifier enforces.
Imports System.IO

Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes. Checks run top to bottom, and the first failure
    ''' shows its message and returns False. Some pregnancy checks ask Yes/No instead: "Yes" either
    ''' accepts the value or lets the method correct the field and go on, so a True result can come
    ''' with changed DTSORTIEEXCEPTION and txMotifSortieException values.
    ''' </summary>
    Public Function AAT_Verifier() As Boolean

        Dim ErrMsg As String
        Dim Statut As String
        Dim Accidente As String
        Dim ProEmployeur As String
        Dim Modifie, i, Jauth As Long
        Dim Tva As String
        Dim CodeMedecin As String

        Dim TypeDemande As String
        Dim Nature As String
        Dim TempsPartiel As String
        Dim ALD As String
        Dim TPALD As String
        Dim Grossesse As String
        Dim Pensionne As String

        Dim Scheck As String = ""

        ' Each combo must have a selection here, because DirectCast on a missing item leaves
        ' nothing to read .Value from.
        TypeDemande = DirectCast(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        Nature = DirectCast(CbNature.SelectedItem, ValueDescriptionPair).Value
        TempsPartiel = DirectCast(CbTempsPartiel.SelectedItem, ValueDescriptionPair).Value
        ALD = DirectCast(CbALD.SelectedItem, ValueDescriptionPair).Value
        TPALD = DirectCast(CbTPALD.SelectedItem, ValueDescriptionPair).Value
        Grossesse = DirectCast(CbGrossesse.SelectedItem, ValueDescriptionPair).Value
        Accidente = DirectCast(CbAccident.SelectedItem, ValueDescriptionPair).Value
        Pensionne = DirectCast(CbPensionGuerre.SelectedItem, ValueDescriptionPair).Value

        ErrMsg = ""
        ' i is the leave length in days, reused by the 365, 180, 14 and 15 day limits below. With
        ' both pickers at the same time of day, 1 March to 31 March gives i = 30.
        i = DateDiff(DateInterval.Day, Me.DTDEBUTARRET.Value, Me.DTFINARRET.Value)

        Scheck = DirectCast(CbTypeArret.SelectedItem, ValueDescriptionPair).Value

        Select Case Scheck

            Case "I"

                ' Formatting as yyyy/MM/dd makes string order match calendar order and drops the
                ' time of day. The accepted window runs from Today plus JMoins to Today plus
                ' JPlus, with both ends included.
                If (Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") > Today.AddDays(JPlus).ToString("yyyy/MM/dd")) _
                    Or (Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") < Today.AddDays(JMoins).ToString("yyyy/MM/dd")) Then
                    ErrMsg = "Pour un arrêt de travail inital, la date du début de l'arrêt doit être comprise entre le " _
                             & Today.AddDays(JMoins).ToShortDateString _
                             & " et le " _
                             & Today.AddDays(JPlus).ToShortDateString _
                             & " !"

                    MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                    Return False
                End If

            Case "P"

                ' This compares the calendar day only, like the string comparison used for "I".
                If (Me.DTDEBUTARRET.Value.Date > Today.AddDays(JPlus)) _
                    Or (Me.DTDEBUTARRET.Value.Date < Today.AddDays(JMoins)) Then
                    ErrMsg = "Pour une prolongation d'arrêt de travail, la date du début doit celle du jour : " _
                             & Today.ToShortDateString _
                             & " !"

                    MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                    Return False
                End If
        End Select

        ' Only a start on today's calendar date passes without a reason. Any other start date
        ' needs text in txComplementMotif.
        If Me.DTDEBUTARRET.Value.ToShortDateString = Today.ToShortDateString Then

        Else

            If txComplementMotif.Text.Trim = "" Then

                ErrMsg = "Veuillez justifier une date de début d’arrêt différente de la date du jour !"

                ErrMsg &= vbCrLf & vbCrLf & "En application de l'article L. 321-1 5° du CSS, la constatation médicale de l'incapacité physique de continuer ou reprendre le travail intervient le jour de la consultation. Toutefois, lors de circonstances exceptionnelles démontrées à partir d'éléments probants (ex: documents médicolégaux, comme une radiographie datée avec une fracture) cette date peut être différente. Indiquez dans le champ les éléments justifiant votre demande."

                MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False

            End If

        End If

        ' A start equal to the end passes. Only an end earlier than the start is refused.
        If Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") > Me.DTFINARRET.Value.ToString("yyyy/MM/dd") Then
            MsgBox("La date de fin d'arrêt ne peut être antérieure à la date du début de l'arrêt !", vbExclamation + vbOKOnly, "Saisie incorrecte")
            Return False
        End If

        ' Si accident pensionné -> refus enrigistrement
        If Accidente = "OUI" And Pensionne = "OUI" Then
            ErrMsg = "Un arrêt de travail ne peut pas être simultanément en rapport avec l'affection pour laquelle le patient est pensionné de guerre"
            ErrMsg &= " et en rapport avec un accident causé par un tiers !"
            MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
            Return False
        End If

        ' When the leave is tied to ALD, the complement text is always mandatory, whether or not
        ' the start is today.
        If ALD = "OUI" Then
            If txComplementMotif.Text.Trim = "" Then
                MsgBox("Il est impératif de saisir un complément d'information justifiant l'arrêt !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            End If
        End If

        ' Tests sur le motif
        If ALD <> "OUI" And Grossesse <> "OUI" Then

            ' The motif is skipped for ALD or pregnancy, because their combo handlers clear
            ' BtMotif.Tag. Otherwise Tag must hold a semicolon-separated motif, and its third
            ' field "true" marks a motif that needs complement text.
            If BtMotif.Tag.ToString.Trim = "" Then
                MsgBox("Il convient de définir le [Motif de l' Arrêt de Travail], utilisez le bouton associé !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            Else
                Dim VBtMotif() As String
                VBtMotif = BtMotif.Tag.ToString.Split(";"c)
                If VBtMotif(2).Trim = "true" Then
                    If txComplementMotif.Text.Trim = "" Then
                        MsgBox("Il est impératif de saisir un complément d'information pour ce motif !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                        Return False
                    End If
                End If
            End If
        End If

        ' Limits are inclusive of the boundary: an initial leave of exactly 365 days passes and
        ' 366 fails. A prolongation passes at 180 days and fails at 181.
        Scheck = DirectCast(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        Select Case Scheck

            Case "I"

                If i > 365 Then
                    ErrMsg = "Pour un arrêt de travail inital, la date maximale de la fin de l'arrêt ne doit pas dépasser 1 an et 1 jour !"
                    MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                    Return False
                End If

            Case "P"

                If i > 180 Then
                    ErrMsg = "Pour un arrêt de travail inital, la date maximale de la fin de l'arrêt ne doit pas dépasser 6 mois et 1 jour !"
                    MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                    Return False
                End If

        End Select

        ' For status "SA", an empty employer email passes. A filled one only has to contain an "@"
        ' and a "." anywhere in it.
        Scheck = DirectCast(CbStatut.SelectedItem, ValueDescriptionPair).Value

        Select Case Scheck

            Case "SA"

                If txMailEmployeur.Text.Trim() <> "" Then
                    If InStr(txMailEmployeur.Text.ToString, "@") = 0 Or InStr(txMailEmployeur.Text.ToString, ".") = 0 Then
                        MsgBox("L'adresse électronique de l'employeur saisie n'est pas conforme !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                        Return False
                    End If
                End If

            Case "SE"

                ' A still-visible BtDTSE is taken to mean the cessation date has not been entered
                ' yet. The same convention is used below for BtDateAccident and BtDTFINTP.
                If Me.BtDTSE.Visible = True Then
                    MsgBox("Il convient de saisir la date de cessation d'activité !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                    Return False
                End If

                If DTSE.Value.ToString("yyyy/MM/dd") > DTDEBUTARRET.Value.ToString("yyyy/MM/dd") Then
                    MsgBox("La date de la date de cessation d'activité ne peut pas être postérieure à la date du début de l'arrêt !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                    Return False
                End If

        End Select

        If TabAdresse.SelectedTab Is TabPageAutreAdresse Then
        End If

        ' The pregnancy block runs before the generic outing checks below. Its corrections to
        ' DTSORTIEEXCEPTION and txMotifSortieException therefore feed those checks, so the
        ' restriction-free dates and motif are valid by the time they are tested.
        If Grossesse = "OUI" Then

            If ALD = "OUI" Then
                MsgBox("Un arrêt en rapport avec un état pathologique résultant de la grossesse ne peut pas être également prescrit au titre d’une affection L324-1 et R613-69 du code de la sécurité sociale.  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Nature = "TP" Then
                MsgBox("Un arrêt en rapport avec un état pathologique résultant de la grossesse n'autorise pas une reprise  à temps partiel !!", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If TempsPartiel = "OUI" Then
                MsgBox("Un arrêt en rapport avec un état pathologique résultant de la grossesse n'autorise pas une reprise  à temps partiel !!", vbExclamation + vbOKOnly, "Saisie incorrecte !")

                Return False
            End If

            ' Past 14 days the user is only warned. "Yes" keeps the leave and checking continues,
            ' "No" aborts.
            If i > 14 Then
                ErrMsg = "Le congé pathologique ne peut pas excéder 14 jours au cours de la période prénatale. Au-delà de cette durée, si l’état de votre patiente le nécessite, l’arrêt sera pris en charge au titre du risque maladie."
                If MsgBox(ErrMsg, vbQuestion + vbYesNo, "Confirmez-vous ?") = vbNo Then Return False
            End If

            Scheck = DirectCast(CbSortieAuto.SelectedItem, ValueDescriptionPair).Value
            If Scheck <> "OUI" Then
                MsgBox("Pour un arrêt en rapport avec un état pathologique de la grossesse, les sorties sont toujours autorisées  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            ' Dates are compared as short date strings, so only the calendar day counts.
            ' DTSORTIEAUTO must fall on the leave's first day.
            If Me.DTDEBUTARRET.Value.ToShortDateString <> Me.DTSORTIEAUTO.Value.ToShortDateString Then
                ErrMsg = "Pour un arrêt en rapport avec un état pathologique de la grossesse, la date d’effet des sorties autorisées avec restriction d’horaire est la date de début de l’arrêt de travail."
                MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            End If

            Scheck = DirectCast(CbRestrictionHoraire.SelectedItem, ValueDescriptionPair).Value
            If Scheck = "OUI" Then
                ErrMsg = "Pour un arrêt en rapport avec un état pathologique de la grossesse, les sorties sans restrictions d’horaire sont toujours autorisées"
                MsgBox(ErrMsg, vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            End If

            ' Answering "Yes" moves DTSORTIEEXCEPTION onto the start date and checking continues.
            ' "No" aborts without changing it.
            If Me.DTDEBUTARRET.Value.ToShortDateString <> Me.DTSORTIEEXCEPTION.Value.ToShortDateString Then
                ErrMsg = "Pour un arrêt en rapport avec un état pathologique de la grossesse, la date d’effet des sorties autorisées sans restriction d’horaire est la date de début de l’arrêt de travail."
                ErrMsg &= vbCrLf & "Puis-je corriger la saisie ?"
                If MsgBox(ErrMsg, vbYesNo + vbQuestion, "Saisie incorrecte") = vbNo Then
                    Return False
                Else
                    Me.DTSORTIEEXCEPTION.Value = Me.DTDEBUTARRET.Value
                End If
            End If

            ' An empty motif, or one already equal to the standard text, skips the question. Any
            ' other text needs a "Yes" before it is replaced.
            If (txMotifSortieException.Text.Trim <> "" And txMotifSortieException.Text <> "Congé pathologique résultant de la grossesse") Then
                ErrMsg = "Pour un arrêt en rapport avec un état pathologique de la grossesse, le motif doit-être « Congé pathologique résultant de la grossesse »."
                ErrMsg &= vbCrLf & "Puis-je corriger la saisie ?"
                If MsgBox(ErrMsg, vbYesNo + vbQuestion, "Saisie incorrecte") = vbNo Then
                    Return False
                End If
            End If
            ' The standard text is written whenever the pregnancy checks get this far. This also
            ' fills an empty field, which lets the mandatory-motif check further down pass.
            txMotifSortieException.Text = "Congé pathologique résultant de la grossesse"
        End If

        Scheck = DirectCast(CbSortieAuto.SelectedItem, ValueDescriptionPair).Value
        ' Outings with restricted hours must start within the leave, from DTDEBUTARRET to
        ' DTFINARRET inclusive.
        If Scheck = "OUI" Then

            If Me.DTSORTIEAUTO.Value.ToString("yyyy/MM/dd") > Me.DTFINARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date d’effet des sorties avec restriction d'horaires ne doit pas être postérieure à la date de fin d’arrêt  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Me.DTSORTIEAUTO.Value.ToString("yyyy/MM/dd") < Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date d’effet es sorties avec restriction d'horaires ne doit pas être  antérieure à la date de début d’arrêt  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

        End If

        Scheck = DirectCast(CbRestrictionHoraire.SelectedItem, ValueDescriptionPair).Value
        ' The "NON" answer enables outings without restricted hours. Their date must lie within
        ' the leave and not before DTSORTIEAUTO, and their motif is required.
        If Scheck = "NON" Then
            If Me.DTSORTIEEXCEPTION.Value.ToString("yyyy/MM/dd") > Me.DTFINARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date d’effet des sorties sans restriction d'horaires ne doit pas être postérieure à la date de fin d’arrêt  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Me.DTSORTIEEXCEPTION.Value.ToString("yyyy/MM/dd") < Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date d’effet des sorties sans restriction d'horaires ne doit pas être  antérieure à la date de début d’arrêt  !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Me.DTSORTIEEXCEPTION.Value.ToString("yyyy/MM/dd") < Me.DTSORTIEAUTO.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date d’effet des sorties sans restriction d'horaires ne doit pas être antérieure à la date de début des sorties avec restrictions d’horaire !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If (txMotifSortieException.Text.Trim = "") Then
                MsgBox("Service Avis Arrêt de Travail : Le motif des sorties sans restriction d'horaires est obligatoire !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

        End If

        ' The accident date may equal the leave start but not follow it.
        If Accidente = "OUI" Then
            If Me.BtDateAccident.Visible = True Then
                MsgBox("Il convient de saisir la date de l'accident !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Me.DTAccident.Value.ToString("yyyy/MM/dd") > Me.DTDEBUTARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date de l'accident ne peut pas être postérieure à la date du début de l'arrêt !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If
        End If

        ' For a part-time return, the full-time part is capped at 15 days. A leave of 15 days
        ' passes and 16 fails.
        If TempsPartiel = "OUI" Then
            If BtDTFINTP.Visible = True Then
                MsgBox("Il convient de saisir la date de fin du temps partiel !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If i > 15 Then
                ErrMsg = "Pour une Arrêt de Travail avec reprise à temps partiel, la durée de l’arrêt de travail à temps complet doit être inférieure ou égale à 15 jours !"
                MsgBox(ErrMsg, vbInformation, "Saisie incorrecte")
                Return False
            End If

            ' The part-time end must not precede the part-time start. The part-time start must not
            ' precede the full-time end date. CbTempsPartiel_SelectedIndexChanged sets that start
            ' to the day after the end, so its default value passes.
            If Me.DTFINTP.Value.ToString("yyyy/MM/dd") < Me.DTDEBUTTP.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date de fin de la reprise en temps partiel ne peut pas être postérieure à la date du début de reprise en temps partiel !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If

            If Me.DTDEBUTTP.Value.ToString("yyyy/MM/dd") < Me.DTFINARRET.Value.ToString("yyyy/MM/dd") Then
                MsgBox("La date du début de la reprise en temps partiel ne peut pas être postérieure à la date de fin de l'arrêt en temps complet !", vbExclamation + vbOKOnly, "Saisie incorrecte !")
                Return False
            End If
        End If

        ' A prolongation must name who prescribes it. The code "8" also requires txAutreMed to be
        ' filled.
        If TypeDemande = "P" Then
            If CbProlongePar.SelectedItem Is Nothing Then
                MsgBox("Il convient d'indiquer le médecin responsable de cette prolongation !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            End If

            If DirectCast(CbProlongePar.SelectedItem, ValueDescriptionPair).Value = "8" And txAutreMed.Text.Trim = "" Then
                MsgBox("Il convient de préciser le médecin et le motif de cette prolongation !", vbExclamation + vbOKOnly, "Saisie incorrecte")
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sends only after the form validates, the consent box is ticked and CheckCartes(0) returns
    ''' True. Each refusal simply leaves the form open.
    ''' </summary>
    Private Sub BtEnvoi_Click(sender As Object, e As EventArgs) Handles BtEnvoi.Click

        Dim ret As String() = Nothing
        Dim CodeDate As String
        Dim CodeRetour As String
        Dim p As Process
        Dim Message As String
        Dim Docname As String

        If AAT_Verifier() = False Then
            Exit Sub
        End If

        If CheckAccord.Checked = False Then
            MsgBox("Vous devez valider les conditions pour pouvoir transmettre l'avis de travail  !", vbOKOnly + vbInformation, "Information")
            Exit Sub
        End If

        Dim VbRetour As Boolean = CheckCartes(0)

        If VbRetour = False Then
            Exit Sub
        End If

        ' The wait cursor covers the blocking AAT_Demande call, which returns a
        ' semicolon-separated status string.
        Cursor = Cursors.WaitCursor
        ' Appending ";;" guarantees at least three fields, so ret(1) and ret(2) exist even for a
        ' bare reply. For example, "NOK;42" becomes "NOK;42;;", which splits to
        ' {"NOK","42","",""}.
        CodeRetour = AAT_Demande() & ";;"
        Cursor = Cursors.Default

        ret = CodeRetour.Split(";"c)

        Select Case ret(0)

            Case "NOK"
                MsgBox("Code erreur : " & ret(1) & vbCrLf & ret(2), MsgBoxStyle.Critical, "Erreur lors de la transaction")
                Exit Sub

            ' In the "OK" reply, ret(1) is shown as the certificate and used to name the PDF.
            ' ret(2) and ret(3) are shown after "concernant", and ret(4) and ret(5) as the deposit
            ' day and time.
            Case "OK"

                Message = "Le certificat médical " & ret(1) _
                          & vbCrLf & " concernant " & ret(2) & " " & ret(3)
                Message &= vbCrLf & " a bien été transmis et déposé le : " & ret(4) & " à " & ret(5)
                MsgBox(Message, MsgBoxStyle.Information, "Transmission réalisée")

                CodeDate = DirectCast(CbStatut.SelectedItem, ValueDescriptionPair).Value

                ' For statuses "PI", "NS" and "SE" the employer reminder about copy no. 3 is left
                ' out. Every other status gets it.
                Select Case CodeDate
                    Case "PI", "NS", "SE"
                        Message = "Veuillez imprimer les documents qui vont suivre !"
                    Case Else
                        Message = "Veuillez imprimer les documents qui vont suivre et informer le patient qu'il doit communiquer le volet n° 3 à son employeur !"
                End Select
                MsgBox(Message, MsgBoxStyle.Information, "Information")

                ' GetCallbackPDF gives the output path and AAT_PDF fills it from the template. A
                ' template in the Data subfolder is preferred over one in the application folder.
                Docname = GetCallbackPDF(ret(1))

                If File.Exists(SVJob.AppPath & "\Data\S3116g.PDF") Then
                    AAT_PDF(SVJob.AppPath & "\Data\S3116g.PDF", Docname)
                Else
                    AAT_PDF(SVJob.AppPath & "\S3116g.PDF", Docname)
                End If

                ' Starting the document path directly lets the system open it with its associated
                ' viewer.
                p = New Process
                p.StartInfo.FileName = Docname
                Try
                    p.Start()
                Catch ex As System.ComponentModel.Win32Exception
                    ' Mono's shell execute runs the document as a program: the desktop's viewer opens it.
                    p = Process.Start("xdg-open", """" & Docname & """")
                End Try
                ' Close releases the Process object's resources without stopping the viewer.
                p.Close()

                Me.Close()

            ' Any reply other than "OK" or "NOK" is ignored, and the form stays open.
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Produces the same printable form as a successful send, but without calling AAT_Demande. The
    ''' output name comes from the fixed label instead of a certificate number, and the form closes
    ''' afterwards.
    ''' </summary>
    Private Sub BtCerfa_Click(sender As Object, e As EventArgs) Handles BtCerfa.Click
        Dim Docname As String

        If AAT_Verifier() = False Then Exit Sub

        Docname = GetCallbackPDF("Avis Arrêt de Travail")

        If File.Exists(SVJob.AppPath & "\Data\S3116g.PDF") Then
            AAT_PDF(SVJob.AppPath & "\Data\S3116g.PDF", Docname)
        Else
            AAT_PDF(SVJob.AppPath & "\S3116g.PDF", Docname)
        End If

        Me.Close()

    End Sub

    Private Sub BtQuitter_Click(sender As Object, e As EventArgs) Handles BtQuitter.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The motif menu opens on any mouse button, at the point pressed inside BtMotif. Picking from
    ''' it is what fills BtMotif.Tag for the verifier.
    ''' </summary>
    Private Sub BtMotif_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles BtMotif.MouseDown
        MenuMotif.Show(BtMotif, e.Location)
    End Sub

    ''' <summary>
    ''' PanelModifiePar is shown only for type "P", the same case in which AAT_Verifier requires
    ''' CbProlongePar.
    ''' </summary>
    Private Sub CbTypeArret_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbTypeArret.SelectedIndexChanged
        Dim typedemande As String
        typedemande = DirectCast(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        If typedemande = "P" Then
            PanelModifiePar.Visible = True
        Else
            PanelModifiePar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Showing the part-time panel also resets DTDEBUTTP to the day after DTFINARRET. For example,
    ''' an end on 10 March gives a part-time start of 11 March, which satisfies the verifier's
    ''' ordering check.
    ''' </summary>
    Private Sub CbTempsPartiel_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CbTempsPartiel.SelectedIndexChanged
        Dim t As String
        t = DirectCast(CbTempsPartiel.SelectedItem, ValueDescriptionPair).Value
        PanelRepriseTempsPartiel.Visible = (t = "OUI")
        LabelTPAld.Visible = (t = "OUI")
        CbTPALD.Visible = (t = "OUI")

        If t = "OUI" Then
            Me.DTDEBUTTP.Value = Me.DTFINARRET.Value.AddDays(1)
            PanelTempsPartiel.BackColor = Color.PaleGreen
            PanelRepriseTempsPartiel.BackColor = Color.PaleGreen
        Else
            PanelTempsPartiel.BackColor = Color.YellowGreen
        End If
    End Sub

    ''' <summary>
    ''' PanelModif is hidden when either pregnancy or ALD is "OUI". The ALD combo may have no
    ''' selection yet, so its value falls back to "" in that case.
    ''' </summary>
    Private Sub CbGrossesse_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbGrossesse.SelectedIndexChanged
        Dim w1 As String = ""
        Dim w2 As String = ""

        If CbALD.SelectedItem IsNot Nothing Then w1 = DirectCast(CbALD.SelectedItem, ValueDescriptionPair).Value
        w2 = DirectCast(CbGrossesse.SelectedItem, ValueDescriptionPair).Value
        PanelModif.Visible = Not (w2 = "OUI" Or w1 = "OUI")

        ' Choosing pregnancy clears the chosen motif and its grid. If both flags are later set
        ' back, the empty Tag makes the verifier ask for a motif again.
        If w2 = "OUI" Then
            BtMotif.Text = "..."
            BtMotif.Tag = ""
            Me.DataGridView1.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the pregnancy handler with the roles swapped. Here it is the pregnancy combo whose
    ''' selection may be missing.
    ''' </summary>
    Private Sub CbALD_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CbALD.SelectedIndexChanged
        Dim w1 As String = ""
        Dim w2 As String = ""

        w1 = DirectCast(CbALD.SelectedItem, ValueDescriptionPair).Value
        If CbGrossesse.SelectedItem IsNot Nothing Then w2 = DirectCast(CbGrossesse.SelectedItem, ValueDescriptionPair).Value
        PanelModif.Visible = Not (w2 = "OUI" Or w1 = "OUI")

        If w1 = "OUI" Then
            BtMotif.Text = "..."
            BtMotif.Tag = ""
            Me.DataGridView1.DataSource = Nothing
        End If
    End Sub

End Class
