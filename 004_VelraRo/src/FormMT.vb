' Drives a Windows form that prepares and sends the declaration of a patient's chosen treating
' doctor, fills the printable form and queries the patient's insurance rights. On load, card data
' held in shared semicolon-separated strings (CPS_B1, CPS_B2, Vitale_Beneficiaire, Vitale_Assure)
' is copied into Cerfacil.ini. The INI is then read back into a list of values that runs parallel
' to the field names of Data\MT.PDF, and those values are shown in a spreadsheet grid. Sending
' checks that the original CPS and Vitale cards are still in the reader, builds request objects
' from the split card strings, passes them to a web service or to WelnoVik.GetDMT, and writes the
' reply as an acknowledgement PDF with iTextSharp. LesChampsDuPDF and LesValeurs must stay
' index-aligned, and AppIni must be set before any INI access.
Imports System.io
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Web.Services.Protocols

Public Class FormMT
    Public PDFOut As String = "mtok.pdf"
    ''' <summary>
    ''' Address of a host procedure that GetCallbackPDF calls through CallWindowProc. Zero means no
    ''' host is attached. BtEnvoi_Click converts the value to Boolean, so any nonzero value counts
    ''' as true there.
    ''' </summary>
    Public SubCallBack As Long

    ''' <summary>
    ''' Names of the AcroForm fields of Data\MT.PDF, in the order PDF_ListChamps reads them.
    ''' LesValeurs holds one value per name at the same index, and both SS_Remplir and PDF_Remplir
    ''' pair the two lists by position.
    ''' </summary>
    Private LesChampsDuPDF As List(Of String)
    ''' <summary>
    ''' Filled by ListValeursMT_FromINI, which adds exactly one entry per field name and uses an
    ''' empty string for any name it does not map.
    ''' </summary>
    Private LesValeurs As List(Of String)
    ''' <summary>
    ''' Doctor, insured and beneficiary identity captured by CPSVitale_To_Ini, which runs only when
    ''' a Vitale beneficiary was present at load. If it did not run, these stay Nothing.
    ''' BtEnvoi_Click shows them in the confirmation dialog and prefixes Medecin_Adeli with "0" to
    ''' build the sender identifier.
    ''' </summary>
    Private Medecin_Nom As String
    Private Medecin_PNom As String
    Private Medecin_Adeli As String
    Private Assure_Nom As String
    Private Assure_PNom As String
    Private Assure_Nir As String
    Private Beneficiaire_Nom_PNom As String
    ''' <summary>
    ''' Card serials, taken from the first field of each verification reply only when CheckCartes is
    ''' called with a nonzero First. Form2_Load resets them to empty.
    ''' </summary>
    Private NumSerieCPS As String
    Private NumSerieVitale As String
    ''' <summary>
    ''' Set to True after the user is asked to reinsert the CPS card in CheckCartes, then passed to
    ''' demandefluxdmt and demandefluxadr. Nothing in the form sets it back to False, so once raised
    ''' it stays raised for every later send from the same form instance.
    ''' </summary>
    Private RazCodePorteurCPS As Boolean = False

    ''' <summary>
    ''' Used by GetCallbackPDF to call the host procedure whose address is held in SubCallBack.
    ''' </summary>
    Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As IntPtr, ByVal hwnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long, ByVal dwNewLong As Long) As Long

    ''' <summary>
    ''' Load order matters. The grid layout must exist before SS_Remplir writes into it. The field
    ''' names must be known before ListValeursMT_FromINI maps them. AppIni must be set before
    ''' CPSVitale_To_Ini writes the card data, so that the values read next reflect the inserted
    ''' cards.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumSerieCPS = ""
        NumSerieVitale = ""
        ' Loads the grid layout from MT.CIL. Its cell tags are what SS_Remplir matches against PDF
        ' field names and bracketed INI keys.
        SSMT.LoadFromFile(SVJob.AppPath + "\Data\MT.CIL")
        SSMT.Refresh()

        LesChampsDuPDF = PDF_ListChamps(SVJob.AppPath + "\Data\MT.PDF")
        AppIni = SVJob.AppPath + "\Cerfacil.ini"
        ' The INI is overwritten only when beneficiary data was read from a Vitale card. Otherwise
        ' the form shows whatever values the INI already holds, and the identity fields used by
        ' BtEnvoi_Click stay unset.
        If SVJob.Vitale_Beneficiaire <> "" Then
            CPSVitale_To_Ini()
        End If
        LesValeurs = ListValeursMT_FromINI()
        SS_Remplir()
        ' The result is ignored here. A missing or different card still produces the warning
        ' dialogs, but the form stays open whatever the user answers.
        CheckCartes(0)
    End Sub
    ''' <summary>
    ''' Verifies that the cards in the reader match the serials recorded at the start of the
    ''' operation, returning -1 (VB True) when both pass and 0 otherwise. The CPS card is checked
    ''' first; the Vitale card is checked only if the CPS passes. "Present" and "Identique" are
    ''' accepted. "Different" and "Absent" give the user one chance to reinsert the card before a
    ''' second check. Any other status aborts at once with the status shown.
    ''' </summary>
    Public Function CheckCartes(ByVal First As Integer) As Integer
        ' Both verification calls run before First is tested, so even capture mode queries the
        ' reader. Each reply is split on ";". Field 0 is the serial and field 1 the status.
        Dim ContenuCPS As String = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
        Dim ACPS() As String = ContenuCPS.Split(";")
        Dim eRetlecture As String = ""
        Dim ContenuVitale As String = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
        Dim AVitale() As String = ContenuVitale.Split(";")
        ' Capture mode only records the serials returned by the reader and reports success without
        ' judging the status.
        If First <> 0 Then
            NumSerieCPS = ACPS(0)
            NumSerieVitale = AVitale(0)
            Return -1
        End If
        ' The empty "Present" and "Identique" cases make those statuses fall through to the Vitale
        ' check with nothing done.
        Select Case ACPS(1)
            Case "Present"
            Case "Identique"  'bug serial 9 digits
            ' A single retry: the user confirms reinsertion with OK, and Cancel ends with 0 before
            ' the card is queried again.
            Case "Different", "Absent"
                If ACPS(1) = "Absent" Then
                    eRetlecture = "Attention la carte CPS est absente du lecteur !"
                Else
                    eRetlecture = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                End If
                eRetlecture = eRetlecture & vbCrLf & "Veuillez insérer la carte CPS initiale ou bien annuler cette opération."
                Dim result3 = MsgBox(eRetlecture, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "Insérer la carte CPS initiale")
                If result3 = MsgBoxResult.Cancel Then
                    Return 0
                End If
                ' Raised as soon as the user agrees to reinsert, before the second check is known
                ' to succeed, so it stays True even when that check then fails.
                RazCodePorteurCPS = True
                ContenuCPS = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
                ACPS = ContenuCPS.Split(";")
                ' On the second check any status other than "Present" or "Identique" aborts.
                ' "Absent" gets its own wording; every other status reuses the mismatch message.
                Select Case ACPS(1)
                    Case "Present"
                    Case "Identique" 'bug serial 9 digits
                    Case Else
                        If ACPS(1) = "Absent" Then
                            eRetlecture = "Attention la carte CPS est absente du lecteur !"
                        Else
                            eRetlecture = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                        End If
                        eRetlecture = eRetlecture & vbCrLf & "Opération abandonnée !"
                        Dim result4 = MsgBox(eRetlecture, MsgBoxStyle.Exclamation, "Opération abandonnée")
                        Return 0
                End Select
            ' Covers reader or driver statuses other than the four known ones. The raw status text
            ' is shown so the user can report it.
            Case Else
                MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte CPS état  : " + ACPS(1), MsgBoxStyle.Exclamation, "Opération abandonnée")
                Return 0
        End Select
        ' Mirrors the CPS logic for the Vitale card but does not touch RazCodePorteurCPS.
        Select Case AVitale(1)
            Case "Present"
            Case "Identique" 'bug serial 9 digits
            Case "Different", "Absent"
                If AVitale(1) = "Absent" Then
                    eRetlecture = "Attention la carte Vitale est absente du lecteur !"
                Else
                    eRetlecture = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                End If
                eRetlecture = eRetlecture & vbCrLf & "Veuillez insérer la carte Vitale initiale ou bien annuler cette opération."
                Dim result = MsgBox(eRetlecture, MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "Insérer la carte Vitale initiale")
                If result = MsgBoxResult.Cancel Then
                    Return 0
                End If
                ContenuVitale = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
                AVitale = ContenuVitale.Split(";")
                Select Case AVitale(1)
                    Case "Present"
                    Case "Identique" 'bug serial 9 digits
                    Case Else
                        If AVitale(1) = "Absent" Then
                            eRetlecture = "Attention la carte Vitale est absente du lecteur !"
                        Else
                            eRetlecture = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                        End If
                        eRetlecture = eRetlecture & vbCrLf & "Opération abandonnée !"
                        Dim result2 = MsgBox(eRetlecture, MsgBoxStyle.Exclamation, "Opération abandonnée")
                        Return 0
                End Select
            Case Else

                MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte Vitale état : " + AVitale(1), MsgBoxStyle.Exclamation, "Opération abandonnée")
                Return 0

        End Select
        ' Reached only when both cards passed. Callers test the result either with Not
        ' (BtEnvoi_Click) or against 0 (BtLireADR_Click).
        Return -1
    End Function
    ''' <summary>
    ''' Writes the transmission acknowledgement for a DMTV3 reply to afile as a two-column table of
    ''' label and value. Doctor and beneficiary data come from the shared card strings, and the
    ''' declaration number and organisation come from the reply.
    ''' </summary>
    Public Sub PDF_AccuseReception(ByVal e As DMTV3.type_teledeclarerMTResponse, ByVal afile As String)
        Dim Rupt As String = ";"
        ' The leading ";" shifts every field up by one index, so index n here holds field n-1 of
        ' the raw string. For example, "a;b" becomes {"", "a", "b"}. CPSVitale_To_Ini splits
        ' without the prefix, which is why the same doctor name is read at 6 here and at 5 there.
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)
        Dim doc As Document = New Document()
        Dim m As New MemoryStream()
        ' FileMode.Create overwrites any earlier acknowledgement at the same path. The stream is
        ' owned by the writer, and doc.Close finishes the PDF.
        Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(afile, FileMode.Create))
        doc.Open()
        Dim monParagraphe As New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        monParagraphe.Alignment = Element.ALIGN_CENTER
        doc.Add(monParagraphe)
        Dim titre As Paragraph = New Paragraph("Déclaration du choix du Médecin Traitant")
        titre.Alignment = Element.ALIGN_CENTER
        doc.Add(titre)


        'Création du tableau
        Dim table As PdfPTable = New PdfPTable(2)
        ' Applies only to cells added from plain strings. Cells passed in as PdfPCell objects keep
        ' their own borders, so only the value column gets the width-2 border.
        table.DefaultCell.BorderWidth = 2

        Dim cell11 As PdfPCell = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cell11.HorizontalAlignment = Element.ALIGN_RIGHT
        cell11.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell11)
        ' Doctor surname and first name from CPS_B1 (prefixed indices 6 and 7), the same pair
        ' Demande_MT sends as nomPatronymique and prenomUsuel.
        table.AddCell(Listing1(6) & " " & Listing1(7))

        Dim cell14 As PdfPCell = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cell14.HorizontalAlignment = Element.ALIGN_RIGHT
        cell14.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell14)
        ' The identifier and its key from CPS_B2 (prefixed 9 and 10), which the requests send as
        ' identifiantFacturation Value and cle.
        table.AddCell(Listing2(9) & " " & Listing2(10))

        Dim cell12 As PdfPCell = New PdfPCell(New Paragraph("Bénéficiare :"))
        cell12.HorizontalAlignment = Element.ALIGN_RIGHT
        cell12.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell12)
        Dim MNom As String = ""
        Dim MPNom As String = ""
        ' Field 1 wins over field 2 when both are non-empty, because it is tested second. Field 2
        ' is used only when field 1 is blank. The requests send field 1 as nomUsuel and field 2 as
        ' nomFamille.
        If Listing3(2) <> "" Then
            MNom = Listing3(2)
        End If
        If Listing3(1) <> "" Then
            MNom = Listing3(1)
        End If
        If Listing3(3) <> "" Then
            MPNom = Listing3(3)
        End If
        table.AddCell(MNom & " " & MPNom)

        Dim cell13 As PdfPCell = New PdfPCell(New Paragraph("Date de naissance :"))
        cell13.HorizontalAlignment = Element.ALIGN_RIGHT
        cell13.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell13)
        ' Field 12 holds the birth date as year, month and day digits. The characters are
        ' rearranged by position into day-month-year: characters 7-8, then 5-6, then 1-4. A
        ' shorter string gives truncated parts rather than an error.
        table.AddCell(Mid(Listing3(12), 7, 2) & "-" & Mid(Listing3(12), 5, 2) & "-" & Strings.Left(Listing3(12), 4))

        Dim cell21 As PdfPCell = New PdfPCell(New Paragraph("Date de transmission :"))
        cell21.HorizontalAlignment = Element.ALIGN_RIGHT
        cell21.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell21)
        ' Only the date part of the reply's timestamp is kept, formatted with the current
        ' culture's short date pattern.
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)

        Dim cell22 As PdfPCell = New PdfPCell(New Paragraph("N° déclaration :"))
        cell22.HorizontalAlignment = Element.ALIGN_RIGHT
        cell22.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell22)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)

        Dim cell24 As PdfPCell = New PdfPCell(New Paragraph("Régime :"))
        cell24.HorizontalAlignment = Element.ALIGN_RIGHT
        cell24.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell24)
        ' The regime, organisation code and name all come from the reply's ORGANISME, not from the
        ' card, so they show what the service recorded.
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)

        Dim cell26 As PdfPCell = New PdfPCell(New Paragraph("Organisme :"))
        cell26.HorizontalAlignment = Element.ALIGN_RIGHT
        cell26.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell26)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)

        Dim cell25 As PdfPCell = New PdfPCell(New Paragraph("Nom :"))
        cell25.HorizontalAlignment = Element.ALIGN_RIGHT
        cell25.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell25)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)

        doc.Close()

    End Sub

    ''' <summary>
    ''' Same layout and sources as PDF_AccuseReception. Demande_MTV3 calls this one, while
    ''' Demande_MT calls the other.
    ''' </summary>
    Public Sub PDF_AccuseReceptionMT3(ByVal e As DMTV3.type_teledeclarerMTResponse, ByVal afile As String)
        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)
        Dim doc As Document = New Document()
        Dim m As New MemoryStream()
        Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, New FileStream(afile, FileMode.Create))
        doc.Open()
        Dim monParagraphe As New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        monParagraphe.Alignment = Element.ALIGN_CENTER
        doc.Add(monParagraphe)
        Dim titre As Paragraph = New Paragraph("Déclaration du choix du Médecin Traitant")
        titre.Alignment = Element.ALIGN_CENTER
        doc.Add(titre)


        'Création du tableau
        Dim table As PdfPTable = New PdfPTable(2)
        table.DefaultCell.BorderWidth = 2

        Dim cell11 As PdfPCell = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cell11.HorizontalAlignment = Element.ALIGN_RIGHT
        cell11.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell11)
        table.AddCell(Listing1(6) & " " & Listing1(7))

        Dim cell14 As PdfPCell = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cell14.HorizontalAlignment = Element.ALIGN_RIGHT
        cell14.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell14)
        table.AddCell(Listing2(9) & " " & Listing2(10))

        Dim cell12 As PdfPCell = New PdfPCell(New Paragraph("Bénéficiare :"))
        cell12.HorizontalAlignment = Element.ALIGN_RIGHT
        cell12.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell12)
        Dim MNom As String = ""
        Dim MPNom As String = ""
        If Listing3(2) <> "" Then
            MNom = Listing3(2)
        End If
        If Listing3(1) <> "" Then
            MNom = Listing3(1)
        End If
        If Listing3(3) <> "" Then
            MPNom = Listing3(3)
        End If
        table.AddCell(MNom & " " & MPNom)

        Dim cell13 As PdfPCell = New PdfPCell(New Paragraph("Date de naissance :"))
        cell13.HorizontalAlignment = Element.ALIGN_RIGHT
        cell13.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell13)
        table.AddCell(Mid(Listing3(12), 7, 2) & "-" & Mid(Listing3(12), 5, 2) & "-" & Strings.Left(Listing3(12), 4))

        Dim cell21 As PdfPCell = New PdfPCell(New Paragraph("Date de transmission :"))
        cell21.HorizontalAlignment = Element.ALIGN_RIGHT
        cell21.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell21)
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)

        Dim cell22 As PdfPCell = New PdfPCell(New Paragraph("N° déclaration :"))
        cell22.HorizontalAlignment = Element.ALIGN_RIGHT
        cell22.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell22)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)

        Dim cell24 As PdfPCell = New PdfPCell(New Paragraph("Régime :"))
        cell24.HorizontalAlignment = Element.ALIGN_RIGHT
        cell24.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell24)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)

        Dim cell26 As PdfPCell = New PdfPCell(New Paragraph("Organisme :"))
        cell26.HorizontalAlignment = Element.ALIGN_RIGHT
        cell26.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell26)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)

        Dim cell25 As PdfPCell = New PdfPCell(New Paragraph("Nom :"))
        cell25.HorizontalAlignment = Element.ALIGN_RIGHT
        cell25.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell25)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)

        doc.Close()

    End Sub
    ''' <summary>
    ''' Same layout for the WelnoVik.ServiceDMT response, with a blank paragraph before the table and
    ''' default cell borders.
    ''' </summary>
    Public Sub PDF_AccuseReceptionMT3ex(ByVal e As WelnoVik.ServiceDMT.type_teledeclarerMTResponse, ByVal afile As String)
        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)
        Dim doc As Document = New Document()
        Dim m As New MemoryStream()
        ' The stream is kept in a variable so it can be closed explicitly after doc.Close, in
        ' addition to whatever the writer does on close.
        Dim Sortie As New FileStream(afile, FileMode.Create)
        Dim writer As iTextSharp.text.pdf.PdfWriter = iTextSharp.text.pdf.PdfWriter.GetInstance(doc, Sortie)
        doc.Open()
        Dim monParagraphe As New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        monParagraphe.Alignment = Element.ALIGN_CENTER
        doc.Add(monParagraphe)
        Dim titre As Paragraph = New Paragraph("Déclaration du choix du Médecin Traitant")
        titre.Alignment = Element.ALIGN_CENTER
        doc.Add(titre)
        Dim titre2 As Paragraph = New Paragraph(" ")
        titre2.Alignment = Element.ALIGN_CENTER
        doc.Add(titre2)


        'Création du tableau
        Dim table As PdfPTable = New PdfPTable(2)

        Dim cell11 As PdfPCell = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cell11.HorizontalAlignment = Element.ALIGN_RIGHT
        cell11.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell11)
        table.AddCell(Listing1(6) & " " & Listing1(7))

        Dim cell14 As PdfPCell = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cell14.HorizontalAlignment = Element.ALIGN_RIGHT
        cell14.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell14)
        table.AddCell(Listing2(9) & " " & Listing2(10))

        Dim cell12 As PdfPCell = New PdfPCell(New Paragraph("Bénéficiare :"))
        cell12.HorizontalAlignment = Element.ALIGN_RIGHT
        cell12.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell12)
        Dim MNom As String = ""
        Dim MPNom As String = ""
        If Listing3(2) <> "" Then
            MNom = Listing3(2)
        End If
        If Listing3(1) <> "" Then
            MNom = Listing3(1)
        End If
        If Listing3(3) <> "" Then
            MPNom = Listing3(3)
        End If
        table.AddCell(MNom & " " & MPNom)

        Dim cell13 As PdfPCell = New PdfPCell(New Paragraph("Date de naissance :"))
        cell13.HorizontalAlignment = Element.ALIGN_RIGHT
        cell13.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell13)
        table.AddCell(Mid(Listing3(12), 7, 2) & "-" & Mid(Listing3(12), 5, 2) & "-" & Strings.Left(Listing3(12), 4))

        Dim cell21 As PdfPCell = New PdfPCell(New Paragraph("Date de transmission :"))
        cell21.HorizontalAlignment = Element.ALIGN_RIGHT
        cell21.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell21)
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)

        Dim cell22 As PdfPCell = New PdfPCell(New Paragraph("N° déclaration :"))
        cell22.HorizontalAlignment = Element.ALIGN_RIGHT
        cell22.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell22)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)

        Dim cell24 As PdfPCell = New PdfPCell(New Paragraph("Régime :"))
        cell24.HorizontalAlignment = Element.ALIGN_RIGHT
        cell24.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell24)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)

        Dim cell26 As PdfPCell = New PdfPCell(New Paragraph("Organisme :"))
        cell26.HorizontalAlignment = Element.ALIGN_RIGHT
        cell26.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell26)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)

        Dim cell25 As PdfPCell = New PdfPCell(New Paragraph("Nom :"))
        cell25.HorizontalAlignment = Element.ALIGN_RIGHT
        cell25.VerticalAlignment = Element.ALIGN_CENTER
        table.AddCell(cell25)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)

        doc.Close()
        Sortie.Close()

    End Sub

    ''' <summary>
    ''' Opens the blank form and returns its field names. The index order of this list becomes the
    ''' pairing key for LesValeurs, so the grid and the filled PDF both depend on it.
    ''' </summary>
    Public Function PDF_ListChamps(ByVal PdfIn As String) As List(Of String)
        Dim MM As New List(Of String)
        Dim form As PdfReader
        Dim fields As AcroFields
        form = New PdfReader(PdfIn)
        fields = form.AcroFields
        ' Names are taken in the order the field collection enumerates its keys, not in page or
        ' tab order.
        For i As Integer = 0 To fields.Fields.Count - 1
            MM.Add(fields.Fields.Keys(i).ToString)
        Next
        Return MM
    End Function
    ''' <summary>
    ''' Maps each PDF field name to a value read from the INI. Boxed fields receive one character
    ''' each. Every field contributes exactly one entry, so the result stays index-aligned with
    ''' LesChampsDuPDF. Names not listed produce "".
    ''' </summary>
    Public Function ListValeursMT_FromINI() As List(Of String)
        Dim Ret As New List(Of String)
        Dim VF As String
        Dim R As String
        For Each champ As String In LesChampsDuPDF
            Select Case champ
                ' Each "immN" box takes character N of the trimmed NUMSS. Mid returns "" past the
                ' end, so a 10-character number leaves boxes 11 to 13 empty instead of failing.
                Case "imm 1"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Strings.Left(VF, 1)
                Case "imm2"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 2, 1)
                Case "imm3"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 3, 1)
                Case "imm4"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 4, 1)
                Case "imm5"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 5, 1)
                Case "imm6"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 6, 1)
                Case "imm7"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 7, 1)
                Case "imm8"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 8, 1)
                Case "imm9"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 9, 1)
                Case "imm10"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 10, 1)
                Case "imm11"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 11, 1)
                Case "imm12"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 12, 1)
                Case "imm13"
                    VF = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    R = Mid(VF, 13, 1)
                ' The two key boxes take the first and the last character of CLENUMSS. For "07"
                ' they get "0" and "7". A one-character key puts the same character in both boxes.
                Case "clé1"
                    VF = Trim(Lire_Ini("PATIENT", "CLENUMSS", "", AppIni))
                    R = Strings.Left(VF, 1)
                Case "clé2"
                    VF = Trim(Lire_Ini("PATIENT", "CLENUMSS", "", AppIni))
                    R = Strings.Right(VF, 1)
                ' "nom" and "prénom" are filled from the insured's keys NOMASS and PRENOMASS,
                ' while the "ben" variants use the beneficiary's NOM and PRENOM.
                Case "nom"
                    VF = Trim(Lire_Ini("PATIENT", "NOMASS", "", AppIni))
                    R = UCase(VF)
                Case "nom ben"
                    VF = Trim(Lire_Ini("PATIENT", "NOM", "", AppIni))
                    R = UCase(VF)
                Case "prénom"
                    VF = Trim(Lire_Ini("PATIENT", "PRENOMASS", "", AppIni))
                    R = UCase(VF)
                Case "prénom ben"
                    VF = Trim(Lire_Ini("PATIENT", "PRENOM", "", AppIni))
                    R = UCase(VF)
                ' DATEN is assumed to be "JJ/MM/AAAA". Day boxes take positions 1-2, month boxes
                ' 4-5, and year boxes 7, 8, 9 and the last character, which skips the two
                ' separators.
                Case "j1"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Strings.Left(VF, 1)
                Case "j2"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 2, 1)
                Case "m1"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 4, 1)
                Case "m2"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 5, 1)
                Case "an1"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 7, 1)
                Case "an2"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 8, 1)
                Case "an3"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Mid(VF, 9, 1)
                Case "an4"
                    VF = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    R = Strings.Right(VF, 1)
                Case "adresse1"
                    VF = Trim(Lire_Ini("PATIENT", "ADR1", "", AppIni))
                    R = UCase(VF)
                Case "adresse2"
                    VF = Trim(Lire_Ini("PATIENT", "ADR2", "", AppIni))
                    R = UCase(VF)
                Case "adresse3"
                    ' Postal code and town share one line joined by a space. The result is not
                    ' trimmed, so it is a single space when both keys are empty.
                    VF = Trim(Lire_Ini("PATIENT", "CP", "", AppIni)) & " " & Trim(Lire_Ini("PATIENT", "VILLE", "", AppIni))
                    R = UCase(VF)
                Case "nom medecin"
                    VF = Trim(Lire_Ini("MEDECIN", "NOM", "", AppIni))
                    R = UCase(VF)
                Case "prénom médecin"
                    VF = Trim(Lire_Ini("MEDECIN", "PRENOM", "", AppIni))
                    R = UCase(VF)
                ' Nine boxes: the first eight take characters 1 to 8 by position and the ninth
                ' takes the last character. An identifier of 11 characters, "ABCDEFGHIJK", fills A
                ' to H and then K.
                Case "num ident med1"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Strings.Left(VF, 1)
                Case "num ident med2"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 2, 1)
                Case "num ident med3"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 3, 1)
                Case "num ident med4"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 4, 1)
                Case "num iden med5"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 5, 1)
                Case "num ident med6"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 6, 1)
                Case "num ident med7"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 7, 1)
                Case "num ident med8"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Mid(VF, 8, 1)
                Case "num ident med9"
                    VF = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    R = Strings.Right(VF, 1)
                Case "dat1"
                    ' When DATE is missing, today's date in dd/MM/yyyy is the default.
                    ' CPSVitale_To_Ini stores Today.ToShortDateString, so the box positions below
                    ' assume that the short date also reads dd/MM/yyyy.
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Strings.Left(VF, 1)
                Case "dat2"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 2, 1)
                Case "dat3"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 4, 1)
                Case "dat4"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 5, 1)
                Case "dat5"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 7, 1)
                Case "dat6"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 8, 1)
                Case "dat7"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Mid(VF, 9, 1)
                Case "dat8"
                    VF = Trim(Lire_Ini("MEDECIN", "DATE", Format(Now, "dd/MM/yyyy"), AppIni))
                    R = Strings.Right(VF, 1)
                ' Field names not mapped above, such as check boxes or signature areas, stay blank
                ' so the list keeps one entry per field.
                Case Else
                    R = ""
            End Select
            ' Adding here, outside the Select, guarantees exactly one entry per field name,
            ' whichever branch ran.
            Ret.Add(R)

        Next
        Return Ret
    End Function

    ''' <summary>
    ''' Copies doctor, insured and beneficiary data from the card strings into the MEDECIN and
    ''' PATIENT sections of the INI, keeps the key identity values in form fields, and resolves a
    ''' licence for the doctor. The strings are split without a leading ";", so indices here are one
    ''' lower than in the request and PDF methods.
    ''' </summary>
    Public Sub CPSVitale_To_Ini()
        ' Utilisé si une Secu est présente
        Dim Listing1() As String = (CPS_B1).Split(";")
        Dim Listing2() As String = (CPS_B2).Split(";")
        Dim Listing3() As String = (Vitale_Beneficiaire).Split(";")
        Dim Listing4() As String = (Vitale_Assure).Split(";")
        Dim lic As String
        Dim LicenceResult() As String
        Medecin_Nom = Listing1(5)
        Medecin_PNom = Listing1(6)
        ' The doctor's identifier and its key from CPS_B2 fields 8 and 9. The result is both the
        ' licence cache key and the IDNAT written below.
        Medecin_Adeli = Listing2(8) & Listing2(9)
        ' Licences are cached per identifier in the LICENCES section. The service is called only
        ' when no cached value exists.
        lic = Trim(Lire_Ini("LICENCES", Medecin_Adeli, "", AppIni))
        If lic = "" Then
            Dim cliwsss2 As New olblicencing.Licencing
            Try
                Dim LicenceCall As String = cliwsss2.VerifLicence("SHAMAN;" & Medecin_Adeli & ";" & Medecin_Nom & ";" & Medecin_PNom)
                LicenceResult = LicenceCall.Split(";")
                ' On "NOK" the service message is shown and "0;0;" is used without being cached.
                ' On "OK" the result is stored as field 2 then field 1, so "OK;a;b" caches "b;a;".
                ' Any other first field leaves lic empty and nothing is cached.
                Select Case LicenceResult(0)
                    Case "NOK"
                        MsgBox(LicenceResult(1), MsgBoxStyle.Critical, "Erreur accès serveur licence")
                        lic = "0;0;"
                        GoTo redo
                    Case "OK"
                        lic = LicenceResult(2) & ";" & LicenceResult(1) & ";"
                        Ecrire_Ini("LICENCES", Medecin_Adeli, lic, AppIni)
                End Select
            Catch ex As Exception
                ' Any failure of the licence call, such as a network error, also yields "0;0;"
                ' without caching, so the next load asks again.
                MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Erreur accès serveur licence")
                lic = "0;0;"
            End Try
        End If
