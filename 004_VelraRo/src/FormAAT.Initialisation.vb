' Prepares the work-stoppage form and the checks it depends on. Affichage_Init fills each choice
' list with code/label pairs, picks its defaults and then shows the patient. CheckCartes compares
' the CPS and Vitale cards in the reader with the serial numbers recorded at the start of the
' operation. CheckandInitReferentielFiles calls CheckCartes(False) before asking the remote AAT
' service for new reason and duration files, and it does so at most once per day unless forced. It
' records the check date in AppIni and sets the RazCodePorteurCPS flag shared with CheckCartes.
' PDF_ListChamps returns the form field names of a PDF.
Imports System.Xml
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Imaging
Imports iTextSharp
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.ServiceModel.Channels
Imports System.Xml.Serialization

Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "initialisations"
    Sub Affichage_Init()
        ' Both values come from section AATI of AppIni and fall back to "1" and "-2" when the key
        ' is absent. Note that JMoins is read from key "JMOIS".
        JPlus = Lire_Ini("AATI", "JPLUS", "1", AppIni)
        JMoins = Lire_Ini("AATI", "JMOIS", "-2", AppIni)

        BtConfig.Image = System.Drawing.SystemIcons.Application.ToBitmap
        BtAideAld.Image = System.Drawing.SystemIcons.Information.ToBitmap
        BtAideGrossesse.Image = System.Drawing.SystemIcons.Information.ToBitmap
        BtAideElementMedical.Image = SystemIcons.Information.ToBitmap
        BtAideTransmission.Image = SystemIcons.Information.ToBitmap

        BtMotif.Tag = ""

        ' Each list is cleared before it is filled, so calling this method again does not
        ' duplicate entries. Each ValueDescriptionPair holds the code first and the shown label
        ' second. Item order matters because the defaults below pick index 0: CbALD starts on
        ' "NON" and CbStatut on "SA".
        CbTypeArret.Items.Clear()
        CbTypeArret.Items.Add(New ValueDescriptionPair("I", "Arrêt de travail initial"))
        CbTypeArret.Items.Add(New ValueDescriptionPair("P", "Prolongation d'arrêt de travail"))

        CbNature.Items.Clear()
        CbNature.Items.Add(New ValueDescriptionPair("TC", "Arrêt de travail à temps complet"))
        CbNature.Items.Add(New ValueDescriptionPair("TP", "Arrêt de travail à temps partiel"))

        CbProlongePar.Items.Clear()
        CbProlongePar.Items.Add(New ValueDescriptionPair("MT", "Médecin traitant"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("5", "Médecin participant au cabinet de groupe"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("6", "Médecin intervenant pour une urgence médicalement justifiée"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("7", "Médecin intervenant dans le lieu d'éloignement de l'assuré hors de sa résidence habituelle"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("MR", "Médecin remplaçant"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("MS", "Médecin spécialiste"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("MH", "Médecin hospitalier"))
        CbProlongePar.Items.Add(New ValueDescriptionPair("8", "Autre cas (précisez et indiquez le motif ) :"))

        CbALD.Items.Clear()
        CbALD.Items.Add(New ValueDescriptionPair("NON", "L'arrêt n'est pas en rapport avec une affection L324-1 et R613-69 du code de la sécurité sociale"))
        CbALD.Items.Add(New ValueDescriptionPair("OUI", "L'arrêt est en rapport avec une affection L324-1 et R613-69 du code de la sécurité sociale"))

        CbGrossesse.Items.Clear()
        CbGrossesse.Items.Add(New ValueDescriptionPair("NON", "L'arrêt n'est pas en rapport avec un état pathologique de la grossesse"))
        CbGrossesse.Items.Add(New ValueDescriptionPair("OUI", "L'arrêt est en rapport avec un état pathologique de la grossesse"))

        CbStatut.Items.Clear()
        CbStatut.Items.Add(New ValueDescriptionPair("SA", "activité salariée"))
        CbStatut.Items.Add(New ValueDescriptionPair("FO", "fonctionnaire"))
        CbStatut.Items.Add(New ValueDescriptionPair("SE", "sans emploi"))

        CbSansEmploi.Items.Clear()
        CbSansEmploi.Items.Add(New ValueDescriptionPair("CH", "Chômage indemnisé"))
        CbSansEmploi.Items.Add(New ValueDescriptionPair("LC", "Licenciement"))
        CbSansEmploi.Items.Add(New ValueDescriptionPair("DM", "Démission"))
        CbSansEmploi.Items.Add(New ValueDescriptionPair("CSS", "Congé sans solde"))
        CbSansEmploi.Items.Add(New ValueDescriptionPair("CSA", "Congé sabbatique"))
        CbSansEmploi.Items.Add(New ValueDescriptionPair("AUT", "Autre"))

        CbSortieAuto.Items.Clear()
        CbSortieAuto.Items.Add(New ValueDescriptionPair("OUI", "Sorties autorisées"))
        CbSortieAuto.Items.Add(New ValueDescriptionPair("NON", "Sorties NON Autorisées"))

        CbRestrictionHoraire.Items.Clear()
        CbRestrictionHoraire.Items.Add(New ValueDescriptionPair("OUI", "AVEC restriction d'horaire"))
        CbRestrictionHoraire.Items.Add(New ValueDescriptionPair("NON", "SANS restriction d'horaire"))

        CbAccident.Items.Clear()
        CbAccident.Items.Add(New ValueDescriptionPair("NON", "Ne fait pas suite à un ACCIDENT causé par un tiers"))
        CbAccident.Items.Add(New ValueDescriptionPair("OUI", "Fait suite à un ACCIDENT causé par un tiers du :"))

        CbCureThermale.Items.Clear()
        CbCureThermale.Items.Add(New ValueDescriptionPair("NON", "Ne fait pas suite à une CURE THERMALE"))
        CbCureThermale.Items.Add(New ValueDescriptionPair("OUI", "Fait suite à une CURE THERMALE"))

        CbPensionGuerre.Items.Clear()
        CbPensionGuerre.Items.Add(New ValueDescriptionPair("NON", "Sans rapport avec l'affection pour laquelle l'assuré est pensionné de guerre"))
        CbPensionGuerre.Items.Add(New ValueDescriptionPair("OUI", "En rapport avec l'affection pour laquelle l'assuré est pensionné de guerre"))

        CbTempsPartiel.Items.Clear()
        CbTempsPartiel.Items.Add(New ValueDescriptionPair("NON", "NON"))
        CbTempsPartiel.Items.Add(New ValueDescriptionPair("OUI", "OUI"))

        CbTPALD.Items.Clear()
        CbTPALD.Items.Add(New ValueDescriptionPair("NON", "NON"))
        CbTPALD.Items.Add(New ValueDescriptionPair("OUI", "OUI"))

        ' The selection block below puts every combo on its first item except CbProlongePar, which
        ' is left with no selection.
        BtFermerTableau.Visible = False

        CbTypeArret.SelectedIndex = 0
        CbNature.SelectedIndex = 0
        CbALD.SelectedIndex = 0
        CbGrossesse.SelectedIndex = 0
        CbStatut.SelectedIndex = 0
        CbSansEmploi.SelectedIndex = 0
        ' A custom format of a single space makes the date picker show blank text. The control
        ' still holds a date, so the blank display does not mean the value is empty.
        DTAccident.CustomFormat = " "
        DTAccident.Format = DateTimePickerFormat.Custom
        DTFINTP.CustomFormat = " "
        DTFINTP.Format = DateTimePickerFormat.Custom
        DTSE.CustomFormat = " "
        DTSE.Format = DateTimePickerFormat.Custom
        CbSortieAuto.SelectedIndex = 0
        CbRestrictionHoraire.SelectedIndex = 0
        CbAccident.SelectedIndex = 0
        CbCureThermale.SelectedIndex = 0
        CbPensionGuerre.SelectedIndex = 0
        CbTempsPartiel.SelectedIndex = 0
        CbTPALD.SelectedIndex = 0

        LabelDureeIndicative.Visible = False

        ' The patient is displayed last, after every list has been filled and given its default.
        Affiche_Patient()


    End Sub
#End Region

#Region "cartes"
    ''' <summary>
    ''' Each service reply is split on ";", with the card serial number at index 0 and the card
    ''' status at index 1. A nonzero First only stores both serial numbers and succeeds without
    ''' looking at either status. Otherwise each card passes on "Present" or "Identique". On
    ''' "Different" or "Absent" the user may cancel or retry once, and any other status fails at
    ''' once. The Boolean result is returned through an Integer, so True arrives as -1 and False as
    ''' 0. Callers test it with "= False".
    ''' </summary>
    Function CheckCartes(ByVal First As Integer) As Integer
        Dim S As String
        Dim Mess As String
        S = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
        Mess = ""
        Dim LaSaisie() As String = S.Split(";")
        S = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
        Dim LaSaisieV() As String = S.Split(";")
        ' Both cards are queried before this test, so the first call can record both serial
        ' numbers at once.
        If First Then
            NumSerieCPS = LaSaisie(0)
            NumSerieVitale = LaSaisieV(0)
            Return True
        End If
        ' The CPS card is checked before the Vitale card. Any CPS failure returns before the
        ' Vitale status is looked at, even though that status was already fetched.
        Select Case LaSaisie(1)
            Case "Present", "Identique"
                NumSerieCPS = LaSaisie(0)
                ' on continue
            Case "Different", "Absent"
                If LaSaisie(1) = "Absent" Then
                    Mess = "Attention la carte CPS est absente du lecteur !"
                Else
                    Mess = ("Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !")
                End If
                Mess = Mess & (ControlChars.CrLf) & ("Veuillez insérer la carte CPS initiale ou bien annuler cette opération.")
                If MsgBox(Mess, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, "Insérer la carte CPS initiale") = MsgBoxResult.Cancel Then
                    Return False
                Else
                    ' This flag is set only when the user retries after a CPS problem.
                    ' CheckandInitReferentielFiles later passes it to each service call.
                    ' NumSerieCPS is not updated on this retry path.
                    RazCodePorteurCPS = True
                    ' Only one retry is allowed. If the card state is still not "Present" or
                    ' "Identique", the operation is abandoned without asking again.
                    S = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
                    Dim LaSaisieCPS() As String = S.Split(";")
                    Select Case LaSaisieCPS(1)
                        Case "Present", "Identique"
                            Exit Select
                        Case Else
                            If LaSaisieCPS(1) = "Absent" Then
                                Mess = ("Attention la carte CPS est absente du lecteur !")
                            Else
                                Mess = ("Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !")
                            End If
                            Mess = (Mess & (ControlChars.CrLf) & ("Opération abandonnée !"))
                            Call MsgBox(Mess, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Opération abandonnée")
                            Return False
                    End Select
                End If
            Case Else
                Call MsgBox(("Attention !") & (ControlChars.CrLf) & ("Erreur d'accès à la carte CPS état  : " & LaSaisie(1)), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Opération abandonnée")
                Return False
        End Select
        Select Case LaSaisieV(1)
            Case "Present", "Identique"
                'On continue
            Case "Different", "Absent"
                If LaSaisieV(1) = "Absent" Then
                    Mess = ("Attention la carte Vitale est absente du lecteur !")
                Else
                    Mess = ("Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !")
                End If
                Mess = (Mess & (ControlChars.CrLf) & ("Veuillez insérer la carte Vitale initiale ou bien annuler cette opération."))
                If (MsgBox(Mess, (MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel), "Insérer la carte Vitale initiale") = MsgBoxResult.Cancel) Then
                    Return False
                Else
                    ' The Vitale retry mirrors the CPS one but leaves RazCodePorteurCPS unchanged.
                    S = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
                    Dim LaSaisieVit() As String = S.Split(";")
                    Select Case LaSaisieVit(1)
                        Case "Present", "Identique"
                            Exit Select
                        Case Else
                            If LaSaisieVit(1) = "Absent" Then
                                Mess = ("Attention la carte Vitale est absente du lecteur !")
                            Else
                                Mess = ("Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !")
                            End If
                            Mess = (Mess & (ControlChars.CrLf) & ("Opération abandonnée !"))
                            Call MsgBox(Mess, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Opération abandonnée")
                            Return False
                    End Select
                End If
            Case Else
                Call MsgBox(("Attention !") & (ControlChars.CrLf) & ("Erreur d'accès à la carte Vitale état : " & LaSaisieV(1)), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Opération abandonnée")
                Return False
        End Select
        Return True
    End Function
#End Region

#Region "verification referentiels"
    ''' <summary>
    ''' Returns the date of the last successful check as a short date string. The starting value is
    ''' yesterday, so a machine with no referential file always compares as stale. For example, if
    ''' today is the 10th, the 9th is less than the 10th, and a refresh follows.
    ''' </summary>
    Function CheckandInitReferentielFiles(ByVal ToConfirm As Boolean) As String
        Dim DerniereVerifRef As String
        Dim DerniereVerifM As String
        Dim DerniereVerifD As String
        SVJob.FichierMotif = SVJob.AppPath + "\listemotifs.xml"
        SVJob.FichierDuree = SVJob.AppPath + "\listedurees.xml"
        DerniereVerifRef = Today.AddDays(-1).ToShortDateString
        DerniereVerifM = "2016.01.01"
        DerniereVerifD = "2016.01.01"
        Dim FichierReferentielY As String = SVJob.AppPath + "\aatreferentiel.xml"
        ' If the saved version file exists, the check date comes from AppIni, or from the file's
        ' last write date when the key is missing. The motif and duration versions are read from
        ' the deserialized service response and shown on BtReferentiel.
        If File.Exists(FichierReferentielY) Then  ' on lit le fichier pour récuperer les dates des fichiers
            Try
                Dim serializer As XmlSerializer = New XmlSerializer(GetType(WelnoVik.ServiceAATv2.GetVersionsReferentielResponse))
                Dim AnalyseF As FileInfo = New FileInfo(FichierReferentielY)
                DerniereVerifRef = Lire_Ini("AAT", "AAT_REF_DATE", AnalyseF.LastWriteTime.ToShortDateString, AppIni)
                ' Open a file to read from .
                Using fs As New FileStream(FichierReferentielY, System.IO.FileMode.Open)
                Dim Resultats As WelnoVik.ServiceAATv2.GetVersionsReferentielResponse = serializer.Deserialize(fs)
                DerniereVerifM = Resultats.GetVersionReferentielReturn.VersionMotifs
                DerniereVerifD = Resultats.GetVersionReferentielReturn.VersionDureesIndicatives
                BtReferentiel.Text = "Référentiel AAT > Motifs : " & Resultats.GetVersionReferentielReturn.VersionMotifs & " / Durées :" & Resultats.GetVersionReferentielReturn.VersionDureesIndicatives & " (contrôlé le :" & DerniereVerifRef & ")"
                End Using
            Catch ex As Exception
            End Try
        End If
        ' A missing motif or duration file forces a refresh even if a check already happened
        ' today.
        Dim MiseajourNecessaire As Boolean = (Not File.Exists(SVJob.FichierMotif)) Or (Not File.Exists(SVJob.FichierDuree))
        ' CDate parses the date in the current culture, the same culture ToShortDateString used
        ' when the date was written. A date equal to today skips the refresh unless ToConfirm is
        ' set.
        If CDate(DerniereVerifRef) < Date.Today Or ToConfirm Or MiseajourNecessaire Then
            ' A card failure returns before Ecrire_Ini, so the stored date stays unchanged and the
            ' next call tries again.
            If (CheckCartes(False) = False) Then Return DerniereVerifRef
            ' Appending ";;" guarantees at least three elements after the split, so index 1 always
            ' exists. For example, a bare reply "NOK" becomes "NOK;;", which gives an empty error
            ' text instead of an index error.
            Dim rep_Demandereferentiel = WelnoVik.GetAAT.demandereferentiel(CPSEmetteur, SVJob.AppPath + "\aatreferentiel.xml", RazCodePorteurCPS, SVJob.GuidInstallation) + ";;"
            Dim ParamsReferentiels() As String = rep_Demandereferentiel.Split(";"c)
            ' An error reply also leaves the stored date unchanged, so the refresh is attempted
            ' again on the next call.
            If ParamsReferentiels(0) = "NOK" Then
                MsgBox("Erreur lors de la vérification des référentiels : " + vbNewLine + ParamsReferentiels(1), MsgBoxStyle.Information, "Vérification des référentiels")
                Return DerniereVerifRef ' un message à voir traiter et ensuite on re verifiera !
            End If
            ' On success the first field is the motif version and the second is the duration
            ' version. The replies from the two file downloads are kept in locals and are not
            ' examined here. The date and versions are recorded whatever those replies contain.
            Dim _VersionMotifs = ParamsReferentiels(0)
            Dim _VersionDureesIndicatives = ParamsReferentiels(1)
            Dim CR_Motif_Rendu = WelnoVik.GetAAT.demandermotifs(CPSEmetteur, SVJob.FichierMotif, RazCodePorteurCPS, SVJob.GuidInstallation)
            Dim CR_Referentiel_Rendu = WelnoVik.GetAAT.demanderdurees(CPSEmetteur, SVJob.FichierDuree, RazCodePorteurCPS, SVJob.GuidInstallation)
            DerniereVerifD = _VersionDureesIndicatives
            DerniereVerifM = _VersionMotifs
            DerniereVerifRef = Today.ToShortDateString
            BtReferentiel.Text = "Référentiel AAT > Motifs : " & DerniereVerifM & " / Durées :" & DerniereVerifD & " (contrôlé le :" & DerniereVerifRef & ")"
        End If
        ' This runs on every path that gets this far, including when no refresh was needed. When
        ' the key was missing, it stores the file's last write date as the check date.
        Ecrire_Ini("AAT", "AAT_REF_DATE", DerniereVerifRef, AppIni)
        If ToConfirm Then
            MsgBox("Dernière vérification des référentiels du téléservices AATi : " & DerniereVerifRef, MsgBoxStyle.Information, "Vérification des référentiels")
        End If
        Return DerniereVerifRef
    End Function
#End Region

#Region "Champs PDF"
    ''' <summary>
    ''' Opens the PDF with iTextSharp and returns the names of its AcroForm fields, in the order the
    ''' field dictionary's key collection gives them. A PDF without form fields gives an empty list.
    ''' The Using block disposes of the reader before the list is returned.
    ''' </summary>
    Function PDF_ListChamps(PdfIn As String) As List(Of String)
        Dim liste = New List(Of String)
        Using pdfReader As iTextSharp.text.pdf.PdfReader = New iTextSharp.text.pdf.PdfReader(PdfIn)
        Dim fields As AcroFields = pdfReader.AcroFields
        Dim fieldKeys As ICollection(Of String) = fields.Fields.Keys
        For fld = 0 To fields.Fields.Count - 1
            liste.Add(fieldKeys(fld).ToString)
        Next
        End Using

        Return liste
    End Function
#End Region

End Class
