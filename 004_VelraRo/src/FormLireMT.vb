' Checks that the CPS card and the Vitale card in the reader are the ones the operation started
' with, copies the card data held in SVJob into an INI file, shows it, and sends a read request
' through WelnoVik.GetDMT.demandeliremt, putting the answer on the form and in the text file named
' by FichierRetour. Card data arrives in SVJob as semicolon-separated strings; some methods split
' them as they are and others first prepend a semicolon, so the same field sits one index higher
' in the latter. Globales.AppIni must be set before any INI read or write, which the load handler
' does first. The PDF helpers fill a form from INI values or from a text file, and build an
' acknowledgement table from a declaration response.
Imports System.Runtime.InteropServices
Imports iTextSharp
Imports iTextSharp.text.pdf
Imports iTextSharp.text
Imports System.IO
Imports System.Data.SqlClient
Imports WelnoVik

Public Class FormLireMT
    Public PDFOut As String = "mtok.pdf"
    Public Declare Function CallWindowProc Lib "user32" Alias "CallWindowProcA" (ByVal lpPrevWndFunc As Long, ByVal hwnd As Long, ByVal Msg As Long, ByVal wParam As Long, ByVal lParam As Long) As Long
    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hwnd As Long, ByVal nIndex As Long, ByVal dwNewLong As Long) As Long
    ''' <summary>
    ''' Path of the text file that LireMTEx rewrites on a successful answer carrying a doctor block;
    ''' nothing in this class assigns it, so the caller must set it before the read button is used.
    ''' </summary>
    Public FichierRetour As String
    ''' <summary>
    ''' Form field names, in the order ListValeursMT_FromINI walks them; PDF_Remplir pairs them by
    ''' index with LesValeurs, so both lists must keep the same length and order.
    ''' </summary>
    Private LesChampsDuPDF As List(Of String)
    ''' <summary>
    ''' Values matching LesChampsDuPDF position for position.
    ''' </summary>
    Private LesValeurs As List(Of String)
    ''' <summary>
    ''' Set from the split CPS strings by CPSVitale_To_Ini.
    ''' </summary>
    Private Medecin_Nom As String
    Private Medecin_PNom As String
    ''' <summary>
    ''' Fields 8 and 9 of SVJob.CPS_B2 joined; used as the key in the LICENCES section, as the
    ''' doctor identifier in the INI, and, after a leading "0", as the emitter passed to LireMTEx.
    ''' It is set only when the load handler finds Vitale data.
    ''' </summary>
    Private Medecin_Adeli As String
    Private Assure_Nom As String
    Private Assure_PNom As String
    ''' <summary>
    ''' NIR followed by its key; CPSVitale_To_Ini joins them directly while Affiche_Init puts a
    ''' slash between them, and RecupVitale relies on the slashed form shown in the label.
    ''' </summary>
    Private Assure_Nir As String
    Private Assure_Regime As String
    Private Assure_Caisse As String
    Private Assure_Centre As String
    Private Beneficiaire_Nom_PNom As String
    Private Beneficiaire_DateN As String
    Private Beneficiaire_RangN As String
    ''' <summary>
    ''' Serial read back by CheckCartes; set when the check accepts the CPS card on the first read,
    ''' or when it is called with a non-zero argument.
    ''' </summary>
    Private NumSerieCPS As String
    Private NumSerieVitale As String
    ''' <summary>
    ''' When True, an absent Vitale card makes CheckCartes succeed at once instead of prompting for
    ''' it.
    ''' </summary>
    Public PasdeCarteVitale As Boolean
    ''' <summary>
    ''' Raised once the user has been asked to reinsert the CPS card; LireMTEx hands it on to the
    ''' request call.
    ''' </summary>
    Private RazCodePorteurCPS As Boolean = False

    ''' <summary>
    ''' Order matters: serials are reset, the INI path is fixed, the INI is refreshed from the card
    ''' strings when Vitale data exists, the cards are checked, and only then are the labels filled.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumSerieCPS = ""
        NumSerieVitale = ""
        'Détermination du nom du fichier
        Globales.AppIni = SVJob.AppPath + "\Cerfacil.ini"
        ' With no beneficiary string the INI keeps whatever it already held, and Medecin_Adeli
        ' stays unset.
        If SVJob.Vitale_Beneficiaire <> "" Then
            CPSVitale_To_Ini()
        End If
        '---------------
        CheckCartes(0)
        Affiche_Init()
    End Sub

    ''' <summary>
    ''' Returns -1 to go on and 0 to abandon, which is why callers can use it with Not: Not 0 is
    ''' True and Not -1 is False. A non-zero First only records the serials read, with no prompt.
    ''' With First = 0 each card gets one retry: Absent or Different prompts OK/Cancel and reads
    ''' again, and anything but Present or Identique on that second read abandons. Any other state
    ''' text aborts at once. The CPS card is checked first, so a CPS failure ends the check before
    ''' the Vitale card is looked at.
    ''' </summary>
    Public Function CheckCartes(ByVal First As Integer) As Integer
        Dim TabCPSNumSerielu() As String
        Dim TabVITNumSerielu() As String
        Dim ListeErreur As String
        Dim CPSNumSerielu As String
        Dim etatcps As String
        Dim VITNumSerielu As String
        Dim etatvitale As String

        ' The answer is split on semicolons and read as serial then state, so it needs at least
        ' two fields; index 1 is the state tested below.
        CPSNumSerielu = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
        TabCPSNumSerielu = CPSNumSerielu.Split(";")
        ListeErreur = ""

        VITNumSerielu = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
        TabVITNumSerielu = VITNumSerielu.Split(";")
        ' Non-zero path: stores both serials whatever their states are and falls through to return
        ' -1.
        If First <> 0 Then
            NumSerieCPS = TabCPSNumSerielu(0)
            NumSerieVitale = TabVITNumSerielu(0)
        Else
            '--Carte CPS---------------------------------------
            etatcps = TabCPSNumSerielu(1)
            Select Case etatcps
                Case "Present", "Identique"
                    NumSerieCPS = TabCPSNumSerielu(0)
                ' Both states share one prompt; only its first sentence differs.
                Case "Different", "Absent"
                    If TabCPSNumSerielu(1) = "Absent" Then
                        ListeErreur = "Attention la carte CPS est absente du lecteur !"
                    Else
                        ListeErreur = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                    End If
                    ListeErreur = ListeErreur & vbCrLf & "Veuillez insérer la carte CPS initiale ou bien annuler cette opération."
                    ' Cancel returns 0 straight away; OK re-reads the reader once.
                    If MsgBox(ListeErreur, vbExclamation + vbOKCancel, "Insérer la carte CPS initiale") = vbCancel Then
                        Return 0
                    Else
                        ' Set before the re-read, so it stays True even if the second read then
                        ' fails.
                        RazCodePorteurCPS = True
                        CPSNumSerielu = WelnoVik.GetDMT.verifcps(SVJob.NumSerieCPSInitiale)
                        TabCPSNumSerielu = CPSNumSerielu.Split(";")
                        etatcps = TabCPSNumSerielu(1)
                        Select Case etatcps
                            Case "Present", "Identique"
                            Case Else
                                If TabCPSNumSerielu(1) = "Absent" Then
                                    ListeErreur = "Attention la carte CPS est absente du lecteur !"
                                Else
                                    ListeErreur = "Attention la carte CPS présente dans le lecteur ne correspond pas à la carte CPS initiale à cette opération !"
                                End If
                                ListeErreur = ListeErreur & vbCrLf & "Opération abandonnée !"
                                MsgBox(ListeErreur, vbExclamation, "Opération abandonnée")
                                Return 0
                        End Select
                    End If
                ' Any other state, for instance a reader error text, is shown as it came and ends
                ' the check.
                Case Else
                    MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte CPS état  : " & TabCPSNumSerielu(1), vbExclamation, "Opération abandonnée")
                    Return 0
            End Select
            '--Carte Vitale-------------------------------------
            etatvitale = TabVITNumSerielu(1)
            ' Present or Identique needs no action, so on this path the Vitale serial is not
            ' stored.
            Select Case etatvitale
                Case "Present", "Identique"
                Case "Different", "Absent"
                    If TabVITNumSerielu(1) = "Absent" Then
                        ' With PasdeCarteVitale set, a missing card ends the check successfully; a
                        ' different card still prompts.
                        If PasdeCarteVitale = True Then Return -1
                        ListeErreur = "Attention la carte Vitale est absente du lecteur !"
                    Else
                        ListeErreur = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                    End If
                    ListeErreur = ListeErreur & vbCrLf & "Veuillez insérer la carte Vitale initiale ou bien annuler cette opération."
                    If MsgBox(ListeErreur, vbExclamation + vbOKCancel, "Insérer la carte Vitale initiale") = vbCancel Then
                        Return 0
                    Else
                        ' Same single retry as for the CPS card, without touching
                        ' RazCodePorteurCPS.
                        VITNumSerielu = WelnoVik.GetDMT.verifvitale(SVJob.NumSerieVitaleInitiale)
                        TabVITNumSerielu = VITNumSerielu.Split(";")
                        etatvitale = TabVITNumSerielu(1)
                        Select Case etatvitale
                            Case "Present", "Identique"
                            Case Else
                                If TabVITNumSerielu(1) = "Absent" Then
                                    ListeErreur = "Attention la carte Vitale est absente du lecteur !"
                                Else
                                    ListeErreur = "Attention la carte Vitale présente dans le lecteur ne correspond pas à la carte Vitale initiale à cette opération !"
                                End If
                                ListeErreur = ListeErreur & vbCrLf & "Opération abandonnée !"
                                MsgBox(ListeErreur, vbExclamation, "Opération abandonnée")
                                Return 0
                        End Select
                    End If
                Case Else
                    MsgBox("Attention !" & vbCrLf & "Erreur d'accès à la carte Vitale état : " & TabVITNumSerielu(1), vbExclamation, "Opération abandonnée")
                    Return 0
            End Select
        End If
        ' Reached when both cards passed, or on the non-zero First path.
        Return -1

    End Function

    ''' <summary>
    ''' Writes an acknowledgement PDF to afile with a centred title, a subtitle and a two-column
    ''' table of label/value rows: doctor name and identifier from the CPS strings, beneficiary name
    ''' and birth date from the Vitale string, then time, number, regime, body and name from the
    ''' response. Cells are added in label/value pairs, so adding or dropping one cell shifts every
    ''' later row across the columns.
    ''' </summary>
    Public Sub PDF_AccuseReception(ByVal e As VelraRo.DMTV3.type_teledeclarerMTResponse, ByVal afile As String)
        Dim table As PdfPTable
        Dim tabcps1() As String
        Dim tabcps2() As String
        ' The leading semicolon shifts each field up by one: tabcps1(6) here is field 5 of
        ' SVJob.CPS_B1, the value CPSVitale_To_Ini stores as Medecin_Nom.
        Dim cps1 As String = ";" & SVJob.CPS_B1
        Dim beneficiaire As String
        Dim assure As String
        Dim cps2 As String = ";" & SVJob.CPS_B2
        Dim vitale_b As String = ";" & SVJob.Vitale_Beneficiaire
        Dim vitale_a As String = ";" & SVJob.Vitale_Assure
        Dim tabvitale_a() As String
        Dim tabvitale_b() As String
        Dim cellspcs1, cellspcs2, cellsvbeneficiaire, cellsvassure, cell, cellspcsMedecinNOM, cellspcsMedecinPrenom, cellspcs2id, cellnir, cellregime, cellcaisse As PdfPCell
        Dim para, param1 As Paragraph
        Dim doc As Document
        Dim m As MemoryStream
        Dim tabnom As String
        Dim tabnirapi As String
        Dim sep As String = ";"
        Dim writer As PdfWriter
        tabcps1 = cps1.Split(CType(sep, Char))
        tabcps2 = cps2.Split(CType(sep, Char))
        tabvitale_b = vitale_b.Split(CType(sep, Char))
        tabvitale_a = vitale_a.Split(CType(sep, Char))
        doc = New Document()
        m = New MemoryStream
        ' FileMode.Create replaces an existing file; GetInstance ties the writer to the document
        ' so content added after Open goes to this file.
        writer = writer.GetInstance(doc, New FileStream(afile, FileMode.Create))
        doc.Open()
        'Titre
        param1 = New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        ' 1 is iTextSharp's centre alignment value.
        param1.Alignment = 1
        doc.Add(param1)
        para = New Paragraph("Déclaration du choix du Médecin Traitant")
        para.Alignment = 1
        doc.Add(para)
        '---------------
        table = New PdfPTable(2)
        table.DefaultCell.BorderWidth = 2
        '---
        cellsvassure = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cellsvassure.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvassure.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvassure)
        ' Prefixed fields 6 and 7 are unprefixed fields 5 and 6, the doctor name and first name as
        ' CPSVitale_To_Ini reads them.
        table.AddCell(tabcps1(6) & " " & tabcps1(7))
        '---
        cellspcs2id = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cellspcs2id.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellspcs2id.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellspcs2id)
        ' Prefixed 9 and 10 are the two parts that CPSVitale_To_Ini glues into Medecin_Adeli; here
        ' they are shown with a space between.
        table.AddCell(tabcps2(9) & " " & tabcps2(10))

        '----
        cellsvbeneficiaire = New PdfPCell(New Paragraph("Bénéficiare :"))
        cellsvbeneficiaire.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvbeneficiaire.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvbeneficiaire)
        tabnom = ""
        tabnirapi = ""
        ' Field 1 is tested last, so it wins when both are filled: "A" at 1 and "B" at 2 gives
        ' "A", and "B" only shows when field 1 is empty. An empty field 3 still leaves the joining
        ' space.
        If tabvitale_b(2) <> "" Then tabnom = tabvitale_b(2)
        If tabvitale_b(1) <> "" Then tabnom = tabvitale_b(1)
        If tabvitale_b(3) <> "" Then tabnirapi = tabvitale_b(3)
        table.AddCell(tabnom & " " & tabnirapi)
        '----
        cellnir = New PdfPCell(New Paragraph("Date de naissance :"))
        cellnir.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellnir.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellnir)
        ' Reads the value as yyyymmdd and rebuilds it as dd-mm-yyyy: "19800315" gives
        ' "15-03-1980". A shorter value gives shorter pieces rather than an error, since Mid and
        ' Left clip.
        table.AddCell(Mid(tabvitale_b(12), 7, 2) & "-" & Mid(tabvitale_b(12), 5, 2) & "-" & Microsoft.VisualBasic.Left(tabvitale_b(12), 4))
        '----
        cellregime = New PdfPCell(New Paragraph("Date de transmission :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        ' Date part of the response time, written in the current culture's short date pattern.
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)
        '----
        cellcaisse = New PdfPCell(New Paragraph("N° déclaration :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)
        '----
        cellregime = New PdfPCell(New Paragraph("Régime :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Organisme :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Nom :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)
        ' Closing finishes the document; the file is not complete before this.
        doc.Close()

    End Sub
    ''' <summary>
    ''' Same acknowledgement as PDF_AccuseReception, line for line, for the same response type; a
    ''' layout change has to be made in each copy.
    ''' </summary>
    Public Sub PDF_AccuseReceptionMT3(ByVal e As VelraRo.DMTV3.type_teledeclarerMTResponse, ByVal afile As String)
        Dim table As PdfPTable
        Dim tabcps1() As String
        Dim tabcps2() As String
        Dim cps1 As String = ";" & SVJob.CPS_B1
        Dim beneficiaire As String
        Dim assure As String
        Dim cps2 As String = ";" & SVJob.CPS_B2
        Dim vitale_b As String = ";" & SVJob.Vitale_Beneficiaire
        Dim vitale_a As String = ";" & SVJob.Vitale_Assure
        Dim tabvitale_a() As String
        Dim tabvitale_b() As String
        Dim cellspcs1, cellspcs2, cellsvbeneficiaire, cellsvassure, cell, cellspcsMedecinNOM, cellspcsMedecinPrenom, cellspcs2id, cellnir, cellregime, cellcaisse As PdfPCell
        Dim para, param1 As Paragraph
        Dim doc As Document
        Dim m As MemoryStream
        Dim tabnom As String
        Dim tabnirapi As String
        Dim sep As String = ";"
        Dim writer As PdfWriter

        tabcps1 = cps1.Split(CType(sep, Char))
        tabcps2 = cps2.Split(CType(sep, Char))
        tabvitale_b = vitale_b.Split(CType(sep, Char))
        tabvitale_a = vitale_a.Split(CType(sep, Char))
        doc = New Document()
        m = New MemoryStream
        writer = writer.GetInstance(doc, New FileStream(afile, FileMode.Create))
        doc.Open()
        'Titre
        param1 = New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        param1.Alignment = 1
        doc.Add(param1)
        para = New Paragraph("Déclaration du choix du Médecin Traitant")
        para.Alignment = 1
        doc.Add(para)
        '---------------
        table = New PdfPTable(2)
        table.DefaultCell.BorderWidth = 2
        '---
        cellsvassure = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cellsvassure.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvassure.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvassure)
        table.AddCell(tabcps1(6) & " " & tabcps1(7))
        '---
        cellspcs2id = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cellspcs2id.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellspcs2id.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellspcs2id)
        table.AddCell(tabcps2(9) & " " & tabcps2(10))

        '----
        cellsvbeneficiaire = New PdfPCell(New Paragraph("Bénéficiare :"))
        cellsvbeneficiaire.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvbeneficiaire.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvbeneficiaire)
        tabnom = ""
        tabnirapi = ""
        If tabvitale_b(2) <> "" Then tabnom = tabvitale_b(2)
        If tabvitale_b(1) <> "" Then tabnom = tabvitale_b(1)
        If tabvitale_b(3) <> "" Then tabnirapi = tabvitale_b(3)
        table.AddCell(tabnom & " " & tabnirapi)
        '----
        cellnir = New PdfPCell(New Paragraph("Date de naissance :"))
        cellnir.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellnir.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellnir)
        table.AddCell(Mid(tabvitale_b(12), 7, 2) & "-" & Mid(tabvitale_b(12), 5, 2) & "-" & Microsoft.VisualBasic.Left(tabvitale_b(12), 4))
        '----
        cellregime = New PdfPCell(New Paragraph("Date de transmission :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)
        '----
        cellcaisse = New PdfPCell(New Paragraph("N° déclaration :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)
        '----
        cellregime = New PdfPCell(New Paragraph("Régime :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Organisme :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Nom :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)
        doc.Close()

    End Sub
    ''' <summary>
    ''' Same acknowledgement for the WelnoVik.ServiceDMT response type; it adds a blank centred
    ''' paragraph under the subtitle and leaves the table's default cell border width unset, so the
    ''' value cells' borders differ from the other two copies.
    ''' </summary>
    Public Sub PDF_AccuseReceptionMT3ex(ByVal e As WelnoVik.ServiceDMT.type_teledeclarerMTResponse, ByVal afile As String)
        Dim table As PdfPTable
        Dim tabcps1() As String
        Dim tabcps2() As String
        Dim cps1 As String = ";" & SVJob.CPS_B1
        Dim beneficiaire As String
        Dim assure As String
        Dim cps2 As String = ";" & SVJob.CPS_B2
        Dim vitale_b As String = ";" & SVJob.Vitale_Beneficiaire
        Dim vitale_a As String = ";" & SVJob.Vitale_Assure
        Dim tabvitale_a() As String
        Dim tabvitale_b() As String
        Dim cellspcs1, cellspcs2, cellsvbeneficiaire, cellsvassure, cell, cellspcsMedecinNOM, cellspcsMedecinPrenom, cellspcs2id, cellnir, cellregime, cellcaisse As PdfPCell
        Dim para, param1, param2 As Paragraph
        Dim doc As Document
        Dim m As MemoryStream
        Dim tabnom As String
        Dim tabnirapi As String
        Dim sep As String = ";"
        Dim writer As PdfWriter

        tabcps1 = cps1.Split(CType(sep, Char))
        tabcps2 = cps2.Split(CType(sep, Char))
        tabvitale_b = vitale_b.Split(CType(sep, Char))
        tabvitale_a = vitale_a.Split(CType(sep, Char))
        doc = New Document()
        m = New MemoryStream
        writer = writer.GetInstance(doc, New FileStream(afile, FileMode.Create))
        doc.Open()
        'Titre
        param1 = New Paragraph("ACCUSÉ DE RÉCEPTION DE TRANSMISSION")
        param1.Alignment = 1
        doc.Add(param1)
        para = New Paragraph("Déclaration du choix du Médecin Traitant")
        para.Alignment = 1
        doc.Add(para)
        ' A single space keeps the paragraph from being empty, giving one blank line between
        ' subtitle and table.
        param2 = New Paragraph(" ")
        param2.Alignment = 1
        doc.Add(param2)
        '---------------
        table = New PdfPTable(2)
        '---
        cellsvassure = New PdfPCell(New Paragraph("Médecin TRAITANT :"))
        cellsvassure.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvassure.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvassure)
        table.AddCell(tabcps1(6) & " " & tabcps1(7))
        '---
        cellspcs2id = New PdfPCell(New Paragraph("N° Immatriculation :"))
        cellspcs2id.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellspcs2id.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellspcs2id)
        table.AddCell(tabcps2(9) & " " & tabcps2(10))

        '----
        cellsvbeneficiaire = New PdfPCell(New Paragraph("Bénéficiare :"))
        cellsvbeneficiaire.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellsvbeneficiaire.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellsvbeneficiaire)
        tabnom = ""
        tabnirapi = ""
        If tabvitale_b(2) <> "" Then tabnom = tabvitale_b(2)
        If tabvitale_b(1) <> "" Then tabnom = tabvitale_b(1)
        If tabvitale_b(3) <> "" Then tabnirapi = tabvitale_b(3)
        table.AddCell(tabnom & " " & tabnirapi)
        '----
        cellnir = New PdfPCell(New Paragraph("Date de naissance :"))
        cellnir.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellnir.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellnir)
        table.AddCell(Mid(tabvitale_b(12), 7, 2) & "-" & Mid(tabvitale_b(12), 5, 2) & "-" & Microsoft.VisualBasic.Left(tabvitale_b(12), 4))
        '----
        cellregime = New PdfPCell(New Paragraph("Date de transmission :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        table.AddCell(e.REPMTRAIT.Temps.Date.ToShortDateString)
        '----
        cellcaisse = New PdfPCell(New Paragraph("N° déclaration :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.Numero)
        '----
        cellregime = New PdfPCell(New Paragraph("Régime :"))
        cellregime.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellregime.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellregime)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.GrandRegime)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Organisme :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Organisme1)
        '----
        cellcaisse = New PdfPCell(New Paragraph("Nom :"))
        cellcaisse.HorizontalAlignment = PdfPCell.ALIGN_RIGHT
        cellcaisse.VerticalAlignment = PdfPCell.ALIGN_CENTER
        table.AddCell(cellcaisse)
        table.AddCell(e.REPMTRAIT.DECLARATION.ORGANISME.Nom)
        doc.Add(table)
        doc.Close()

    End Sub

    ''' <summary>
    ''' Opens the PDF and returns the names of its form fields in the order the AcroFields
    ''' collection enumerates them; a PDF with no fields gives an empty list. This is the list
    ''' ListValeursMT_FromINI and PDF_Remplir expect in LesChampsDuPDF.
    ''' </summary>
    Function PDF_ListChamps(ByVal PdfIn As String) As List(Of String)
        Dim I As Integer
        Dim importantfields = New List(Of String)
        Dim pdfReader As New PdfReader(PdfIn)
        Dim pdfFormFields As AcroFields = pdfReader.AcroFields
        For I = 0 To pdfFormFields.Fields.Count - 1
            importantfields.Add(pdfFormFields.Fields.Keys(I).ToString())
        Next
        Return importantfields
    End Function
    ''' <summary>
    ''' Builds one value per name in LesChampsDuPDF, in the same order, so PDF_Remplir can pair them
    ''' by index; LesChampsDuPDF must be set first. Many names are single-character boxes: for each
    ''' one the INI key is read again and one position is cut out, while name and address fields get
    ''' the whole text in upper case.
    ''' </summary>
    Public Function ListValeursMT_FromINI() As List(Of String)
        Dim Valeur As String
        Dim sValeur As String
        Dim lvaleur As New List(Of String)
        For Each  _Nom As String In LesChampsDuPDF
            Select Case _Nom
                Case "imm 1"
                    ' imm1 to imm13 take characters 1 to 13 of NUMSS; a shorter number leaves the
                    ' last boxes empty, because Mid past the end returns "".
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Left(Valeur, 1)
                Case "imm2"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 2, 1)
                Case "imm3"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 3, 1)
                Case "imm4"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 4, 1)
                Case "imm5"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 5, 1)
                Case "imm6"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 6, 1)
                Case "imm7"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 7, 1)
                Case "imm8"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 8, 1)
                Case "imm9"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 9, 1)
                Case "imm10"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 10, 1)
                Case "imm11"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 11, 1)
                Case "imm12"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 12, 1)
                Case "imm13"
                    Valeur = Trim(Lire_Ini("PATIENT", "NUMSS", "", AppIni))
                    sValeur = Mid(Valeur, 13, 1)

                ' The two key boxes take the first and the last character of CLENUMSS; a
                ' one-character key fills both with that character.
                Case "clé1"
                    Valeur = Trim(Lire_Ini("PATIENT", "CLENUMSS", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Left(Valeur, 1)
                Case "clé2"
                    Valeur = Trim(Lire_Ini("PATIENT", "CLENUMSS", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Right(Valeur, 1)

                Case "nom"
                    Valeur = Trim(Lire_Ini("PATIENT", "NOMASS", "", AppIni))
                    sValeur = UCase(Valeur)
                ' Beneficiary name and first name come from NOM and PRENOM, the insured's from
                ' NOMASS and PRENOMASS.
                Case "nom ben"
                    Valeur = Trim(Lire_Ini("PATIENT", "NOM", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "prénom"
                    Valeur = Trim(Lire_Ini("PATIENT", "PRENOMASS", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "prénom ben"
                    Valeur = Trim(Lire_Ini("PATIENT", "PRENOM", "", AppIni))
                    sValeur = UCase(Valeur)
                ' The date boxes skip positions 3 and 6, so DATEN is read as dd/mm/yyyy:
                ' "15/03/1980" gives j1 "1", j2 "5", m1 "0", m2 "3", then an1 to an4 "1", "9",
                ' "8", "0", the last one taken from the right end.
                Case "j1"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Left(Valeur, 1)
                Case "j2"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 2, 1)
                Case "m1"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 4, 1)
                Case "m2"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 5, 1)
                Case "an1"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 7, 1)
                Case "an2"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 8, 1)
                Case "an3"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Mid(Valeur, 9, 1)
                Case "an4"
                    Valeur = Trim(Lire_Ini("PATIENT", "DATEN", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Right(Valeur, 1)
                Case "adresse1"
                    Valeur = Trim(Lire_Ini("PATIENT", "ADR1", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "adresse2"
                    Valeur = Trim(Lire_Ini("PATIENT", "ADR2", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "adresse3"
                    ' The third address line joins postal code and town with one space before
                    ' upper-casing; with both empty it is that single space.
                    Dim CP = Trim(Lire_Ini("PATIENT", "CP", "", AppIni))
                    Dim stemp = " "
                    Valeur = CP + stemp + Trim(Lire_Ini("PATIENT", "VILLE", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "nom medecin"
                    Valeur = Trim(Lire_Ini("MEDECIN", "NOM", "", AppIni))
                    sValeur = UCase(Valeur)
                Case "prénom médecin"
                    Valeur = Trim(Lire_Ini("MEDECIN", "PRENOM", "", AppIni))
                    sValeur = UCase(Valeur)

                ' Nine boxes: characters 1 to 8 by position and the ninth from the right end, so
                ' an 11-character identifier fills them with characters 1 to 8 and 11.
                Case "num ident med1"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Left(Valeur, 1)
                Case "num ident med2"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 2, 1)
                Case "num ident med3"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 3, 1)
                Case "num ident med4"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 4, 1)
                Case "num iden med5"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 5, 1)
                Case "num ident med6"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 6, 1)
                Case "num ident med7"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 7, 1)
                Case "num ident med8"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Mid(Valeur, 8, 1)
                Case "num ident med9"
                    Valeur = Trim(Lire_Ini("MEDECIN", "IDNAT", "", AppIni))
                    sValeur = Microsoft.VisualBasic.Right(Valeur, 1)
                ' DATE is written by CPSVitale_To_Ini from Today.ToShortDateString; the positions
                ' cut it like DATEN, as dd/mm/yyyy, so a culture with another short-date layout
                ' puts other characters in the boxes.
                Case "dat1"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Microsoft.VisualBasic.Left(Valeur, 1)
                Case "dat2"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 2, 1)
                Case "dat3"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 4, 1)
                Case "dat4"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 5, 1)
                Case "dat5"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 7, 1)
                Case "dat6"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 8, 1)
                Case "dat7"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Mid(Valeur, 9, 1)
                Case "dat8"
                    Valeur = Trim(Lire_Ini("MEDECIN", "DATE", String.Format(CStr(Now), "dd/mm/yyyy"), AppIni))
                    sValeur = Microsoft.VisualBasic.Right(Valeur, 1)

                ' Unmatched names still take a slot as "" so the index pairing with LesChampsDuPDF
                ' holds.
                Case Else
                    sValeur = ""
            End Select
            lvaleur.Add(sValeur)
        Next
        Return lvaleur
    End Function
    ''' <summary>
    ''' Splits the CPS and Vitale strings without a leading semicolon, looks up or fetches a licence
    ''' entry for the doctor, and writes the MEDECIN and PATIENT sections of the INI. It also sets
    ''' the Medecin_*, Assure_* and Beneficiaire_Nom_PNom fields and SVJob.GuidInstallation. It
    ''' indexes up to field 16 of the insured string and 13 of the beneficiary string, so shorter
    ''' strings raise an index error.
    ''' </summary>
    Public Sub CPSVitale_To_Ini()
        Dim tabcps1() As String
        Dim tabcps2() As String
        Dim tabvitale_a() As String
        Dim tabvitale_b() As String
        Dim pvCodePostal As String
        Dim dLicence As String
        Dim etlic() As String
        Dim LicenceServeur As String
        tabcps1 = SVJob.CPS_B1.Split(";")
        tabcps2 = SVJob.CPS_B2.Split(";")
        tabvitale_b = SVJob.Vitale_Beneficiaire.Split(";")
        tabvitale_a = SVJob.Vitale_Assure.Split(";")
        ' Fields 5 and 6 here; the prefixed splits elsewhere read the same values at 6 and 7.
        Medecin_Nom = tabcps1(5)
        Medecin_PNom = tabcps1(6)
        Medecin_Adeli = tabcps2(8) & tabcps2(9)
        ' A stored entry for this identifier skips the licence server; an empty one triggers the
        ' request below.
        dLicence = Trim(Lire_Ini("LICENCES", Medecin_Adeli, "", AppIni))
        'Ouverture serveur licence
        If dLicence = "" Then
            Dim serveurlicencing As New olblicencing.Licencing
            Try
                ' The request is a semicolon-joined text of a fixed label, the identifier, name
                ' and first name; the reply is split on semicolons and its field 0 decides the
                ' branch.
                LicenceServeur = serveurlicencing.VerifLicence("SHAMAN;" & Medecin_Adeli & ";" & Medecin_Nom & ";" & Medecin_PNom)
                etlic = LicenceServeur.Split(";")
                Select Case etlic(0)
                    Case "NOK"
                        MsgBox(etlic(1), MsgBoxStyle.Critical, "Erreur accès serveur licence")
                        ' On NOK the entry falls back to "0;0;" and is not stored, so the next
                        ' load asks the server again.
                        dLicence = "0;0;"
                    Case "OK"
                        ' The reply's third and second fields are stored in swapped order,
                        ' "OK;x;y" becoming "y;x;", and kept under LICENCES for later loads.
                        dLicence = etlic(2) & ";" & etlic(1) & ";"
                        Ecrire_Ini("LICENCES", Medecin_Adeli, dLicence, AppIni)
                End Select
            Catch ex As Exception
                ' Any exception in the call gives the same unstored "0;0;" fallback.
                MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Erreur accès serveur licence")
                dLicence = "0;0;"
            End Try
        End If
        '---------
        Dim Atlic() As String
        ' Field 0 of the entry becomes SVJob.GuidInstallation: the reply's third field on OK, "0"
        ' on failure, or "" when the status was neither OK nor NOK.
        Atlic = dLicence.Split(";")
        SVJob.GuidInstallation = Atlic(0)
        Ecrire_Ini("MEDECIN", "IDNAT", Trim(tabcps2(8) + tabcps2(9)), AppIni)
        Ecrire_Ini("MEDECIN", "NOM", Trim(tabcps1(5)), AppIni)
        Ecrire_Ini("MEDECIN", "PRENOM", Trim(tabcps1(6)), AppIni)
        ' DATE is rewritten with today's date on each call, which the dat1 to dat8 boxes later cut
        ' into characters.
        Ecrire_Ini("MEDECIN", "DATE", Today.ToShortDateString, AppIni)
        ' Number and key are joined without separator here; NUMSS and CLENUMSS keep them apart for
        ' the form boxes.
        Assure_Nir = tabvitale_a(7) + tabvitale_a(8)
        Ecrire_Ini("PATIENT", "NUMSS", tabvitale_a(7), AppIni)
        Ecrire_Ini("PATIENT", "CLENUMSS", tabvitale_a(8), AppIni)
        Beneficiaire_Nom_PNom = tabvitale_b(0) & " " & tabvitale_b(2)
        Ecrire_Ini("PATIENT", "NOM", tabvitale_b(0), AppIni)
        Ecrire_Ini("PATIENT", "PRENOM", tabvitale_b(2), AppIni)
        ' When field 13 of the beneficiary string is "0", the insured's name is the beneficiary's
        ' own; otherwise it comes from fields 15 and 16 of the insured string, with the
        ' beneficiary's name as fallback for an empty field 15 only.
        If tabvitale_b(13) = "0" Then
            Assure_Nom = tabvitale_b(0)
            Assure_PNom = tabvitale_b(2)
            Ecrire_Ini("PATIENT", "NOMASS", tabvitale_b(0), AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", tabvitale_b(2), AppIni)
        Else
            Assure_Nom = tabvitale_a(15)
            If Assure_Nom = "" Then Assure_Nom = tabvitale_b(0)
            Assure_PNom = tabvitale_a(16)
            Ecrire_Ini("PATIENT", "NOMASS", Assure_Nom, AppIni)
            Ecrire_Ini("PATIENT", "PRENOMASS", Assure_PNom, AppIni)
        End If
        Dim datenaissance As String
        ' Field 11 is converted by SVJob.DateSVToDateCal; the DATEN boxes later read the result in
        ' dd/mm/yyyy layout.
        datenaissance = SVJob.DateSVToDateCal(tabvitale_b(11))
        Ecrire_Ini("PATIENT", "DATEN", datenaissance, AppIni)
        ' Empty address fields are not written, so the INI keeps the values already stored under
        ' ADR1 and ADR2.
        If tabvitale_b(4) <> "" Then Ecrire_Ini("PATIENT", "ADR1", tabvitale_b(4), AppIni)
        If tabvitale_b(5) <> "" Then Ecrire_Ini("PATIENT", "ADR2", tabvitale_b(5), AppIni)
        ' A field whose first five characters are numeric is split into postal code and town:
        ' "75011 PARIS" gives CP "75011" and VILLE "PARIS". Otherwise nothing is written for it.
        If tabvitale_b(6) <> "" Then
            If IsNumeric(Microsoft.VisualBasic.Left(tabvitale_b(6), 5)) = True Then
                Ecrire_Ini("PATIENT", "CP", Microsoft.VisualBasic.Left(tabvitale_b(6), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(tabvitale_b(6), 6)), AppIni)
            End If
        End If
        ' Field 7 is handled after field 6, so when both start with a postal code, field 7's
        ' values are the ones kept.
        If tabvitale_b(7) <> "" Then
            If IsNumeric(Microsoft.VisualBasic.Left(tabvitale_b(7), 5)) = True Then
                Ecrire_Ini("PATIENT", "CP", Microsoft.VisualBasic.Left(tabvitale_b(7), 5), AppIni)
                Ecrire_Ini("PATIENT", "VILLE", Trim(Mid(tabvitale_b(7), 6)), AppIni)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the form fields of PdfIn and writes the flattened result to PdfOut, replacing any
    ''' existing file. With FichierTexte given, each line "name;value" sets one field; otherwise
    ''' LesChampsDuPDF and LesValeurs are paired by index, so LesValeurs needs at least as many
    ''' items as LesChampsDuPDF. Either way the output is flattened and closed.
    ''' </summary>
    Public Sub PDF_Remplir(ByVal PdfIn As String, ByVal PdfOut As String, Optional ByVal FichierTexte As String = "")
        Dim tempvaleurs() As String
        Dim chainevaleurs As String

        Dim Reader As PdfReader
        Dim Fields As AcroFields

        Dim stamper As PdfStamper
        Reader = New PdfReader(PdfIn)
        stamper = New PdfStamper(Reader, New FileStream(PdfOut, FileMode.Create))
        Fields = stamper.AcroFields

        '------------- Fichier Texte ------------
        If FichierTexte <> "" Then
            Dim fich As StreamReader
            Try
                fich = New StreamReader(FichierTexte, System.Text.Encoding.UTF8)
                Do 'Lecture du fichier
                    chainevaleurs = fich.ReadLine()
                    If Not chainevaleurs Is Nothing Then
                        tempvaleurs = chainevaleurs.Split(";")
                        Fields.SetField(tempvaleurs(0), tempvaleurs(1))
                    End If
                Loop While Not chainevaleurs Is Nothing
                fich.Close()
            Catch exp As Exception
                MsgBox("Une erreur est survenue au cours de l'accès en lecture du fichier <" & FichierTexte & "> !" _
                     & vbCrLf & vbCrLf _
                     & "Veuillez vérifier l'emplacement : ", MsgBoxStyle.Critical, "Erreur traitement fichier")
            End Try
            '------------- Champs - Valeurs  --------
        Else
            Dim i As Integer
            ' Relies on ListValeursMT_FromINI having built LesValeurs from this same
            ' LesChampsDuPDF.
            For i = 0 To LesChampsDuPDF.Count - 1
                Fields.SetField(LesChampsDuPDF.Item(i), LesValeurs.Item(i))
            Next
        End If
        ' Flattening turns the filled fields into plain page content, so the output is no longer
        ' an editable form.
        stamper.FormFlattening = True
        stamper.Close()
    End Sub


    ''' <summary>
    ''' Fills the card labels and the typed-in boxes from the SVJob strings, split without a leading
    ''' semicolon. Labels show the converted birth date and the NIR with a slash before its key,
    ''' while the boxes get the raw birth-date field and the NIR and key separately, the layout
    ''' BtLireMT_Click validates.
    ''' </summary>
    Public Sub Affiche_Init()
        Dim tabcps1() As String
        Dim tabcps2() As String
        Dim tabvitale_a() As String
        Dim tabvitale_b() As String
        Dim cps1 As String = SVJob.CPS_B1
        Dim cps2 As String = SVJob.CPS_B2
        Dim vitale_b As String = SVJob.Vitale_Beneficiaire
        Dim vitale_a As String = SVJob.Vitale_Assure
        Dim sep As String = ";"
        ' Without Vitale data (no card, as Form2_Load allows) the card labels stay empty and the
        ' typed-in tab is filled by hand.
        If vitale_b = "" Then Exit Sub
        tabcps1 = cps1.Split(CType(sep, Char))
        tabcps2 = cps2.Split(CType(sep, Char))
        tabvitale_b = vitale_b.Split(CType(sep, Char))
        tabvitale_a = vitale_a.Split(CType(sep, Char))
        Beneficiaire_Nom_PNom = tabvitale_b(0) & " " & tabvitale_b(2)
        Beneficiaire_DateN = SVJob.DateSVToDateCal(tabvitale_b(11))
        Beneficiaire_RangN = tabvitale_b(12)
        ' The slash separates number and key; RecupVitale cuts this label at 13 characters from
        ' the left and 2 from the right, so "1234567890123/45" gives back "1234567890123" and
        ' "45".
        Assure_Nir = tabvitale_a(7) & "/" & tabvitale_a(8)
        Assure_Regime = tabvitale_a(9)
        Assure_Caisse = tabvitale_a(10)
        Assure_Centre = tabvitale_a(11)
        ' Same choice of insured name as in CPSVitale_To_Ini; keep the two in step.
        If tabvitale_b(13) = "0" Then
            Assure_Nom = tabvitale_b(0)
            Assure_PNom = tabvitale_b(2)
        Else
            Assure_Nom = tabvitale_a(15)
            If Assure_Nom = "" Then Assure_Nom = tabvitale_b(0)
            Assure_PNom = tabvitale_a(16)
        End If
        LRegime.Text = Assure_Regime
        LCaisse.Text = Assure_Caisse
        LCentre.Text = Assure_Centre
        LPrenomAssure.Text = Assure_PNom
        LNomAssure.Text = Assure_Nom
        LBeneficiaire.Text = Beneficiaire_Nom_PNom
        LNirAssure.Text = Assure_Nir
        LDateNaissance.Text = Beneficiaire_DateN
        LRangNaissance.Text = Beneficiaire_RangN
        txCaisse.Text = Assure_Caisse
        txCentre.Text = Assure_Centre
        txRegime.Text = Assure_Regime
        ' Raw field 11 before conversion, so the typed-in path sends it as the card gave it;
        ' LireMTEx reads it as yyyymmdd.
        txDateNaissance.Text = tabvitale_b(11)
        txRang.Text = tabvitale_b(12)
        txNom.Text = tabvitale_b(0)
        txPrenom.Text = tabvitale_b(2)
        txNIR.Text = tabvitale_a(7)
        txCle.Text = tabvitale_a(8)
    End Sub

    ''' <summary>
    ''' Builds the request objects from the SVJob strings, each prefixed with a semicolon so field n
    ''' of a card string is at index n+1, saves the request as demandeliremt.xml under
    ''' SVJob.AppPath, and calls WelnoVik.GetDMT.demandeliremt with reponseliremt.xml as the answer
    ''' path. On OK it reads that file back, shows the message and the doctor block, and rewrites
    ''' FichierRetour. Returns "OK" or "NOK"; exceptions other than SOAP and web errors leave this
    ''' method.
    ''' </summary>
    Public Function LireMTEx(ByVal Emetteur As String, ByVal _novitale As Boolean)
        Dim cps1 As String = ";" & SVJob.CPS_B1
        Dim cps2 As String = ";" & SVJob.CPS_B2
        Dim vitale_b As String = ";" & SVJob.Vitale_Beneficiaire
        Dim vitale_imt As String = ";" & SVJob.Vitale_Assure
        Dim tabcps1() As String
        Dim tabcps2() As String
        Dim tabvitale_b() As String
        Dim tabvitale_imt() As String
        Dim Beneficiare As WelnoVik.ServiceDMT.Beneficiaire
        Dim b_SI_REQMT As WelnoVik.ServiceDMT.Beneficiaire_SI_REQMT
        Dim aam As String
        Dim cnam As String
        Dim caisse As String
        Dim centre As String
        Dim fichier As String
        Dim champstemp() As String
        Dim positionfichier As Int64
        Dim tableauligne() As String
        Dim LigneLue As String
        Dim typeorganisme As String
        Dim Nom As String
        Dim sep As String = ";"
        Dim strbc2() As String
        Dim sv_emetteur As String
        Dim sv_version As String
        Dim Beneficiaire_Nom_Usuel As String
        Dim Veuillereessayer As Boolean
        Dim ceonce As Integer = 0
        Dim resultatsql As String
        Dim IdAMTi As String = ""
        Dim filetoread As System.IO.FileStream
        Dim filtretemp As String
        Dim infos As String
        Dim IDAMTOUT As Boolean = True
        Veuillereessayer = True
        Dim filetowrite As System.IO.StreamWriter
        Dim librecode As String = ""
        Dim cpsnumero As String = ""
        Dim cpsetat As String = ""
        Dim CPSNumSerie As String = ""
        Dim naissancecertifie As String = ""
        Dim novitale As Boolean = _novitale
        tabcps1 = cps1.Split(CType(sep, Char))
        tabcps2 = cps2.Split(CType(sep, Char))
        tabvitale_b = vitale_b.Split(CType(sep, Char))
        tabvitale_imt = vitale_imt.Split(CType(sep, Char))
        Dim demande As New WelnoVik.ServiceDMT.SI_REQMT_SI_REQMT 'SI_REQMT
        Dim selectioncartecps As New WelnoVik.ServiceDMT.type_donnees_CPS
        selectioncartecps.niveau = "01.00"
        '----Porteur
        Dim porteu As New WelnoVik.ServiceDMT.type_porteur
        ' Prefixed 6 and 7 are the doctor name and first name fields, 5 and 6 unprefixed.
        porteu.nomPatronymique = tabcps1(6)
        porteu.prenomUsuel = tabcps1(7)
        Dim situationexercice As New WelnoVik.ServiceDMT.type_situationExercice
        Dim situationfacturation As New WelnoVik.ServiceDMT.type_situationFacturation
        Dim NumFact As New WelnoVik.ServiceDMT.type_identifiantType
        ' Billing identifier split in two, value from prefixed field 9 and key from 10, the parts
        ' that make Medecin_Adeli.
        NumFact.cle = tabcps2(10)
        NumFact.Value = tabcps2(9)
        situationfacturation.identifiantFacturation = NumFact
        situationexercice.situationFacturation = situationfacturation
        porteu.situationExercice = situationexercice
        selectioncartecps.porteur = porteu
        Dim CtxBAM As New WelnoVik.ServiceDMT.ContexteBAM
        CtxBAM.Nature = "CTXBAM"
        CtxBAM.Version = "1.0"
        ' Each call gets a new context Id.
        CtxBAM.Id = Guid.NewGuid.ToString
        Dim _t As DateTime = DateTime.UtcNow
        _t = DateTime.ParseExact(_t.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        CtxBAM.Temps = _t.ToUniversalTime
        CtxBAM.Emetteur = Emetteur
        Dim _COUVERTUREX As New WelnoVik.ServiceDMT.Couverture
        ' Regime, body and centre from prefixed fields 10, 11 and 12; on the typed-in path these
        ' hold txRegime, txCaisse and txCentre as BtLireMT_Click laid them out.
        _COUVERTUREX.GrandRegime = tabvitale_imt(10)
        _COUVERTUREX.CodeCentre = tabvitale_imt(12)
        _COUVERTUREX.Organisme = tabvitale_imt(11)
        Beneficiare = New WelnoVik.ServiceDMT.Beneficiaire
        _COUVERTUREX.BENEFICIAIRE = Beneficiare
        _COUVERTUREX.ASSURE = New WelnoVik.ServiceDMT.Assure
        CtxBAM.COUVERTURE = _COUVERTUREX
        '--- traitement pour DMT 3-------------------
        Dim LaCarteV As New WelnoVik.ServiceDMT.type_donnees_vitale
        LaCarteV.niveau = "01.00"
        Dim identifiant As New WelnoVik.ServiceDMT.type_identification_externe
        Dim SerialMT As String
        ' Pads the serial on the left to 12 characters: "12345" becomes "000000012345", and a
        ' longer serial keeps only its last 12. On the typed-in path the field is empty, giving
        ' twelve zeros.
        SerialMT = Microsoft.VisualBasic.Right("000000000000" & tabvitale_imt(2), 12)
        identifiant.numSerie = SerialMT
        Dim moncarte As New WelnoVik.ServiceDMT.type_support_carte
        moncarte.nature = WelnoVik.ServiceDMT.type_nature.reader 'pour tester le besoin carte vitale
        ' Field 0 of the insured string chooses the card nature; any other letter, including the
        ' empty field of the typed-in path, keeps the reader value set just above.
        Select Case tabvitale_imt(1)
            Case "T"
                moncarte.nature = WelnoVik.ServiceDMT.type_nature.reader
            Case "R"
                moncarte.nature = WelnoVik.ServiceDMT.type_nature.Desk
            Case "D"
                moncarte.nature = WelnoVik.ServiceDMT.type_nature.Disquette
        End Select
        LaCarteV.carte = moncarte
        Dim monorganisme As New WelnoVik.ServiceDMT.type_organisme
        monorganisme.codeRegime = tabvitale_imt(10)
        monorganisme.codeCaisse = tabvitale_imt(11)
        monorganisme.codeCentre = tabvitale_imt(12)
        Dim moncontrat As New WelnoVik.ServiceDMT.type_contratAMO
        moncontrat.organismeAMO = monorganisme
        moncontrat.matriculeAssure = New WelnoVik.ServiceDMT.type_NIR_cle_required
        ' Insured number and key from prefixed fields 8 and 9, which are txNIR and txCle on the
        ' typed-in path.
        moncontrat.matriculeAssure.Value = tabvitale_imt(8)
        moncontrat.matriculeAssure.cle = tabvitale_imt(9)
        LaCarteV.contratAMO = moncontrat
        LaCarteV.beneficiaire = New WelnoVik.ServiceDMT.type_beneficiaire
        ' Only the exact text "1" sets porteur to "1"; anything else, an empty value included,
        ' sends "0".
        If SVJob.Vitale_Porteur = "1" Then
            LaCarteV.beneficiaire.porteur = "1"
        Else
            LaCarteV.beneficiaire.porteur = "0"
        End If
        LaCarteV.beneficiaire.identite = New WelnoVik.ServiceDMT.type_identite
        LaCarteV.beneficiaire.identite.nomDetaille = New WelnoVik.ServiceDMT.type_nomDetaille
        ' Each name part is set only when its field is non-empty, so empty parts stay unset
        ' instead of being sent as empty text.
        If tabvitale_b(2) <> "" Then LaCarteV.beneficiaire.identite.nomDetaille.nomFamille = tabvitale_b(2)
        If tabvitale_b(1) <> "" Then LaCarteV.beneficiaire.identite.nomDetaille.nomUsuel = tabvitale_b(1)
        If tabvitale_b(3) <> "" Then LaCarteV.beneficiaire.identite.nomDetaille.prenom = tabvitale_b(3)
        ' The first eight characters of prefixed field 11 are taken as a certification date; eight
        ' zeros are erased, so only a non-empty, non-zero value adds the certified NIR, its date
        ' rebuilt from yyyymmdd as yyyy-mm-dd ("20100401" gives "2010-04-01"). On the typed-in
        ' path the field is empty, so nothing is added.
        naissancecertifie = Microsoft.VisualBasic.Left(tabvitale_b(11), 8)
        naissancecertifie = naissancecertifie.Replace("00000000", "")
        If naissancecertifie <> "" Then
            LaCarteV.beneficiaire.identite.NIRcertifie = New WelnoVik.ServiceDMT.type_NIRcertifie
            LaCarteV.beneficiaire.identite.NIRcertifie.cle = tabvitale_b(10)
            LaCarteV.beneficiaire.identite.NIRcertifie.Value = tabvitale_b(9)
            LaCarteV.beneficiaire.identite.NIRcertifie.dateCertification = Microsoft.VisualBasic.Left(tabvitale_b(11), 4) & "-" & Mid(tabvitale_b(11), 5, 2) & "-" & Mid(tabvitale_b(11), 7, 2)
            LaCarteV.beneficiaire.identite.NIRcertifie.dateCertificationSpecified = True
        End If


        LaCarteV.beneficiaire.identite.dateNaissance = New WelnoVik.ServiceDMT.type_naissance
        ' Birth date from prefixed field 12, read as yyyymmdd and sent as yyyy-mm-dd ("19800315"
        ' gives "1980-03-15"); the rank comes from field 13.
        LaCarteV.beneficiaire.identite.dateNaissance.Value = Microsoft.VisualBasic.Left(tabvitale_b(12), 4) & "-" & Mid(tabvitale_b(12), 5, 2) & "-" & Mid(tabvitale_b(12), 7, 2)
        LaCarteV.beneficiaire.identite.dateNaissance.rang = tabvitale_b(13)
        b_SI_REQMT = New WelnoVik.ServiceDMT.Beneficiaire_SI_REQMT
        ' The certified number goes into the request body under the same condition as the
        ' certified block above.
        If naissancecertifie <> "" Then 'passage en force
            b_SI_REQMT.Nir = New WelnoVik.ServiceDMT.Matricule_SI_REQMT
            b_SI_REQMT.Nir.Num = tabvitale_b(9) ' passage en force !!
            b_SI_REQMT.Nir.Cle = tabvitale_b(10)
        End If
        ' The insured's number and key are set here unconditionally, whether or not a certified
        ' NIR exists.
        b_SI_REQMT.NirOD = New WelnoVik.ServiceDMT.Matricule_SI_REQMT
        b_SI_REQMT.NirOD.Num = tabvitale_imt(8)
        b_SI_REQMT.NirOD.Cle = tabvitale_imt(9)
        b_SI_REQMT.DateNai = Microsoft.VisualBasic.Left(tabvitale_b(12), 4) & "-" & Mid(tabvitale_b(12), 5, 2) & "-" & Mid(tabvitale_b(12), 7, 2)
        b_SI_REQMT.RangNai = tabvitale_b(13)
        b_SI_REQMT.COUVERTURE = New WelnoVik.ServiceDMT.Couverture_SI_REQMT
        b_SI_REQMT.COUVERTURE.GrandRegime = tabvitale_imt(10)
        b_SI_REQMT.COUVERTURE.Organisme = tabvitale_imt(11)
        b_SI_REQMT.COUVERTURE.EntiteGestion = tabvitale_imt(12)
        demande.BENEFICIAIRE = b_SI_REQMT 'recopie !!
        ' Request and context carry the same UTC time taken above.
        demande.Temps = _t.ToUniversalTime
        demande.TempsSpecified = True
        Dim Sfo = New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceDMT.SI_REQMT_SI_REQMT))
        ' FileMode.Create overwrites the request file from the previous read.
        Dim Stw = New IO.FileStream(SVJob.AppPath + "\demandeliremt.xml", IO.FileMode.Create)
        Sfo.Serialize(Stw, demande)
        Stw.Dispose()
        Try
            ' The CPS reinsertion flag, the initial Vitale serial and the installation value set
            ' by CPSVitale_To_Ini are handed over too; the answer is read as status, code and text
            ' split on semicolons.
            Dim resulatwcf As String = WelnoVik.GetDMT.demandeliremt(Emetteur, CtxBAM, demande, SVJob.AppPath + "\reponseliremt.xml", RazCodePorteurCPS, SVJob.NumSerieVitaleInitiale, SVJob.GuidInstallation, novitale)
            Dim tabl As String() = resulatwcf.Split(";")
            Select Case tabl(0)
                Case "OK"
                    Dim Sfoo = New System.Xml.Serialization.XmlSerializer(GetType(WelnoVik.ServiceDMT.SI_INFOMT_SI_INFOMT))
                    ' Reads back the answer file the call wrote to this path; a missing file
                    ' raises an exception that the two catches below do not handle.
                    Dim Stww = New IO.FileStream(SVJob.AppPath + "\reponseliremt.xml", IO.FileMode.Open)
                    Dim obj As WelnoVik.ServiceDMT.SI_INFOMT_SI_INFOMT = CType(Sfoo.Deserialize(Stww), WelnoVik.ServiceDMT.SI_INFOMT_SI_INFOMT)
                    Stww.Dispose()
                    With obj
                        LabelResultat.Text = .MESSAGE.Libelle
                        ' Without a doctor block only the message label changes and FichierRetour
                        ' keeps its previous content.
                        If obj.BENEFICIAIRE.IMT IsNot Nothing Then
                            ' False means the file is overwritten; every line is "key;value;".
                            Dim fichmt As New System.IO.StreamWriter(FichierRetour, False)
                            LNomMedecin.Text = obj.BENEFICIAIRE.IMT.NomUsage
                            LPrenomMedecin.Text = obj.BENEFICIAIRE.IMT.Prenom
                            fichmt.WriteLine("NOM" & ";" & LNomMedecin.Text & ";")
                            fichmt.WriteLine("PNOM" & ";" & LPrenomMedecin.Text & ";")
                            If obj.BENEFICIAIRE.IMT.Identifiant IsNot Nothing Then
                                ' Each identifier is appended to the box as "value(R)" on its own
                                ' line and written to the file as "R;value;"; the box is appended
                                ' to, which is why the read button clears it first.
                                For Each identitem As WelnoVik.ServiceDMT.IdentiteStringRef_SI_INFOMT In obj.BENEFICIAIRE.IMT.Identifiant
                                    txIdMedecin.Text = txIdMedecin.Text & identitem.Value & "(" & identitem.R & ")" & vbCrLf
                                    fichmt.WriteLine(identitem.R & ";" & identitem.Value & ";")
                                Next
                            End If
                            If obj.BENEFICIAIRE.IMT.Adresse IsNot Nothing Then
                                With obj.BENEFICIAIRE.IMT.Adresse
                                    ' Tag collects only the first address line (number, repetition
                                    ' index, road type and road name, space-joined) for the ADR1
                                    ' line, while Text also gets complement, postal code and town
                                    ' on further lines; without a number the Tag starts with a
                                    ' space.
                                    txAdrMedecin.Tag = ""
                                    If .numeroVoie IsNot Nothing Then
                                        txAdrMedecin.Text = .numeroVoie
                                        txAdrMedecin.Tag = .numeroVoie
                                    End If
                                    If .indiceRepetition IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & " " & .indiceRepetition
                                        txAdrMedecin.Tag = txAdrMedecin.Tag & " " & .indiceRepetition
                                    End If
                                    If .typeVoie IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & " " & .typeVoie
                                        txAdrMedecin.Tag = txAdrMedecin.Tag & " " & .typeVoie
                                    End If
                                    If .nomVoie IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & " " & .nomVoie
                                        txAdrMedecin.Tag = txAdrMedecin.Tag & " " & .nomVoie
                                    End If
                                    ' ADR1 is written even when none of its parts exist, giving
                                    ' "ADR1;;".
                                    fichmt.WriteLine("ADR1" & ";" & txAdrMedecin.Tag.ToString & ";")
                                    If .complement IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & vbCrLf & .complement
                                        fichmt.WriteLine("ADR2" & ";" & .complement & ";")
                                    End If
                                    If .codePostal IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & vbCrLf & .codePostal
                                        fichmt.WriteLine("CP" & ";" & .codePostal & ";")
                                    End If
                                    If .commune IsNot Nothing Then
                                        txAdrMedecin.Text = txAdrMedecin.Text & " " & .commune
                                        fichmt.WriteLine("VILLE" & ";" & .commune & ";")
                                    End If
                                End With
                            End If
                            fichmt.Close()
                        End If

                    End With
                    ' Returned also when the answer has no doctor block.
                    Return "OK"
                Case "NOK"
                    ' Field 1 of the answer is shown as the error code and field 2 as its text.
                    MsgBox(" Code erreur n° :" & tabl(1) & vbCrLf & "<" & tabl(2) & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée !")
                    Return "NOK"
                ' Any other status shows nothing and ends at the final return with "NOK".
                Case Else
            End Select
        Catch ex As System.Web.Services.Protocols.SoapException
            ' The SOAP subcode name is shown as the error number.
            MsgBox(" Code erreur n° :" & ex.SubCode.Code.Name & vbCrLf & "<" & ex.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [SoapException]!")
            Return "NOK"
        Catch ex As System.Net.WebException
            MsgBox(" Code erreur n° :" & ex.Status & vbCrLf & "<" & ex.Message & ">" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Opération abandonnée [WebException]")
            Return "NOK"
        End Try
        Return "NOK"
    End Function

    ''' <summary>
    ''' Looks in the current user's personal certificate store for a certificate whose policy
    ''' matches the Mode and Purpose pair and returns the first match. "T" and "D" share one pair of
    ''' policies and "R" uses another, with AUTH and SIGN choosing within the pair. Any other Mode
    ''' or Purpose, an empty match or a store error all end in the catch, which shows the
    ''' insert-card message and returns Nothing, so callers must test the result.
    ''' </summary>
    Public Function GetCPSCertificatPurPose(ByVal Mode As String, ByVal Purpose As String) As System.Security.Cryptography.X509Certificates.X509Certificate2
        Dim OID As String
        Dim message As String
        Dim vcertif As New System.Security.Cryptography.X509Certificates.X509Certificate2
        Try
            ' OpenExistingOnly makes Open fail rather than create the store when it does not
            ' exist.
            Dim myStore As New System.Security.Cryptography.X509Certificates.X509Store("MY", System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
            myStore.Open(System.Security.Cryptography.X509Certificates.OpenFlags.OpenExistingOnly)
            Dim collection As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            collection = myStore.Certificates
            Dim collectionCPS As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Select Case Mode
                Case "T", "D"
                    Select Case Purpose
                        Case "AUTH"
                            collectionCPS = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.1.1", False)
                        Case "SIGN"
                            collectionCPS = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.2.1", False)
                    End Select
                Case "R"
                    Select Case Purpose
                        Case "AUTH"
                            collectionCPS = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.1.1", False)
                        Case "SIGN"
                            collectionCPS = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.2.1", False)
                    End Select
            End Select

            ' Item(0) throws on an empty collection and on an unset one, both caught below.
            vcertif = collectionCPS.Item(0)
            Return vcertif
        Catch

            message = "Veuillez insérer la carte CPS et relancer la procédure de transmission !" & vbCrLf & _
            "Vérifiez également que la carte CPS n'est pas périmée !"
            MsgBox("Impossible d'identifier le certificat <" & Purpose & "> de la carte CPS !" & vbCrLf & "Opération abandonnée !" & vbCrLf & message, _
            MsgBoxStyle.Critical, "Vérifier que la carte CPS est présente !")
            Return Nothing
        End Try

    End Function

    Private Sub BtQuitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtQuitter.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a context for VelraRo.DMTV3 calls: UTC time, a new Id and a new Instance GUID on each
    ''' call, fixed nature and version "1.0", and IDAM with reference "4".
    ''' </summary>
    Public Function CreateContexteLPS(ByVal Emetteur As String, ByVal IDAM As String, ByVal Version As String) As VelraRo.DMTV3.ContexteLPS
        Dim c As VelraRo.DMTV3.ContexteLPS = New VelraRo.DMTV3.ContexteLPS
        c.Emetteur = Emetteur
        Dim t As DateTime = DateTime.UtcNow
        t = DateTime.ParseExact(t.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        c.Temps = t.ToUniversalTime
        c.Id = Guid.NewGuid.ToString
        c.Version = "1.0"
        c.Nature = "CTXLPS"
        c.LPS = New VelraRo.DMTV3.LOGICIEL
        c.LPS.IDAM = New VelraRo.DMTV3.IdentiteStringRef
        c.LPS.IDAM.R = "4"
        c.LPS.IDAM.Value = IDAM
        c.LPS.Version = Version
        c.LPS.Nom = "SHAMAN"
        c.LPS.Instance = Guid.NewGuid.ToString
        Return c

    End Function
    ''' <summary>
    ''' Same context for WelnoVik.ServiceDMT; only the Version text differs, "01_00" instead of
    ''' "1.0", so the two builders must not be swapped between services.
    ''' </summary>
    Public Function CreateContexteLPSEx(ByVal Emetteur As String, ByVal IDAM As String, ByVal Version As String) As WelnoVik.ServiceDMT.ContexteLPS
        Dim c As New WelnoVik.ServiceDMT.ContexteLPS
        c.Emetteur = Emetteur
        Dim t As DateTime = DateTime.UtcNow
        t = DateTime.ParseExact(t.ToString("{0:yyyy-MM-ddTHH:mm:ss.fffZ}"), "{0:yyyy-MM-ddTHH:mm:ss.fffZ}", System.Globalization.CultureInfo.InvariantCulture)
        c.Temps = t.ToUniversalTime
        c.Id = Guid.NewGuid.ToString
        c.Version = "01_00"
        c.Nature = "CTXLPS"
        c.LPS = New WelnoVik.ServiceDMT.LOGICIEL
        c.LPS.IDAM = New WelnoVik.ServiceDMT.IdentiteStringRef
        c.LPS.IDAM.R = "4"
        c.LPS.IDAM.Value = IDAM
        c.LPS.Version = Version
        c.LPS.Nom = "SHAMAN"
        c.LPS.Instance = Guid.NewGuid.ToString
        Return c

    End Function
    ''' <summary>
    ''' Checks the cards first and closes the form when the user abandons. With the Vitale tab shown
    ''' and Vitale data present, the card strings are sent as they are; otherwise the typed-in boxes
    ''' are validated and packed into SVJob strings in the card layout before LireMTEx is called
    ''' with "0" and Medecin_Adeli as emitter.
    ''' </summary>
    Private Sub BtLireMT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtLireMT.Click
        ' Not -1 is False, so a successful check continues; Not 0 is True and closes the form.
        If Not CheckCartes(0) Then
            Me.Close()
            Exit Sub
        End If
        ' LireMTEx appends to the doctor boxes, so they are cleared before each read.
        txAdrMedecin.Text = ""
        txIdMedecin.Text = ""
        txAdrMedecin.Tag = ""
        txIdMedecin.Tag = ""
        LPrenomMedecin.Text = ""
        LNomMedecin.Text = ""
        Dim novitale As Boolean
        Dim reponse As String
        ' Without Vitale data the typed-in data is read, whichever tab is shown.
        If TabControl1.SelectedTab Is TabPageVitale And SVJob.Vitale_Beneficiaire <> "" Then
            novitale = False
        Else
            ' Typed-in mode: each check below stops at the first bad box and puts the cursor in
            ' it.
            novitale = True
            ' The trimmed NIR must have exactly 13 characters; its key must then equal, as text,
            ' what SVJob.ClefNumSecu returns for it, so "7" and "07" do not match.
            If Len(Trim(txNIR.Text)) <> 13 Then
                MsgBox("Le NIR saisi est incorrect 13 car.)!", MsgBoxStyle.Exclamation, "Erreur de saisie")
                txNIR.Select()
                Exit Sub
            Else
                If SVJob.ClefNumSecu(Trim(txNIR.Text)) <> txCle.Text Then
                    MsgBox("La clé saisie est incorrecte !", MsgBoxStyle.Exclamation, "Erreur de saisie")
                    txCle.Select()
                    Exit Sub
                End If
            End If
            ' Rank must be exactly one character and regime exactly two; caisse may be empty or
            ' three characters, centre empty or four.
            If Trim(txRang.Text) = "" Or Not Len(Trim(txRang.Text)) = 1 Then
                MsgBox("Le rang de naissance est incorrect (1 car.) !", MsgBoxStyle.Exclamation, "Erreur de saisie")
                txRang.Select()
                Exit Sub
            End If
            If Len(Trim(txRegime.Text)) <> 2 Then
                MsgBox("Le code régime est incorrect (2 car.)!", MsgBoxStyle.Exclamation, "Erreur de saisie")
                txRegime.Select()
                Exit Sub
            End If
            If Len(Trim(txCaisse.Text)) > 0 And Not Len(Trim(txCaisse.Text)) = 3 Then
                MsgBox("Le code caisse est incorrect 3 car.) !", MsgBoxStyle.Exclamation, "Erreur de saisie")
                txCaisse.Select()
                Exit Sub
            End If
            If Len(Trim(txCentre.Text)) > 0 And Not Len(Trim(txCentre.Text)) = 4 Then
                MsgBox("Le code centre est incorrect (4 car.)!", MsgBoxStyle.Exclamation, "Erreur de saisie")
                txCentre.Select()
                Exit Sub
            End If
            ' Puts the untrimmed boxes at fields 7 to 11 (NIR, key, regime, caisse, centre), the
            ' positions CPSVitale_To_Ini and Affiche_Init read; after LireMTEx prepends its
            ' semicolon they sit at 8 to 12. This replaces the card data in SVJob for later calls
            ' too, acknowledgements included.
            SVJob.Vitale_Assure = ";;;;;;;" & txNIR.Text & ";" & txCle.Text & ";" & txRegime.Text & ";" & txCaisse.Text & ";" & txCentre.Text & ";;;"
            ' Placeholder beneficiary: fields 0 to 2 fixed text, 3 to 10 empty, birth date at 11
            ' and rank at 12, which LireMTEx reads at 12 and 13; the empty field 10 means no
            ' certified NIR is sent.
            SVJob.Vitale_Beneficiaire = "TEST;TEST;PRENOM;;;;;;;;;" & txDateNaissance.Text & ";" & txRang.Text & ";;;;;;"
            ' Clears the initial Vitale serial that the request call receives; CheckCartes has
            ' already run above with the previous value.
            SVJob.NumSerieVitaleInitiale = ""
        End If

        '---
        reponse = LireMTEx("0" + Medecin_Adeli, novitale)


    End Sub

    ''' <summary>
    ''' Copies the card labels into the typed-in boxes so they can be edited, undoing the formatting
    ''' Affiche_Init applied.
    ''' </summary>
    Private Sub RecupVitale_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecupVitale.Click
        txNom.Text = LNomAssure.Text
        txDateNaissance.Text = ""
        txRang.Text = LRangNaissance.Text
        ' The label holds "NIR/key", so the left 13 and right 2 characters give the two parts
        ' back.
        txNIR.Text = Microsoft.VisualBasic.Left(LNirAssure.Text, 13)
        txCle.Text = Microsoft.VisualBasic.Right(LNirAssure.Text, 2)
        txCaisse.Text = LCaisse.Text
        txRegime.Text = LRegime.Text
        txCentre.Text = LCentre.Text
        ' Turns the label back into the raw layout: "15/03/1980" becomes "19800315", reading the
        ' label as dd/mm/yyyy.
        txDateNaissance.Text = Microsoft.VisualBasic.Right(LDateNaissance.Text, 4) & Mid(LDateNaissance.Text, 4, 2) & Microsoft.VisualBasic.Left(LDateNaissance.Text, 2)
    End Sub

    ''' <summary>
    ''' Only digits and control keys such as Backspace get through; text set from code, as in
    ''' Affiche_Init or RecupVitale, is not filtered.
    ''' </summary>
    Private Sub txCaisse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txCaisse.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter for the centre box.
    ''' </summary>
    Private Sub txCentre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txCentre.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter for the key box.
    ''' </summary>
    Private Sub txCle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txCle.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter for the regime box.
    ''' </summary>
    Private Sub txRegime_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txRegime.KeyPress
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub


End Class