redo:

        ' GuidInstallation takes the first part of lic. That is "0" after a failure, the cached or
        ' freshly returned value on success, and "" when the reply was neither OK nor NOK.
        Dim TidLicence() As String = lic.Split(";")
        GuidInstallation = TidLicence(0)
        ' The doctor keys are overwritten on every load with card data, so earlier manual INI
        ' values for these keys do not survive.
        Ecrire_Ini("MEDECIN", "IDNAT", Trim(Listing2(8) & Listing2(9)), AppIni)
        Ecrire_Ini("MEDECIN", "NOM", Trim(Listing1(5)), AppIni)
        Ecrire_Ini("MEDECIN", "PRENOM", Trim(Listing1(6)), AppIni)
        ' Stores today's date in the current culture's short format. ListValeursMT_FromINI later
        ' slices it by fixed positions.
        Ecrire_Ini("MEDECIN", "DATE", Today.ToShortDateString, AppIni)

        ' The insured's number and key come from Vitale_Assure fields 7 and 8. Assure_Nir joins
        ' them for display only, while the INI keeps them apart for the separate form boxes.
        Assure_Nir = Listing4(7) & Listing4(8)
        Ecrire_Ini("PATIENT", "NUMSS", Listing4(7), AppIni)
        Ecrire_Ini("PATIENT", "CLENUMSS", Listing4(8), AppIni)

        ' Beneficiary fields 0 and 2 give the displayed name and first name.
        Beneficiaire_Nom_PNom = Listing3(0) & " " & Listing3(2)
        Ecrire_Ini("PATIENT", "NOM", Listing3(0), AppIni)
        Ecrire_Ini("PATIENT", "PRENOM", Listing3(2), AppIni)
        ' When beneficiary field 13 is "0", the beneficiary's own names are also stored as the
        ' insured's.
        If Listing3(13) = "0" Then
            Assure_Nom = Listing3(0)
            Assure_PNom = Listing3(2)
            Ecrire_Ini("PATIENT", "NOMASS", Listing3(0), AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", Listing3(2), AppIni)
        Else
            ' Otherwise the insured's names come from Vitale_Assure fields 15 and 16. Only the
            ' surname falls back to the beneficiary's, so the first name can stay empty.
            ' BtEnvoi_Click covers that case by reading the grid instead.
            Assure_Nom = Listing4(15)
            If Assure_Nom = "" Then
                Assure_Nom = Listing3(0)
            End If
            Assure_PNom = Listing4(16)
            Ecrire_Ini("PATIENT", "NOMASS", Assure_Nom, AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", Assure_PNom, AppIni)
        End If
        ' The card birth date in field 11 is converted by SVJob.DateSVToDateCal. The DATEN boxes
        ' in ListValeursMT_FromINI assume that the result reads JJ/MM/AAAA.
        Dim dateNaissance As String = SVJob.DateSVToDateCal(Listing3(11))
        Ecrire_Ini("PATIENT", "DATEN", dateNaissance, AppIni)
        ' Address lines are written only when the card has them, so an empty card field leaves any
        ' earlier INI value in place.
        If Listing3(4) <> "" Then Ecrire_Ini("PATIENT", "ADR1", Listing3(4), AppIni)
        If Listing3(5) <> "" Then Ecrire_Ini("PATIENT", "ADR2", Listing3(5), AppIni)

        ' A line counts as postal code and town only when its first five characters are numeric.
        ' "12345 TOWN" gives CP "12345" and VILLE "TOWN". Field 7 is examined after field 6, so
        ' when both qualify, field 7 wins.
        If Listing3(6) <> "" Then
            If IsNumeric(Strings.Left(Listing3(6), 5)) = True Then
                Ecrire_Ini("PATIENT", "CP", Strings.Left(Listing3(6), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(Listing3(6), 6)), AppIni)
            End If
        End If

        If Listing3(7) <> "" Then
            If IsNumeric(Strings.Left(Listing3(7), 5)) = True Then
                Ecrire_Ini("PATIENT", "CP", Strings.Left(Listing3(7), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(Listing3(7), 6)), AppIni)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Puts the values into the grid in two passes, then fixes its look. The first pass writes
    ''' LesValeurs into the cell whose tag equals each PDF field name. The second pass fills cells
    ''' tagged with a bracketed INI key. A field with no tagged cell is skipped.
    ''' </summary>
    Public Sub SS_Remplir()
        Dim Valeur As String
        Dim pos As Integer
        Dim IsTrouve As Boolean
        Dim IsValeur As String
        Dim champ As String
        For pos = 0 To LesChampsDuPDF.Count - 1
            champ = LesChampsDuPDF.Item(pos)
            IsTrouve = False
            ' The scan goes column by column and row by row, and stops at the first cell whose
            ' trimmed tag matches. If two cells share a tag, only the first one found gets the
            ' value.
            For SSPC = 1 To SSMT.MaxCols
                SSMT.Col = SSPC
                For SSLg = 1 To SSMT.MaxRows
                    SSMT.Row = SSLg
                    If Trim(SSMT.CellTag) = champ Then
                        IsTrouve = True
                        Exit For        '/* On vient de trouver la bonne ligne de la boucle "For SSLg = 1 To SSMTC.MaxRows"
                    End If
                Next SSLg
                If IsTrouve = True Then
                    Exit For '/* On vient de trouver la bonne colonne de la boucle "For SSPC = 1 To SSMTC.MaxCols"
                End If
            Next SSPC
            ' The early Exit For statements leave SSMT.Col and SSMT.Row on the matching cell, so
            ' writing SSMT.Text here targets that cell. Without a match the position is on the
            ' last cell, but nothing is written.
            If IsTrouve = True Then
                SSMT.Text = LesValeurs.Item(pos)
            End If
        Next
        ' The second pass runs after the first, so a bracket-tagged cell always shows the raw INI
        ' value, even if a field name once pointed to it.
        For SSPC = 1 To SSMT.MaxCols
            SSMT.Col = SSPC
            For SSLg = 1 To SSMT.MaxRows
                SSMT.Row = SSLg
                If Trim(SSMT.CellTag) <> "" Then
                    ' The If trims the tag but the Select does not, so a tag written with spaces
                    ' around it passes the test and matches no Case.
                    Select Case SSMT.CellTag
                        ' Stripping the brackets turns the tag into the INI key: "[DATE]" becomes
                        ' DATE in MEDECIN, with today's date as the default. The patient tags look
                        ' in PATIENT with an empty default.
                        Case "[DATE]"
                            Valeur = Trim(SSMT.CellTag)
                            Valeur = Trim(Replace(Valeur, "[", ""))
                            Valeur = Trim(Replace(Valeur, "]", ""))
                            IsValeur = Lire_Ini("MEDECIN", Valeur, Format(Now, "dd/MM/yyyy"), AppIni)
                            SSMT.Text = IsValeur
                        Case "[IDNAT]"
                            Valeur = Trim(SSMT.CellTag)
                            Valeur = Trim(Replace(Valeur, "[", ""))
                            Valeur = Trim(Replace(Valeur, "]", ""))
                            IsValeur = Lire_Ini("MEDECIN", Valeur, "", AppIni)
                            SSMT.Text = IsValeur
                        Case "[NUMSS]", "[CLENUMSS]", "[DATEN]"
                            Valeur = Trim(SSMT.CellTag)
                            Valeur = Trim(Replace(Valeur, "[", ""))
                            Valeur = Trim(Replace(Valeur, "]", ""))
                            IsValeur = Lire_Ini("PATIENT", Valeur, "", AppIni)
                            SSMT.Text = IsValeur
                    End Select
                End If

            Next

        Next
        ' The rest only styles the grid to blend into the form: no headers, scroll bars, borders
        ' or grid lines, and the form's background colour.
        SSMT.RowHeadersShow = False
        SSMT.ColHeadersShow = False

        SSMT.ScrollBars = FPSpread.ScrollBarsConstants.ScrollBarsNone
        SSMT.GrayAreaBackColor = Me.BackColor
        SSMT.BackColor = Me.BackColor
        SSMT.BackColorStyle = FPSpread.BackColorStyleConstants.BackColorStyleUnderGrid
        SSMT.BorderStyle = FPSpread.BorderStyleConstants.BorderStyleNone
        SSMT.Visible = True
        ' Cells stay editable, but edits remain in the grid. PDF_Remplir and BtCerfa_Click fill
        ' the PDF from LesValeurs, which is computed only at load.
        SSMT.EditModePermanent = True
        SSMT.EditModeReplace = True
        SSMT.GridShowHoriz = False
        SSMT.GridShowVert = False
        SSMT.GridSolid = False
    End Sub
    ''' <summary>
    ''' Fills the AcroForm of PdfIn and writes a flattened copy to PdfOut. Values come either from a
    ''' UTF-8 text file of "name;value" lines or from the parallel lists LesChampsDuPDF and
    ''' LesValeurs.
    ''' </summary>
    Public Sub PDF_Remplir(ByVal PdfIn As String, ByVal PdfOut As String, Optional ByVal FichierTexte As String = "")
        Dim reader As PdfReader
        Dim stamper As PdfStamper
        Dim fields As AcroFields
        reader = New PdfReader(PdfIn)
        Dim Sortie As New FileStream(PdfOut, FileMode.Create)
        stamper = New PdfStamper(reader, Sortie)
        fields = stamper.AcroFields
        If FichierTexte <> "" Then
            Dim FichierTexteLigne As String
            Dim Objet As System.IO.StreamReader

            Dim Struct() As String
            Try

                ' Only the first two parts of each line are used, so a value that contains ";" is
                ' cut at that separator.
                Objet = New System.IO.StreamReader(FichierTexte, System.Text.Encoding.UTF8)
                Do
                    FichierTexteLigne = Objet.ReadLine()
                    If FichierTexteLigne IsNot Nothing Then
                        Struct = FichierTexteLigne.Split(";")
                        ' A line without ";" raises an index error. The Catch then skips the
                        ' remaining lines, but the stamper below still closes, so the output holds
                        ' the fields set so far.
                        fields.SetField(Struct(0), Struct(1))
                    End If
                Loop Until FichierTexteLigne Is Nothing
                Objet.Close()

            Catch ex As Exception
                ' Objet is still Nothing when opening the file itself failed, hence the test
                ' before closing.
                If Objet IsNot Nothing Then Objet.Close()
                MsgBox("Une erreur est survenue au cours de l'accès en lecture du fichier <" & FichierTexte & "> !" & vbCrLf & vbCrLf &
                        "Veuillez vérifier l'emplacement : ", MsgBoxStyle.Critical, "Erreur traitement fichier")
            End Try
        Else

            ' Relies on both lists having the same length and order, as ListValeursMT_FromINI
            ' guarantees.
            For i As Integer = 0 To LesChampsDuPDF.Count - 1

                fields.SetField(LesChampsDuPDF.Item(i), LesValeurs.Item(i))
            Next
        End If
        ' Flattening turns the fields into static page content, so the output can no longer be
        ' edited as a form.
        stamper.FormFlattening = True

        ' The stamper must close first, because it writes the final PDF into Sortie. Closing
        ' Sortie first would leave an incomplete file.
        stamper.Close()
        Sortie.Close()
    End Sub
    ''' <summary>
    ''' Builds a declaration request from the card strings and sends it over HTTPS with the CPS
    ''' authentication certificate. The client type comes from DMTITest and the payload types from
    ''' DMTV3. On success it saves the reply as XML and writes MT_AR.PDF, then returns "OK". On a
    ''' missing certificate or a SOAP or web error it returns "NOK", showing a message for the two
    ''' errors.
    ''' </summary>
    Public Function Demande_MT() As String

        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)

        Dim cert As X509Certificate2
        Dim tt As New DMTV3.type_teledeclarerMT
        Dim donneesCPS As New DMTV3.type_donnees_CPS
        ' The "01.00" level is written into both the CPS and Vitale blocks of the request.
        donneesCPS.niveau = "01.00"
        Dim porteur As New DMTV3.type_porteur
        porteur.nomPatronymique = Listing1(6)
        porteur.prenomUsuel = Listing1(7)
        Dim situationExercice As New DMTV3.type_situationExercice
        Dim situationFacturation As New DMTV3.type_situationFacturation
        Dim identifiantFacturation As New DMTV3.type_identifiantType
        identifiantFacturation.cle = Listing2(10)
        identifiantFacturation.Value = Listing2(9)

        situationFacturation.identifiantFacturation = identifiantFacturation

        situationExercice.situationFacturation = situationFacturation

        porteur.situationExercice = situationExercice
        donneesCPS.porteur = porteur

        Dim donneesClient As New DMTITest.type_donneesClient
        ' Dim Autorisations(1) creates two slots, 0 and 1, and only slot 0 is filled before the
        ' array is attached.
        Dim Autorisations(1) As DMTITest.type_autorisation
        Autorisations(0) = New DMTITest.type_autorisation
        Autorisations(0).Value = "IDAM-PLACEHOLDER"
        Autorisations(0).type = "04"
        Autorisations(0).version = "2.60"

        donneesClient.autorisation = Autorisations

        ' Two Vitale blocks are built: Dv1 goes into the request body tt, while DVitale, carrying
        ' only card nature, serial and organisation, is set on the client's donneesVitale.
        Dim DVitale As New DMTV3.type_donnees_vitale
        Dim Dv1 As New DMTV3.type_donnees_vitale
        Dv1.niveau = "01.00"

        Dim identificationExterne As New DMTV3.type_identification_externe
        ' The Vitale serial is left-padded with zeros to 12 characters: "12345" becomes
        ' "000000012345". A value longer than 12 keeps only its last 12 characters.
        Dim SN As String = Strings.Right("000000000000" & Listing4(2), 12)
        identificationExterne.numSerie = SN

        Dim SupportDCarte As New DMTV3.type_support_carte
        ' "T" is the default. A card letter other than T, R or D keeps T in Dv1 but leaves
        ' DVitale.carte.nature at its default value.
        SupportDCarte.nature = DMTV3.type_nature.T
        DVitale.carte = New DMTV3.type_support_carte
        Select Case Listing4(1)
            Case "T"
                SupportDCarte.nature = DMTV3.type_nature.T
                DVitale.carte.nature = DMTV3.type_nature.T
            Case "R"
                SupportDCarte.nature = DMTV3.type_nature.R
                DVitale.carte.nature = DMTV3.type_nature.R
            Case "D"
                SupportDCarte.nature = DMTV3.type_nature.D
                DVitale.carte.nature = DMTV3.type_nature.D
        End Select
        DVitale.carte.identificationExterne = identificationExterne

        Dv1.carte = SupportDCarte

        Dim Oragnisme As New DMTV3.type_organisme
        Oragnisme.codeRegime = Listing4(10)
        Oragnisme.codeCaisse = Listing4(11)
        Oragnisme.codeCentre = Listing4(12)

        Dim contratAMO As New DMTV3.type_contratAMO
        contratAMO.organismeAMO = Oragnisme

        Dim NirPorteur As New DMTV3.type_NIR_cle_required
        ' The insured's number and key come from Vitale_Assure fields 8 and 9, the prefixed form
        ' of the pair CPSVitale_To_Ini writes as NUMSS and CLENUMSS.
        NirPorteur.Value = Listing4(8)
        NirPorteur.cle = Listing4(9)
        contratAMO.matriculeAssure = NirPorteur
        Dv1.contratAMO = contratAMO

        Dim benef As New DMTV3.type_beneficiaire
        ' Any value of Vitale_Porteur other than "1" is sent as "0".
        If Vitale_Porteur = "1" Then
            benef.porteur = "1"
        Else
            benef.porteur = "0"
        End If

        Dim Idd As New DMTV3.type_identite
        Idd.nomDetaille = New DMTV3.type_nomDetaille
        If Listing3(2) <> "" Then Idd.nomDetaille.nomFamille = Listing3(2)
        If Listing3(1) <> "" Then Idd.nomDetaille.nomUsuel = Listing3(1)
        If Listing3(3) <> "" Then Idd.nomDetaille.prenom = Listing3(3)
        ' Field 11 starts with the certification date. Eight zeros there means no certification,
        ' so the Replace empties the check and the certified number is left out.
        Dim CheckNirCert As String = Strings.Left(Listing3(11), 8)
        CheckNirCert = CheckNirCert.Replace("00000000", "")
        If CheckNirCert <> "" Then
            Idd.NIRcertifie = New DMTV3.type_NIRcertifie
            Idd.NIRcertifie.cle = Listing3(10)
            Idd.NIRcertifie.Value = Listing3(9)
            ' Converts the eight-digit year-month-day field into the "AAAA-MM-JJ" form expected by
            ' the XML date.
            Idd.NIRcertifie.dateCertification = Strings.Left(Listing3(11), 4) & "-" & Mid(Listing3(11), 5, 2) & "-" & Mid(Listing3(11), 7, 2)
            Idd.NIRcertifie.dateCertificationSpecified = True
        End If

        Idd.dateNaissance = New DMTV3.type_naissance
        Idd.dateNaissance.Value = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)
        ' Field 13 carries the birth rank, sent as-is.
        Idd.dateNaissance.rang = Listing3(13)

        benef.identite = Idd

        DVitale.contratAMO = New DMTV3.type_contratAMO
        DVitale.contratAMO.organismeAMO = Oragnisme

        Dv1.beneficiaire = benef

        tt.donneesVitale = Dv1
        tt.donneesCPS = donneesCPS

        ' A trace of the request is written to demandemt2.xml before sending and overwritten on
        ' each call.
        Dim TBdMT As New System.Xml.Serialization.XmlSerializer(GetType(DMTV3.type_teledeclarerMT))
        Dim DMTOut As New System.IO.FileStream(AppPath & "\demandemt2.xml", System.IO.FileMode.Create)
        TBdMT.Serialize(DMTOut, tt)
        DMTOut.Dispose()

        ' The card letter from Vitale_Assure field 1 selects which certificate policy is searched.
        ' With no match, "NOK" is returned without sending anything, after GetCPSCertificatPurPose
        ' has shown its own message.
        cert = GetCPSCertificatPurPose(Listing4(1), "AUTH")
        If cert Is Nothing Then Return "NOK"
        'OK on a le bon certificat

        Dim RetcpsAJC_DMT As New DMTITest.TeledeclarerMT
        ' ServicePointManager settings are process-wide, so this also forces TLS 1.2 for every
        ' later connection made by the program.
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        RetcpsAJC_DMT.ClientCertificates.Add(cert)
        RetcpsAJC_DMT.donneesClient = donneesClient
        RetcpsAJC_DMT.donneesVitale = DVitale
        Dim ReponseMT As DMTV3.type_teledeclarerMTResponse
        Try

            ' The reply is saved to reponsedmt2.xml before the PDF is made, so a trace exists even
            ' if PDF creation fails.
            ReponseMT = RetcpsAJC_DMT.CallTeledeclarerMT(tt)
            Dim M As New System.Xml.Serialization.XmlSerializer(GetType(DMTV3.type_teledeclarerMTResponse))
            Dim FF As New System.IO.FileStream(AppPath & "\reponsedmt2.xml", System.IO.FileMode.Create)
            M.Serialize(FF, ReponseMT)
            FF.Dispose()
            PDF_AccuseReception(ReponseMT, AppPath & "\MT_AR.PDF")
            Return "OK"
        Catch exsoap As SoapException
            MsgBox(" Code erreur n° :" & exsoap.SubCode.Code.Name & vbCrLf & "<" & exsoap.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
            Return "NOK"
        Catch exWEB As System.Net.WebException
            MsgBox(" Code erreur n° :" & exWEB.Status & vbCrLf & "<" & exWEB.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [WebException]")
            Return "NOK"
        End Try
    End Function
    ''' <summary>
    ''' Same request body as Demande_MT, but it uses the DMTV3 client and sends ContexteLPS and
    ''' ContexteBAM headers built for the given sender instead of the DMTITest client data. On
    ''' success it writes the acknowledgement with PDF_AccuseReceptionMT3.
    ''' </summary>
    Public Function Demande_MTV3(ByVal Emetteur As String) As String
        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)

        Dim cert As X509Certificate2
        Dim tt As New DMTV3.type_teledeclarerMT
        Dim donneesCPS As New DMTV3.type_donnees_CPS
        donneesCPS.niveau = "01.00"
        Dim porteur As New DMTV3.type_porteur
        porteur.nomPatronymique = Listing1(6)
        porteur.prenomUsuel = Listing1(7)
        Dim situationExercice As New DMTV3.type_situationExercice
        Dim situationFacturation As New DMTV3.type_situationFacturation
        Dim identifiantFacturation As New DMTV3.type_identifiantType
        identifiantFacturation.cle = Listing2(10)
        identifiantFacturation.Value = Listing2(9)

        situationFacturation.identifiantFacturation = identifiantFacturation

        situationExercice.situationFacturation = situationFacturation

        porteur.situationExercice = situationExercice
        donneesCPS.porteur = porteur

        Dim ContexteLPS1 As DMTV3.ContexteLPS = CreateContexteLPS(Emetteur, "IDAM-PLACEHOLDER", "2.82")

        ' Each call gets a fresh Guid as Id, the current UTC time and the sender identifier.
        Dim CtxBam As New DMTV3.ContexteBAM
        CtxBam.Nature = "CTXBAM"
        CtxBam.Version = "1.0"
        CtxBam.Id = Guid.NewGuid.ToString()
        Dim utcValue As DateTime = DateTime.UtcNow
        ' The current time goes through a text form with millisecond digits and is parsed back, so
        ' anything finer than milliseconds is dropped before it is assigned.
        utcValue = DateTime.ParseExact(utcValue.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        CtxBam.Temps = utcValue.ToUniversalTime()
        CtxBam.Emetteur = Emetteur

        ' Coverage codes come from Vitale_Assure fields 10, 12 and 11. Here the insured and
        ' beneficiary objects are attached empty, unlike in Demande_MTV3Ex.
        Dim Cv As New DMTV3.Couverture
        Cv.GrandRegime = Listing4(10)
        Cv.CodeCentre = Listing4(12)
        Cv.Organisme = Listing4(11)
        Dim AssureX As DMTV3.Assure = New DMTV3.Assure
        Dim BeneficiaireX As DMTV3.Beneficiaire = New DMTV3.Beneficiaire
        Cv.BENEFICIAIRE = BeneficiaireX
        Cv.ASSURE = AssureX
        CtxBam.COUVERTURE = Cv

        Dim DVitale As New DMTV3.type_donnees_vitale
        Dim Dv1 As New DMTV3.type_donnees_vitale
        Dv1.niveau = "01.00"

        Dim identificationExterne As New DMTV3.type_identification_externe
        Dim SN As String = Strings.Right("000000000000" & Listing4(2), 12)
        identificationExterne.numSerie = SN

        Dim SupportDCarte As New DMTV3.type_support_carte
        SupportDCarte.nature = DMTV3.type_nature.T
        DVitale.carte = New DMTV3.type_support_carte
        Select Case Listing4(1)
            Case "T"
                SupportDCarte.nature = DMTV3.type_nature.T
                DVitale.carte.nature = DMTV3.type_nature.T
            Case "R"
                SupportDCarte.nature = DMTV3.type_nature.R
                DVitale.carte.nature = DMTV3.type_nature.R
            Case "D"
                SupportDCarte.nature = DMTV3.type_nature.D
                DVitale.carte.nature = DMTV3.type_nature.D
        End Select
        DVitale.carte.identificationExterne = identificationExterne

        Dv1.carte = SupportDCarte

        Dim Oragnisme As New DMTV3.type_organisme
        Oragnisme.codeRegime = Listing4(10)
        Oragnisme.codeCaisse = Listing4(11)
        Oragnisme.codeCentre = Listing4(12)

        Dim contratAMO As New DMTV3.type_contratAMO
        contratAMO.organismeAMO = Oragnisme

        Dim NirPorteur As New DMTV3.type_NIR_cle_required
        NirPorteur.Value = Listing4(8)
        NirPorteur.cle = Listing4(9)
        contratAMO.matriculeAssure = NirPorteur
        Dv1.contratAMO = contratAMO

        Dv1.beneficiaire = New DMTV3.type_beneficiaire
        If Vitale_Porteur = "1" Then
            Dv1.beneficiaire.porteur = "1"
        Else
            Dv1.beneficiaire.porteur = "0"
        End If

        Dv1.beneficiaire.identite = New DMTV3.type_identite
        Dv1.beneficiaire.identite.nomDetaille = New DMTV3.type_nomDetaille
        If Listing3(2) <> "" Then Dv1.beneficiaire.identite.nomDetaille.nomFamille = Listing3(2)
        If Listing3(1) <> "" Then Dv1.beneficiaire.identite.nomDetaille.nomUsuel = Listing3(1)
        If Listing3(3) <> "" Then Dv1.beneficiaire.identite.nomDetaille.prenom = Listing3(3)
        Dim CheckNirCert As String = Strings.Left(Listing3(11), 8)
        CheckNirCert = CheckNirCert.Replace("00000000", "")
        If CheckNirCert <> "" Then
            Dv1.beneficiaire.identite.NIRcertifie = New DMTV3.type_NIRcertifie
            Dv1.beneficiaire.identite.NIRcertifie.cle = Listing3(10)
            Dv1.beneficiaire.identite.NIRcertifie.Value = Listing3(9)
            Dv1.beneficiaire.identite.NIRcertifie.dateCertification = Strings.Left(Listing3(11), 4) & "-" & Mid(Listing3(11), 5, 2) & "-" & Mid(Listing3(11), 7, 2)
            Dv1.beneficiaire.identite.NIRcertifie.dateCertificationSpecified = True
        End If

        Dv1.beneficiaire.identite.dateNaissance = New DMTV3.type_naissance
        Dv1.beneficiaire.identite.dateNaissance.Value = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)
        Dv1.beneficiaire.identite.dateNaissance.rang = Listing3(13)

        DVitale.contratAMO = New DMTV3.type_contratAMO
        DVitale.contratAMO.organismeAMO = Oragnisme

        tt.donneesVitale = Dv1
        tt.donneesCPS = donneesCPS

        Dim TBdMT As New System.Xml.Serialization.XmlSerializer(GetType(DMTV3.type_teledeclarerMT))
        Dim DMTOut As New System.IO.FileStream(AppPath & "\demandemt2.xml", System.IO.FileMode.Create)
        TBdMT.Serialize(DMTOut, tt)
        DMTOut.Dispose()

        cert = GetCPSCertificatPurPose(Listing4(1), "AUTH")
        If cert Is Nothing Then Return "NOK"
        'OK on a le bon certificat

        Dim RetcpsAJC_DMT As New DMTV3.TeledeclarerMT
        Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
        RetcpsAJC_DMT.ClientCertificates.Add(cert)
        ' The certificate authenticates the TLS connection, while the two context objects travel
        ' as message headers.
        RetcpsAJC_DMT.ContexteLPSValue = ContexteLPS1
        RetcpsAJC_DMT.ContexteBAMValue = CtxBam
        Dim ReponseMT As DMTV3.type_teledeclarerMTResponse
        Try

            ReponseMT = RetcpsAJC_DMT.CallTeledeclarerMT(tt)
            Dim M As New System.Xml.Serialization.XmlSerializer(GetType(DMTV3.type_teledeclarerMTResponse))
            Dim FF As New System.IO.FileStream(AppPath & "\reponsedmt2.xml", System.IO.FileMode.Create)
            M.Serialize(FF, ReponseMT)
            FF.Dispose()
            PDF_AccuseReceptionMT3(ReponseMT, AppPath & "\MT_AR.PDF")
            Return "OK"
        Catch exsoap As SoapException
            MsgBox(" Code erreur n° :" & exsoap.SubCode.Code.Name & vbCrLf & "<" & exsoap.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
            Return "NOK"
        Catch exWEB As System.Net.WebException
            MsgBox(" Code erreur n° :" & exWEB.Status & vbCrLf & "<" & exWEB.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [WebException]")
            Return "NOK"
        End Try
    End Function
    ''' <summary>
    ''' Builds the same declaration with the WelnoVik.ServiceDMT types and leaves the exchange to
    ''' WelnoVik.GetDMT.demandefluxdmt. Without an As clause it returns Object. Callers compare the
    ''' result with "OK" and "NOK". On "OK" the reply file is deserialized and turned into MT_AR.PDF
    ''' by PDF_AccuseReceptionMT3ex.
    ''' </summary>
    Public Function Demande_MTV3Ex(ByVal Emetteur As String)
        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)

        Dim tt As New WelnoVik.ServiceDMT.type_teledeclarerMT
        Dim donneesCPS As New WelnoVik.ServiceDMT.type_donnees_CPS
        donneesCPS.niveau = "01.00"
        Dim porteur As New WelnoVik.ServiceDMT.type_porteur
        porteur.nomPatronymique = Listing1(6)
        porteur.prenomUsuel = Listing1(7)
        Dim situationExercice As New WelnoVik.ServiceDMT.type_situationExercice
        Dim situationFacturation As New WelnoVik.ServiceDMT.type_situationFacturation
        Dim identifiantFacturation As New WelnoVik.ServiceDMT.type_identifiantType
        identifiantFacturation.cle = Listing2(10)
        identifiantFacturation.Value = Listing2(9)

        situationFacturation.identifiantFacturation = identifiantFacturation

        situationExercice.situationFacturation = situationFacturation

        porteur.situationExercice = situationExercice
        donneesCPS.porteur = porteur

        Dim CtxBam As New WelnoVik.ServiceDMT.ContexteBAM
        CtxBam.Nature = "CTXBAM"
        ' This context uses version "01_02", while Demande_MTV3 and LireADR use "1.0".
        CtxBam.Version = "01_02"
        CtxBam.Id = Guid.NewGuid.ToString()
        Dim utcValue As DateTime = DateTime.UtcNow
        utcValue = DateTime.ParseExact(utcValue.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        CtxBam.Temps = utcValue.ToUniversalTime()
        CtxBam.Emetteur = Emetteur

        Dim Cv As New WelnoVik.ServiceDMT.Couverture
        Cv.GrandRegime = Listing4(10)
        Cv.CodeCentre = Listing4(12)
        Cv.Organisme = Listing4(11)

        ' Unlike Demande_MTV3, the coverage here carries the insured's number and key and the
        ' beneficiary's birth date, rank and, when certified, their number.
        Dim AssureX As New WelnoVik.ServiceDMT.Assure
        AssureX.Id = New WelnoVik.ServiceDMT.NIR
        AssureX.Id.Num = Listing4(8)
        AssureX.Id.Cle = Listing4(9)

        Dim BeneficiaireX As New WelnoVik.ServiceDMT.Beneficiaire
        ' Same eight-zero test as the request body. The check is repeated further down for the
        ' body's own certified-number block.
        Dim CheckNirCert As String = Strings.Left(Listing3(11), 8)
        CheckNirCert = CheckNirCert.Replace("00000000", "")
        If CheckNirCert <> "" Then
            BeneficiaireX.Nir = New WelnoVik.ServiceDMT.NIRCertifie
            BeneficiaireX.Nir.Num = Listing3(9)
            BeneficiaireX.Nir.Cle = Listing3(10)
            BeneficiaireX.Nir.DateCertification = Strings.Left(Listing3(11), 4) & "-" & Mid(Listing3(11), 5, 2) & "-" & Mid(Listing3(11), 7, 2)
            BeneficiaireX.Nir.DateCertificationSpecified = True
        End If

        BeneficiaireX.DateNai = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)
        BeneficiaireX.Rang = Listing3(13)
        Cv.BENEFICIAIRE = BeneficiaireX

        Cv.ASSURE = AssureX
        CtxBam.COUVERTURE = Cv


        Dim DVitale As New WelnoVik.ServiceDMT.type_donnees_vitale
        Dim Dv1 As New WelnoVik.ServiceDMT.type_donnees_vitale
        Dv1.niveau = "01.00"

        Dim identificationExterne As New WelnoVik.ServiceDMT.type_identification_externe
        Dim SN As String = Strings.Right("000000000000" & Listing4(2), 12)
        identificationExterne.numSerie = SN

        Dim SupportDCarte As New WelnoVik.ServiceDMT.type_support_carte
        SupportDCarte.nature = WelnoVik.ServiceDMT.type_nature.T
        DVitale.carte = New WelnoVik.ServiceDMT.type_support_carte
        Select Case Listing4(1)
            Case "T"
                SupportDCarte.nature = WelnoVik.ServiceDMT.type_nature.T
                DVitale.carte.nature = WelnoVik.ServiceDMT.type_nature.T
            Case "R"
                SupportDCarte.nature = WelnoVik.ServiceDMT.type_nature.R
                DVitale.carte.nature = WelnoVik.ServiceDMT.type_nature.R
            Case "D"
                SupportDCarte.nature = WelnoVik.ServiceDMT.type_nature.D
                DVitale.carte.nature = WelnoVik.ServiceDMT.type_nature.D
        End Select
        DVitale.carte.identificationExterne = identificationExterne

        Dv1.carte = SupportDCarte

        Dim Oragnisme As New WelnoVik.ServiceDMT.type_organisme
        Oragnisme.codeRegime = Listing4(10)
        Oragnisme.codeCaisse = Listing4(11)
        Oragnisme.codeCentre = Listing4(12)

        Dim contratAMO As New WelnoVik.ServiceDMT.type_contratAMO
        contratAMO.organismeAMO = Oragnisme

        Dim NirPorteur As New WelnoVik.ServiceDMT.type_NIR_cle_required
        NirPorteur.Value = Listing4(8)
        NirPorteur.cle = Listing4(9)
        contratAMO.matriculeAssure = NirPorteur
        Dv1.contratAMO = contratAMO

        Dv1.beneficiaire = New WelnoVik.ServiceDMT.type_beneficiaire
        If Vitale_Porteur = "1" Then
            Dv1.beneficiaire.porteur = "1"
        Else
            Dv1.beneficiaire.porteur = "0"
        End If

        Dv1.beneficiaire.identite = New WelnoVik.ServiceDMT.type_identite
        Dv1.beneficiaire.identite.nomDetaille = New WelnoVik.ServiceDMT.type_nomDetaille
        If Listing3(2) <> "" Then Dv1.beneficiaire.identite.nomDetaille.nomFamille = Listing3(2)
        If Listing3(1) <> "" Then Dv1.beneficiaire.identite.nomDetaille.nomUsuel = Listing3(1)
        If Listing3(3) <> "" Then Dv1.beneficiaire.identite.nomDetaille.prenom = Listing3(3)
        CheckNirCert = Strings.Left(Listing3(11), 8)
        CheckNirCert = CheckNirCert.Replace("00000000", "")
        If CheckNirCert <> "" Then
            Dv1.beneficiaire.identite.NIRcertifie = New WelnoVik.ServiceDMT.type_NIRcertifie
            Dv1.beneficiaire.identite.NIRcertifie.cle = Listing3(10)
            Dv1.beneficiaire.identite.NIRcertifie.Value = Listing3(9)
            Dv1.beneficiaire.identite.NIRcertifie.dateCertification = Strings.Left(Listing3(11), 4) & "-" & Mid(Listing3(11), 5, 2) & "-" & Mid(Listing3(11), 7, 2)
            Dv1.beneficiaire.identite.NIRcertifie.dateCertificationSpecified = True
        End If

        Dv1.beneficiaire.identite.dateNaissance = New WelnoVik.ServiceDMT.type_naissance
        Dv1.beneficiaire.identite.dateNaissance.Value = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)
        Dv1.beneficiaire.identite.dateNaissance.rang = Listing3(13)

        DVitale.contratAMO = New WelnoVik.ServiceDMT.type_contratAMO
        DVitale.contratAMO.organismeAMO = Oragnisme

        tt.donneesVitale = Dv1
        tt.donneesCPS = donneesCPS

        ' The request trace uses the same file name as the other send methods, so the most recent
        ' send always replaces it.
        Dim TBdMT As New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceDMT.type_teledeclarerMT))
        Dim DMTOut As New System.IO.FileStream(AppPath & "\demandemt2.xml", System.IO.FileMode.Create)
        TBdMT.Serialize(DMTOut, tt)
        DMTOut.Dispose()

        Try
            ' The exchange is delegated to WelnoVik.GetDMT. It writes its reply to
            ' reponsedemandemt2.xml, which is read back below on "OK", and it receives the
            ' original Vitale serial and RazCodePorteurCPS.
            Dim retmt As String = WelnoVik.GetDMT.demandefluxdmt(Emetteur, CtxBam, tt, AppPath & "\reponsedemandemt2.xml", RazCodePorteurCPS, SVJob.NumSerieVitaleInitiale, SVJob.GuidInstallation)
            ' Padding guarantees at least three parts, so Suite(1) and Suite(2) exist even for a
            ' bare reply. For example, "NOK" becomes "NOK;;", which splits into {"NOK", "", ""}.
            retmt = retmt & ";;"
            Dim Suite() As String = retmt.Split(";")
            Select Case Suite(0)
                Case "OK"
                    Dim M As New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceDMT.type_teledeclarerMTResponse))
                    ' FileMode.Open requires the reply file written by demandefluxdmt. Only
                    ' SoapException and WebException are handled below, so other failures here
                    ' reach the caller.
                    Dim FF As New System.IO.FileStream(AppPath & "\reponsedemandemt2.xml", System.IO.FileMode.Open)
                    Dim REP As WelnoVik.ServiceDMT.type_teledeclarerMTResponse = CType(M.Deserialize(FF), WelnoVik.ServiceDMT.type_teledeclarerMTResponse)
                    FF.Dispose()

                    PDF_AccuseReceptionMT3ex(REP, AppPath & "\MT_AR.PDF")
                    Return "OK"
                Case "NOK"
                    MsgBox(" Code erreur n° :" & Suite(1) & vbCrLf & "<" & Suite(2) & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
                    Return "NOK"
                ' Any first field other than OK or NOK returns "NOK" without a message.
                Case Else
                    Return "NOK"
            End Select

        Catch exsoap As SoapException
            MsgBox(" Code erreur n° :" & exsoap.SubCode.Code.Name & vbCrLf & "<" & exsoap.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
            Return "NOK"
        Catch exWEB As System.Net.WebException
            MsgBox(" Code erreur n° :" & exWEB.Status & vbCrLf & "<" & exWEB.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [WebException]")
            Return "NOK"
        End Try
    End Function
    ''' <summary>
    ''' Queries the patient's insurance rights through WelnoVik.GetADR and shows the reply in a
    ''' message box. Returns "OK" or "NOK".
    ''' </summary>
    Public Function LireADR(ByVal Emetteur As String)
        Dim Rupt As String = ";"
        Dim Listing1() As String = (";" & CPS_B1).Split(Rupt)
        Dim Listing2() As String = (";" & CPS_B2).Split(Rupt)
        Dim Listing3() As String = (";" & Vitale_Beneficiaire).Split(Rupt)
        Dim Listing4() As String = (";" & Vitale_Assure).Split(Rupt)
        ' The request duplicates the beneficiary identity in two places: in the BAM coverage
        ' context and in BeneficiaireDeSoins inside the request body.
        Dim Req As New WelnoVik.ServiceADR.Requete_SE_REQ_ADR
        Dim CtxBam As New WelnoVik.ServiceADR.ContexteBAM
        CtxBam.Nature = "CTXBAM"
        CtxBam.Version = "1.0"
        CtxBam.Id = Guid.NewGuid.ToString()
        Dim utcValue As DateTime = DateTime.UtcNow
        utcValue = DateTime.ParseExact(utcValue.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        CtxBam.Temps = utcValue.ToUniversalTime()
        CtxBam.Emetteur = Emetteur

        Dim Cv As New WelnoVik.ServiceADR.Couverture
        Cv.GrandRegime = Listing4(10)
        Cv.CodeCentre = Listing4(12)
        Cv.Organisme = Listing4(11)

        Dim AssureX As New WelnoVik.ServiceADR.Assure
        AssureX.Id = New WelnoVik.ServiceADR.NIR
        AssureX.Id.Num = Listing4(8)
        AssureX.Id.Cle = Listing4(9)

        Dim BeneficiaireX As New WelnoVik.ServiceADR.Beneficiaire
        BeneficiaireX.DateNai = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)
        BeneficiaireX.Rang = Listing3(13)
        Dim CheckNirCert As String = Strings.Left(Listing3(11), 8)
        CheckNirCert = CheckNirCert.Replace("00000000", "")
        If CheckNirCert <> "" Then
            BeneficiaireX.Nir = New WelnoVik.ServiceADR.NIRCertifie
            BeneficiaireX.Nir.Num = Listing3(9)
            BeneficiaireX.Nir.Cle = Listing3(10)
            BeneficiaireX.Nir.DateCertification = Strings.Left(Listing3(11), 4) & "-" & Mid(Listing3(11), 5, 2) & "-" & Mid(Listing3(11), 7, 2)
            BeneficiaireX.Nir.DateCertificationSpecified = True
        End If
        If Vitale_Porteur = "1" Then
            BeneficiaireX.Porteur = "1"
        Else
            BeneficiaireX.Porteur = "0"
        End If

        Cv.BENEFICIAIRE = BeneficiaireX

        Cv.ASSURE = AssureX
        CtxBam.COUVERTURE = Cv

        ' The certified number is attached only when the certification date is not all zeros, the
        ' same test used for the coverage context.
        Dim BeneficiaireDeSoins As New WelnoVik.ServiceADR.BeneficiaireDeSoins_SE_REQ_ADR
        If CheckNirCert <> "" Then
            BeneficiaireDeSoins.NIRcertifie = New WelnoVik.ServiceADR.Matricule_SE_REQ_ADR
            BeneficiaireDeSoins.NIRcertifie.Num = Listing3(9)
            BeneficiaireDeSoins.NIRcertifie.Cle = Listing3(10)
        End If

        BeneficiaireDeSoins.DatedeNaissance = Strings.Left(Listing3(12), 4) & "-" & Mid(Listing3(12), 5, 2) & "-" & Mid(Listing3(12), 7, 2)

        Dim situationAMO As New WelnoVik.ServiceADR.SituationAdministrativeAMO_SE_REQ_ADR
        situationAMO.RangdeNaissance = Listing3(13)
        BeneficiaireDeSoins.SituationAdministrativeAMO = situationAMO
        Dim AssureCarte As New WelnoVik.ServiceADR.Assure_SE_REQ_ADR
        AssureCarte.NIRassure = New WelnoVik.ServiceADR.Matricule_SE_REQ_ADR
        ' Copies the insured's number and key already placed in the coverage, so the two parts of
        ' the request cannot disagree.
        AssureCarte.NIRassure.Num = AssureX.Id.Num
        AssureCarte.NIRassure.Cle = AssureX.Id.Cle
        BeneficiaireDeSoins.Assure = AssureCarte


        Req.BeneficiaireDeSoins = BeneficiaireDeSoins
        ' The reference date is the same rounded UTC time stamped on the context.
        Req.DatedeReference = utcValue

        ' The request trace goes to demandeadr.xml before sending.
        Dim SRequete As New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceADR.Requete_SE_REQ_ADR))
        Dim StreamRequeteXML As New System.IO.FileStream(AppPath & "\demandeadr.xml", System.IO.FileMode.Create)
        SRequete.Serialize(StreamRequeteXML, Req)
        StreamRequeteXML.Dispose()
        Try
            ' Joins CPS_B2 fields 9 and 10 as one identifier, then field 14, each followed by ";".
            Dim sock As String = Listing2(9) & Listing2(10) & ";" & Listing2(14) & ";"
            ' With the "no Vitale card" box ticked, the shared initial serial is cleared before
            ' the call. Nothing here restores it, so later CheckCartes and send calls also see it
            ' empty.
            If AbsenceVitale.Checked Then
                SVJob.NumSerieVitaleInitiale = ""

            End If
            Dim Ret As String = WelnoVik.GetADR.demandefluxadr(Emetteur, CtxBam, Req, AppPath & "\reponselireadr.xml", RazCodePorteurCPS, SVJob.NumSerieVitaleInitiale, SVJob.GuidInstallation, sock)

            Dim Suite() As String = Ret.Split(";")
            Select Case Suite(0)
                Case "OK"
                    Dim M As New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR))
                    Dim FF As New System.IO.FileStream(AppPath & "\reponselireadr.xml", System.IO.FileMode.Open)
                    Dim REP As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR = CType(M.Deserialize(FF), WelnoVik.ServiceADR.Reponse_SE_INFO_ADR)
                    FF.Dispose()
                    With REP
                        Dim cr As String = "Informations :" & vbCrLf
                        cr = cr & REP.ToString() & vbCrLf
                        MsgBox(cr, MsgBoxStyle.Information, "Résultat de la recherche")
                    End With
                    Return "OK"
                Case "NOK"
                    MsgBox(" Code erreur n° :" & Suite(1) & vbCrLf & "<" & Suite(2) & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
                    Return "NOK"
                Case Else
                    Return "NOK"
            End Select
        Catch exsoap As SoapException
            MsgBox(" Code erreur n° :" & exsoap.SubCode.Code.Name & vbCrLf & "<" & exsoap.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
            Return "NOK"
        Catch exWEB As System.Net.WebException
            MsgBox(" Code erreur n° :" & exWEB.Status & vbCrLf & "<" & exWEB.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [WebException]")
            Return "NOK"
        End Try
    End Function
    ''' <summary>
    ''' Finds the CPS certificate for a card type and purpose in the current user's personal store,
    ''' choosing between four certificate policy identifiers. Mode "T" or "D" and mode "R" select
    ''' different pairs, and Purpose picks AUTH or SIGN. The first match is returned. When there is
    ''' no match, an unknown mode or purpose, or a store error, a message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Function GetCPSCertificatPurPose(ByVal Mode As String, ByVal Purpose As String) As System.Security.Cryptography.X509Certificates.X509Certificate2
        GetCPSCertificatPurPose = New System.Security.Cryptography.X509Certificates.X509Certificate2
        Try
            Dim store As New System.Security.Cryptography.X509Certificates.X509Store("MY", System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
            ' OpenExistingOnly makes the open fail instead of creating a store when none exists,
            ' and the Catch turns that into the same message.
            store.Open(System.Security.Cryptography.X509Certificates.OpenFlags.OpenExistingOnly)
            Dim collection As System.Security.Cryptography.X509Certificates.X509Certificate2Collection = store.Certificates
            Dim resultat As System.Security.Cryptography.X509Certificates.X509Certificate2Collection = Nothing

            If Mode = "T" OrElse Mode = "D" Then
                Select Case Purpose
                    Case "AUTH"
                        ' With validOnly False, expired or otherwise invalid certificates also
                        ' match, which is why the message asks the user to check the card's
                        ' expiry.
                        resultat = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.1.1", False)
                    Case "SIGN"
                        resultat = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.2.1", False)
                End Select
            ElseIf Mode = "R" Then
                Select Case Purpose
                    Case "AUTH"
                        resultat = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.1.1", False)
                    Case "SIGN"
                        resultat = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.2.1", False)
                End Select
            End If
            store.Close()
            Dim sourceCert As System.Security.Cryptography.X509Certificates.X509Certificate2
            ' For an unknown mode or purpose, resultat is still Nothing, and for no match it is
            ' empty. Either way this line throws and control moves to the Catch.
            sourceCert = resultat.Item(0)
            GetCPSCertificatPurPose = sourceCert
        Catch ex As Exception
            Dim MsgWarning As String = "Veuillez insérer la carte CPS et relancer la procédure de transmission !" & vbCrLf & "Vérifiez également que la carte CPS n'est pas périmée !"
            MsgBox("Impossible d'identifier le certificat <" & Purpose & "> de la carte CPS !" & vbCrLf & "Opération abandonnée !" & vbCrLf & MsgWarning, MsgBoxStyle.Critical, "Vérifier que la carte CPS est présente !")
            GetCPSCertificatPurPose = Nothing
        End Try
        Return GetCPSCertificatPurPose
    End Function
    ''' <summary>
    ''' Checks the cards, asks the user to confirm the identities shown, checks the cards again,
    ''' then sends through Demande_MTV3Ex. On success it hands the acknowledgement to the host and
    ''' closes the form.
    ''' </summary>
    Private Sub BtEnvoi_Click(sender As System.Object, e As System.EventArgs) Handles BtEnvoi.Click
        Dim Ret As Integer = CheckCartes(0)
        ' CheckCartes returns -1 or 0, and Not works bitwise: Not -1 is 0 (False) and Not 0 is -1
        ' (True). So the form closes only when the check failed.
        If Not Ret Then
            Me.Close()
            Exit Sub
        End If


        Dim FCP As New FormMTConfirm
        With FCP
            .LNirAssure.Text = Assure_Nir
            .LNomAssure.Text = Assure_Nom
            .LPrenomAssure.Text = Assure_PNom
            ' When the card gave no first name for the insured, the value shown comes from the
            ' grid cell at column 2, row 4.
            If Assure_PNom = "" Then
                SSMT.Col = 2
                SSMT.Row = 4
                .LPrenomAssure.Text = SSMT.Text
            End If

            .LNomMedecin.Text = Medecin_Nom
            .LPrenomMedecin.Text = Medecin_PNom
            .LAdeliMedecin.Text = Medecin_Adeli
            .LBeneficiaire.Text = Beneficiaire_Nom_PNom
            If .ShowDialog = DialogResult.OK Then
                ' The cards are checked again after the dialog, immediately before sending.
                Ret = CheckCartes(0)
                If Not Ret Then
                    Me.Close()
                    Exit Sub
                End If
                ' The sender identifier is the doctor's identifier with a leading "0". For
                ' example, "123456789" becomes "0123456789".
                Dim Vt As String = Demande_MTV3Ex("0" & Medecin_Adeli)
                Select Case Vt
                    ' On "NOK" the form stays open, so the user can retry. The error has already
                    ' been shown inside Demande_MTV3Ex.
                    Case "NOK"
                    Case "OK"
                        Dim SortieCallBack As String
                        ' With SubCallBack at 0 no copy is made. GetCallbackPDF is called only
                        ' with a host attached and blocks until the host writes a destination
                        ' path.
                        If SubCallBack Then
                            SortieCallBack = GetCallbackPDF("AR - Déclaration du choix du Médecin Traitant")
                            FileCopy(AppPath & "\MT_AR.PDF", SortieCallBack)
                        End If
                        Me.Close()
                End Select
            End If
        End With

    End Sub

    Private Sub BtQuitter_Click(sender As System.Object, e As System.EventArgs) Handles BtQuitter.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the software context header for the DMTV3 client. It has a fresh Guid both as Id and
    ''' as Instance, the current UTC time, Nature "CTXLPS" and Version "1.0". IDAM and its version
    ''' are passed in by the caller.
    ''' </summary>
    Function CreateContexteLPS(ByVal Emetteur As String, ByVal IDAM As String, ByVal Version As String) As DMTV3.ContexteLPS
        CreateContexteLPS = New DMTV3.ContexteLPS


        CreateContexteLPS.Emetteur = Emetteur
        Dim utcValue As DateTime = DateTime.UtcNow
        utcValue = DateTime.ParseExact(utcValue.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        CreateContexteLPS.Temps = utcValue.ToUniversalTime()
        CreateContexteLPS.Id = Guid.NewGuid.ToString()
        CreateContexteLPS.Version = "1.0"
        CreateContexteLPS.Nature = "CTXLPS"
        Dim LogicielLPS As New DMTV3.LOGICIEL
        Dim IDAMEncode As New DMTV3.IdentiteStringRef
        IDAMEncode.R = "4"
        IDAMEncode.Value = IDAM
        LogicielLPS.IDAM = IDAMEncode
        LogicielLPS.Version = Version
        LogicielLPS.Nom = "SHAMAN"
        LogicielLPS.Instance = Guid.NewGuid.ToString

        CreateContexteLPS.LPS = LogicielLPS
        Return CreateContexteLPS
    End Function
    ''' <summary>
    ''' Same context built with the WelnoVik.ServiceDMT types. The only value that differs is
    ''' Version, "01_00" instead of "1.0".
    ''' </summary>
    Function CreateContexteLPSEx(ByVal Emetteur As String, ByVal IDAM As String, ByVal Version As String) As WelnoVik.ServiceDMT.ContexteLPS
        CreateContexteLPSEx = New WelnoVik.ServiceDMT.ContexteLPS


        CreateContexteLPSEx.Emetteur = Emetteur
        Dim utcValue As DateTime = DateTime.UtcNow
        utcValue = DateTime.ParseExact(utcValue.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)

        CreateContexteLPSEx.Temps = utcValue.ToUniversalTime()
        CreateContexteLPSEx.Id = Guid.NewGuid.ToString()
        CreateContexteLPSEx.Version = "01_00"
        CreateContexteLPSEx.Nature = "CTXLPS"
        Dim LogicielLPS As New WelnoVik.ServiceDMT.LOGICIEL
        Dim IDAMEncode As New WelnoVik.ServiceDMT.IdentiteStringRef
        IDAMEncode.R = "4"
        IDAMEncode.Value = IDAM
        LogicielLPS.IDAM = IDAMEncode
        LogicielLPS.Version = Version
        LogicielLPS.Nom = "SHAMAN"
        LogicielLPS.Instance = Guid.NewGuid.ToString

        CreateContexteLPSEx.LPS = LogicielLPS
        Return CreateContexteLPSEx
    End Function
    ''' <summary>
    ''' The handshake runs through the INI. It writes the title and FICHIER=OFF, calls the host
    ''' procedure at SubCallBack, then reads the INI until the host writes another value, which is
    ''' returned as the output path. This blocks the UI thread until the host writes FICHIER;
    ''' without a host procedure (SubCallBack 0) the output is MTOUT.PDF.
    ''' </summary>
    Function GetCallbackPDF(ByVal Titre As String) As String
        Dim Res As String = "OFF"
        If SubCallBack = 0 Then Return "MTOUT.PDF"
        Ecrire_Ini("RESULTAT", "TITRE", Titre, AppIni)
        Ecrire_Ini("RESULTAT", "FICHIER", Res, AppIni)
        Dim X As Long = CallWindowProc(SubCallBack, 1, 2, 3, 4)
        Do While Res = "OFF"
            Res = Lire_Ini("RESULTAT", "FICHIER", "OFF", AppIni)

        Loop
        ' The host's text is returned as-is, and callers use it directly as the destination file
        ' path.
        GetCallbackPDF = Res
    End Function
    ''' <summary>
    ''' Asks the host for a destination, then fills the blank form from LesValeurs as computed at
    ''' load. No card check is made, and the grid edits are not used.
    ''' </summary>
    Private Sub BtCerfa_Click(sender As System.Object, e As System.EventArgs) Handles BtCerfa.Click
        Dim SortieCallBack As String = GetCallbackPDF("Déclaration de Médecin Traitant")
        PDF_Remplir(SVJob.AppPath & "\Data\MT.PDF", SortieCallBack, "")

    End Sub
    ''' <summary>
    ''' The result of LireADR is not used, because LireADR reports success or failure to the user
    ''' itself.
    ''' </summary>
    Private Sub BtLireADR_Click(sender As System.Object, e As System.EventArgs) Handles BtLireADR.Click
        'Demande ADR
        If CheckCartes(0) = 0 Then Exit Sub
        Dim Resultat As String = LireADR("0" & Medecin_Adeli)
    End Sub
End Class
