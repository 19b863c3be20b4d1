Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.exceptions
Imports System.Text
Imports System.Drawing


''' --------------------------------------------------------------------------------
''' <summary>
''' permet de fusionner un ensemble de liasses PDF en une seule
''' </summary>
''' <remarks></remarks>
''' --------------------------------------------------------------------------------

Public Class PdfMerge

    ''' <summary>
    ''' Writes MyHeader centred at the top and "Page N" centred at the bottom of every page, in
    ''' 8-point Helvetica on the direct content.
    ''' </summary>
    Friend Class PdfPageEvents
        Implements IPdfPageEvent

        Public MyHeader As String
        Public Sub New(ByVal AHeader As String)
            MyHeader = AHeader
        End Sub

        Private _basefont As BaseFont = Nothing 'fonte de base utilisée pour écrire dans le document
        Private _content As PdfContentByte 'variable d'accès à l'objet content


        Public Sub OnChapter(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal title As iTextSharp.text.Paragraph) Implements iTextSharp.text.pdf.IPdfPageEvent.OnChapter
        End Sub

        Public Sub OnChapterEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnChapterEnd
        End Sub

        Public Sub OnCloseDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnCloseDocument
            'ne rien faire car quand le document se ferme (la méthode), la page en cours est automatiquement fermée elle aussi...
            'donc il ne faut pas ajouter de footer ni de header à la fermeture du document, car la page est déjà fermée...
        End Sub

        Public Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnEndPage
            'ici tu crées ton header en copiant le code ci-dessous

            Dim pageNumber As String = MyHeader

            _content.BeginText()
            _content.SetFontAndSize(_basefont, 8)
            ' The baseline sits 10 points below the top edge. On landscape A4, which is 595 high,
            ' that is y = 585.
            _content.SetTextMatrix(GetCenterTextPosition(pageNumber, writer), writer.PageSize.Height - 10)
            _content.ShowText(pageNumber)
            _content.EndText()


            ' writer.PageNumber counts the pages of the whole output from 1, so merged files are
            ' numbered straight through.
            Dim pageN As String = "Page " + writer.PageNumber.ToString()
            _content.BeginText()
            _content.SetFontAndSize(_basefont, 8)
            _content.SetTextMatrix(GetCenterTextPosition(pageN, writer), 10)
            _content.ShowText(pageN)
            _content.EndText()

        End Sub


        Public Sub OnGenericTag(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal rect As iTextSharp.text.Rectangle, ByVal text As String) Implements iTextSharp.text.pdf.IPdfPageEvent.OnGenericTag
        End Sub

        Public Sub OnOpenDocument(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnOpenDocument
            ' OnEndPage uses _basefont and _content, so they must be set here, before the first
            ' page ends.
            _basefont = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, BaseFont.NOT_EMBEDDED)
            _content = writer.DirectContent
        End Sub

        Public Sub OnParagraph(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnParagraph
        End Sub

        Public Sub OnParagraphEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnParagraphEnd
        End Sub

        Public Sub OnSection(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single, ByVal depth As Integer, ByVal title As iTextSharp.text.Paragraph) Implements iTextSharp.text.pdf.IPdfPageEvent.OnSection
        End Sub

        Public Sub OnSectionEnd(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document, ByVal paragraphPosition As Single) Implements iTextSharp.text.pdf.IPdfPageEvent.OnSectionEnd
        End Sub

        Public Sub OnStartPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document) Implements iTextSharp.text.pdf.IPdfPageEvent.OnStartPage
        End Sub

        Private Function GetCenterTextPosition(ByVal text As String, ByVal writer As PdfWriter) As Single
            ' The size 8 must match SetFontAndSize in OnEndPage. On a page 842 wide, a 40-point
            ' text starts at 421 - 20 = 401.
            Return writer.PageSize.Width / 2 - _basefont.GetWidthPoint(text, 8) / 2
        End Function
    End Class


    Public Sub SignerPDF(ByVal afile As String, ByVal Output As String)
    End Sub

    Public Function ParsePdfText(ByVal sourcePDF As String, Optional ByVal fromPageNum As Integer = 0, Optional ByVal toPageNum As Integer = 0) As String
        Dim sb As New StringBuilder()
        Dim reader As New PdfReader(sourcePDF)
        ' 0 means from the first page / up to the last page.
        If fromPageNum = 0 Then fromPageNum = 1
        If toPageNum = 0 Then toPageNum = reader.NumberOfPages
        For page As Integer = fromPageNum To toPageNum
            Dim parser As New PdfContentParser(New PrTokeniser(reader.GetPageContent(page)))
            Dim operands As New List(Of PdfObject)
            ' Each Parse returns the operands of one operator, the operator last.
            While parser.Parse(operands).Count > 0
                Select Case operands(operands.Count - 1).ToString()
                    Case "Tj"
                        sb.Append(DirectCast(operands(0), PdfString).ToUnicodeString())
                    Case "TJ"
                        For Each element As PdfObject In DirectCast(operands(0), PdfArray).ArrayList
                            If TypeOf element Is PdfString Then sb.Append(DirectCast(element, PdfString).ToUnicodeString())
                        Next
                    Case "'"
                        sb.AppendLine().Append(DirectCast(operands(0), PdfString).ToUnicodeString())
                    Case """"
                        sb.AppendLine().Append(DirectCast(operands(2), PdfString).ToUnicodeString())
                    Case "ET"
                        sb.AppendLine()
                End Select
            End While
        Next
        reader.Close()
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Scans every object in the xref table and keeps the streams whose Subtype is Image. On any
    ''' outer error, a message box is shown and the images found so far are returned.
    ''' </summary>
    Public Function ExtractImages(ByVal sourcePdf As String) As List(Of System.Drawing.Image)
        Dim res As New List(Of System.Drawing.Image)
        Dim filter As PdfObject
        Dim oImage As System.Drawing.Image
        Dim tm As PdfReader = Nothing
        Dim raf As iTextSharp.text.pdf.RandomAccessFileOrArray = Nothing
        Dim oPdfObject As PdfObject = Nothing
        Dim oPdfStream As PdfStream = Nothing

        Try
            raf = New RandomAccessFileOrArray(sourcePdf)
            tm = New PdfReader(raf, Nothing)
            For r As Integer = 0 To tm.XrefSize - 1
                oPdfObject = tm.GetPdfObject(r)
                If Not IsNothing(oPdfObject) AndAlso oPdfObject.IsStream Then
                    oPdfStream = DirectCast(oPdfObject, PdfStream)
                    filter = oPdfStream.Get(PdfName.SUBTYPE)

                    If Not IsNothing(filter) Then
                        If filter.ToString() = PdfName.IMAGE.ToString() Then
                            ' The raw bytes are still encoded with the stream's filter. Only data
                            ' that System.Drawing can decode becomes an image; the rest throws and
                            ' is skipped by the inner Catch.
                            Dim b As Byte() = PdfReader.GetStreamBytesRaw(DirectCast(oPdfStream, PRStream))
                            If Not IsNothing(b) Then
                                Try
                                    ' The image reads its stream for as long as it lives, so the
                                    ' stream is left open.
                                    Dim ms As New System.IO.MemoryStream(b)
                                    ms.Position = 0
                                    oImage = System.Drawing.Image.FromStream(ms, False, False)
                                    res.Add(oImage)

                                Catch ex2 As Exception
                                End Try
                            End If
                        End If
                    End If
                End If
            Next
            tm.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return res

    End Function


    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' insere les pages d'une fichier pdf dans un autre fichier pdf
    ''' dans un ordre specifié (dictionnary) sous la forme "pdfToInserrerPage_, pdfIndexSource"
    ''' </summary>
    ''' <param name="sourcePdf">fichier pdf source</param>
    ''' <param name="pagesToInsert">dictionnary "pdfToInserrerPage_, pdfIndexSource"  </param> 
    ''' <param name="outPdf">fichier pdf de sortie</param>
    ''' <returns>vrai si ok</returns>
    ''' <remarks></remarks>
    ''' --------------------------------------------------------------------------------
    Public Shared Function InsertPages(ByVal sourcePdf As String, ByVal pagesToInsert As Dictionary(Of Integer, PdfImportedPage), ByVal outPdf As String) As Boolean
        ' Keys are 1-based source page numbers. The page stored under key i is added just before
        ' source page i, and keys outside 1..NumberOfPages are never used. Any exception is
        ' swallowed and gives False.
        Dim success As Boolean = False
        Dim copy As PdfCopy
        Dim document As Document
        Dim reader As PdfReader = Nothing
        document = Nothing
        copy = Nothing
        Try
            reader = New PdfReader(sourcePdf)
            ' PdfCopy keeps each copied page's own size, so page 1's size only serves to open the
            ' document.
            document = New Document(reader.GetPageSizeWithRotation(1))
            copy = New PdfCopy(document, New FileStream(outPdf, FileMode.Create))
            document.Open()
            For i As Integer = 1 To reader.NumberOfPages
                If (pagesToInsert.ContainsKey(i)) Then
                    copy.AddPage(pagesToInsert(i))
                End If
                copy.AddPage(copy.GetImportedPage(reader, i))
            Next
            document.Close()
            reader.Close()
            success = True
        Catch ex As Exception
        End Try
        Return success

    End Function

    Public Function InsertImagebad(ByVal sourcePdf As String, ByVal ImageFile As String, ByVal outPdf As String) As Boolean
        Dim success As Boolean = False
        Dim copy As PdfCopy
        Dim document As Document
        Dim reader As PdfReader = Nothing
        document = Nothing
        copy = Nothing
        Try
            reader = New PdfReader(sourcePdf)
            document = New Document(reader.GetPageSizeWithRotation(1))
            copy = New PdfCopy(document, New FileStream(outPdf, FileMode.Create))
            document.Open()
            For i As Integer = 1 To reader.NumberOfPages
                copy.AddPage(copy.GetImportedPage(reader, i))
            Next
            'ajoute d'autres pages
            copy.Add(New iTextSharp.text.Paragraph(ImageFile))
            copy.NewPage()
            copy.NewPage()
            copy.Add(New iTextSharp.text.Paragraph(ImageFile))

            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageFile)
            img.ScaleToFit(500, 250)
            copy.Add(img)
            document.NewPage()
            document.Add(New iTextSharp.text.Paragraph(ImageFile))
            document.Add(img)
            document.Close()
            copy.Close()
            reader.Close()
            success = True
        Catch ex As Exception
        End Try
        Return success

    End Function
    Public Function PDFAddPageImage(ByVal fileName As String, ByVal ImageFile As String, ByVal outputFileName As String) As String
        Dim document As New iTextSharp.text.Document()
        Try
            Dim writer As iTextSharp.text.pdf.PdfWriter = PdfWriter.GetInstance(document, New FileStream(outputFileName, FileMode.Create))
            document.Open()
            Dim cb As PdfContentByte = writer.DirectContent

            Dim data As String = fileName
            Dim reader As PdfReader = New PdfReader(data)
            For i As Integer = 1 To reader.NumberOfPages
                ' Every output page takes the rotated size of source page 1. It must be set before
                ' NewPage, because SetPageSize only applies to the next page.
                document.SetPageSize(reader.GetPageSizeWithRotation(1))
                document.NewPage()
                If i = 1 Then
                    Dim [local] As Chunk = New Chunk(" ")
                    ' The local destination is named with the input path and sits on the first
                    ' page, so links can jump to the start of the copied pages.
                    [local].SetLocalDestination(data)
                    document.Add([local])
                End If
                Dim page As PdfImportedPage = writer.GetImportedPage(reader, i)
                Dim rotation As Integer = reader.GetPageRotation(i)
                ' The matrix (0, -1, 1, 0, 0, h) maps (x, y) to (y, h - x). For a 595 x 842 page
                ' rotated 90, the rotated size is 842 x 595 and h = 595, so x in 0..595 becomes y
                ' in 0..595 and the content fits the landscape page.
                If rotation = 90 OrElse rotation = 270 Then
                    cb.AddTemplate(page, 0, -1, 1, 0, 0, reader.GetPageSizeWithRotation(i).Height)
                Else
                    cb.AddTemplate(page, 1, 0, 0, 1, 0, 0)
                End If
            Next

            document.NewPage()
            Dim img As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance(ImageFile)
            ' ScaleToFit keeps the aspect ratio, so a 1000 x 1000 image becomes 250 x 250.
            img.ScaleToFit(500, 250)

            ' iText ignores NewPage when the current page is still empty, so the two calls give a
            ' single extra page for the image.
            document.NewPage() 'on ajoute une page à la fin de la liasse
            document.Add(img)
        Catch ex As Exception
            Throw ex
        Finally
            ' Closing in Finally also closes the output file stream when an error is rethrown.
            document.Close()
        End Try
        Return outputFileName
    End Function


    Public Sub dothepdf(ByVal afile As String)
    End Sub

    ''' <summary>
    ''' Doc, Writer and Content belong to the caller and must already be open. The first source page
    ''' is drawn on the page that holds the chapter heading, since no NewPage is made for i = 1.
    ''' </summary>
    Public Sub AjouterChapitreFichier(ByVal Titre As String, ByVal Numero As Integer, ByVal Fichier As String, ByVal Writer As PdfWriter, ByVal Content As PdfContentByte, ByVal Doc As Document)
        Dim Para1 As New Paragraph(Titre)
        'On crée ici un chapitre à partir du paragraphe
        Dim Chap1 As New Chapter(Para1, Numero)

        'On affecte ce chapitre au document
        Doc.Add(Chap1)

        ' On crée d'abord le lecteur pour le fichier qu'on veut insérer
        Dim reader As New PdfReader(Fichier)

        'Recuperer le nombre de page du document source
        Dim nbpages As Integer = reader.NumberOfPages

        'Passer en revu chaque page du document
        For i As Integer = 1 To nbpages

            'Positionner chaque page sur la grille du document cible (Doc)
            Doc.SetPageSize(reader.GetPageSizeWithRotation(i))

            'Créer une nouvelle page sauf pour la 1ere ( Doc est déjà ouvert, une page est automatiquement créée)
            If i <> 1 Then Doc.NewPage()

            'Récupérer le contenu de la page
            Dim page As PdfImportedPage = Writer.GetImportedPage(reader, i)

            Dim rotation As Integer = reader.GetPageRotation(i)
            If rotation = 90 Or rotation = 270 Then 'Si la page est tournée à 90 degrés ou à 270 degrés
                Content.AddTemplate(page, 0, -1, 1, 0, 0, reader.GetPageSizeWithRotation(i).Height)
            Else 'La page n'est pas tournée : 
                Content.AddTemplate(page, 1, 0, 0, 1, 0, 0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Merges the PDFs in list order. Each page is drawn as a template on a new page of its own
    ''' rotated size, and it gets the "--*--" header and a page number through PdfPageEvents.
    ''' </summary>
    Public Function MergeFiles(ByVal sourcefiles As List(Of Byte())) As Byte()

        'Créer un nouveau document vide
        Dim pdfMerged As iTextSharp.text.Document = New iTextSharp.text.Document

        'Créer un objet PDFWriter pour receuillir le contenu d'autres PDF
        Dim bos As New System.IO.MemoryStream 'la on peut mettre un nom de fichier, je ne le fait pas, j'utilise un stream qui est encore plus efficace

        Dim writer As iTextSharp.text.pdf.PdfWriter = PdfWriter.GetInstance(pdfMerged, bos)
        writer.PageEvent = New PdfPageEvents("--*--")

        'Ouvrir le document avant d'y inserer des pages
        pdfMerged.Open()

        'Déclarer une variable content de type PDFContentByte
        Dim content As iTextSharp.text.pdf.PdfContentByte = writer.DirectContent

        'Créer des variables (file, reader, nbpages, i) pour chaque fichier à inserer et pour les pages de chaque fichier
        Dim file As Integer, reader As pdf.PdfReader, nbpages As Integer, i As Integer
        'Passer en revu chaque fichier :

        For file = 0 To sourcefiles.Count - 1

            'Créer un lecteur pour chaque fichier à inserer
            reader = New iTextSharp.text.pdf.PdfReader(sourcefiles(file))
            'Récupérer le nombre de page du fichier
            nbpages = reader.NumberOfPages

            'Passer en revue chaque page :
            For i = 1 To nbpages
                'Positionner chaque page sur la grille du document cible (pdfMerged)
                pdfMerged.SetPageSize(reader.GetPageSizeWithRotation(i))

                'Créer une nouvelle page
                pdfMerged.NewPage()

                'Récupérer le contenu de la page
                Dim page As iTextSharp.text.pdf.PdfImportedPage = writer.GetImportedPage(reader, i)

                ' Pages rotated 90 or 270 get the same quarter-turn transform as in
                ' PDFAddPageImage.
                Dim rotation As Integer = reader.GetPageRotation(i) 'Lire la rotation du fichier ajouté
                If rotation = 90 Or rotation = 270 Then 'Si la page est tournée à 90 degrés ou à 270 degrés
                    'Ajouter le contenu de la page sur la page en cours de création dans le fichier cible
                    content.AddTemplate(page, 0, -1.0!, 1.0!, 0, 0, reader.GetPageSizeWithRotation(i).Height)
                Else 'La page n'est pas tournée : 
                    'Ajouter le contenu de la page sur la page en cours de création dans le fichier cible
                    content.AddTemplate(page, 1.0!, 0, 0, 1.0!, 0, 0)
                End If

            Next i
        Next file
        pdfMerged.Close()
        Return bos.ToArray()
    End Function

    Public Sub CreateTable(ByVal doc As Document)
    End Sub
    
    ''' <summary>
    ''' Builds a report from a Windows-1252 file with semicolon-separated fields. The first field,
    ''' compared in upper case, picks the record type: ENTETE, TITRE, LOT, TABLE, FSE or FINLOT.
    ''' Other types are ignored.
    ''' </summary>
    Public Sub B2EnRichi(ByVal FileData As String, ByVal FileOut As String)
        Dim decoupe As String()
        ' The 288 x 144 rectangle is replaced by landscape A4 before Open, so only the 10-point
        ' margins remain from this constructor.
        Dim doc As Document = New Document(New iTextSharp.text.Rectangle(288.0F, 144.0F), 10, 10, 10, 10)
        doc.SetPageSize(PageSize.A4.Rotate)
        Dim f, fB As iTextSharp.text.Font
        Dim t As pdf.PdfPTable = Nothing
        Dim CumTotalFact As Single = 0
        Dim CumTotaldu As Single = 0
        Dim CumResteDu As Single = 0
        Dim NumLot As String = ""
        Dim CompteurFSE As Integer = 0
        fB = iTextSharp.text.FontFactory.GetFont("Arial", 8.0F, iTextSharp.text.Font.NORMAL + iTextSharp.text.Font.BOLD, BaseColor.BLACK)
        f = iTextSharp.text.FontFactory.GetFont("Arial", 8.0F, iTextSharp.text.Font.NORMAL, BaseColor.BLACK)

        Dim writer As iTextSharp.text.pdf.PdfWriter = PdfWriter.GetInstance(doc, New System.IO.FileStream(FileOut, FileMode.Create))
        writer.PageEvent = New PdfPageEvents("ooOoo")
        doc.Open()
        Try
            Dim re As System.IO.StreamReader = New System.IO.StreamReader(FileData, System.Text.Encoding.GetEncoding(1252))


            Dim read As String
            Do
                read = re.ReadLine
                If read IsNot Nothing Then
                    decoupe = read.Split(";"c)
                    Select Case decoupe(0).ToUpper
                        Case "ENTETE"
                            doc.Add(New Paragraph(decoupe(1)))
                        Case "TITRE"
                            Dim para = New Paragraph(decoupe(1))
                            ' 1 is Element.ALIGN_CENTER.
                            para.Alignment = 1
                            doc.Add(para)
                        Case "LOT"
                            doc.Add(New Paragraph(decoupe(1)))
                            ' NumLot keeps this lot value until the next LOT line and is printed
                            ' in the FINLOT summary.
                            NumLot = decoupe(2)
                            doc.Add(New Paragraph(" "))

                        Case "TABLE"
                            ' The totals are reset for each TABLE, so each summary row sums only
                            ' the FSE lines of its own table.
                            CumTotalFact = 0
                            CumTotaldu = 0
                            CumResteDu = 0
                            CompteurFSE = 0
                            t = New pdf.PdfPTable(11)
                            t.WidthPercentage = 100.0
                            t.HorizontalAlignment = 0
                            t.SpacingAfter = 10
                            Dim larg As Single()
                            ' ReDim with an upper bound of 10 gives 11 slots (0 to 10), one per
                            ' column. The widths are relative and add up to 100, so each acts as a
                            ' percentage of the table width. The fourth column gets 32%.
                            ReDim larg(10)
                            Dim ArrayCounter As Integer
                            ' Header fields beyond the eleventh get no width. If there are fewer
                            ' than 11, the remaining widths stay 0.
                            For ArrayCounter = 1 To decoupe.Length - 1
                                Select Case ArrayCounter
                                    Case 1
                                        larg(ArrayCounter - 1) = 7.0F 'mode
                                    Case 2
                                        larg(ArrayCounter - 1) = 7.0F 'date
                                    Case 3
                                        larg(ArrayCounter - 1) = 10.0F 'nom
                                    Case 4
                                        larg(ArrayCounter - 1) = 32.0F 'personnal 
                                    Case 5
                                        larg(ArrayCounter - 1) = 7.0F 'acte
                                    Case 6
                                        larg(ArrayCounter - 1) = 5.0F 'quan
                                    Case 7
                                        larg(ArrayCounter - 1) = 7.0F 'dents
                                    Case 8
                                        larg(ArrayCounter - 1) = 10.0F 'facture
                                    Case 9
                                        larg(ArrayCounter - 1) = 5.0F 'pupt
                                    Case 10
                                        larg(ArrayCounter - 1) = 5.0F 'du
                                    Case 11
                                        larg(ArrayCounter - 1) = 5.0F 'reste du
                                End Select
                            Next
                            t.SetWidths(larg)
                            For ArrayCounter = 1 To decoupe.Length - 1
                                Dim ce As pdf.PdfPCell = New pdf.PdfPCell(New Phrase(decoupe(ArrayCounter), fB))
                                Select Case ArrayCounter
                                    Case 6
                                        ce.HorizontalAlignment = Element.ALIGN_CENTER
                                End Select
                                t.AddCell(ce)
                            Next

                        Case "FSE"
                            CompteurFSE += 1
                            For ArrayCounter As Integer = 1 To decoupe.Length - 1
                                Dim ce As pdf.PdfPCell = New pdf.PdfPCell(New Phrase(decoupe(ArrayCounter), f))
                                Select Case ArrayCounter
                                    Case 6
                                        ce.HorizontalAlignment = Element.ALIGN_CENTER
                                End Select
                                ' PdfPTable starts a new row after every 11 cells, so an FSE line
                                ' with more or fewer than 11 fields after the tag shifts every
                                ' later cell into the wrong column.
                                t.AddCell(ce)
                            Next
                            ' CSng parses with the current culture. Under a French culture "12,50"
                            ' gives 12.5. A line with fewer than 12 fields fails at these indexes,
                            ' and the outer Catch ends the whole report.
                            CumTotalFact += CSng(decoupe(9))
                            CumTotaldu += CSng(decoupe(10))
                            CumResteDu += CSng(decoupe(11))

                        ' The summary row is 3 + 4 + 1 + 1 + 1 + 1 = 11 cells, so it fills exactly
                        ' one row and the three totals land under columns 9, 10 and 11.
                        Case "FINLOT" ' Pour la fin d'un lot
                            If t IsNot Nothing Then
                                Dim c As pdf.PdfPCell
                                c = New pdf.PdfPCell(New Phrase("", f))
                                c.Colspan = 3
                                t.AddCell(c)
                                c = New pdf.PdfPCell(New Phrase("Nombre de FSE : " + NumLot, fB))
                                c.Colspan = 4
                                t.AddCell(c)
                                c = New pdf.PdfPCell(New Phrase("Cumuls (Euros)", fB))
                                t.AddCell(c)
                                ' "0.00" always gives two decimals, so 1234.5 prints as "1234.50",
                                ' with the culture's decimal separator.
                                c = New pdf.PdfPCell(New Phrase(CumTotalFact.ToString("0.00"), fB))
                                t.AddCell(c)
                                c = New pdf.PdfPCell(New Phrase(CumTotaldu.ToString("0.00"), fB))
                                t.AddCell(c)
                                c = New pdf.PdfPCell(New Phrase(CumResteDu.ToString("0.00"), fB))
                                t.AddCell(c)
                                ' The table only reaches the document here, so a TABLE with no
                                ' following FINLOT is never printed. A FINLOT that comes before
                                ' any TABLE is skipped by the Nothing check.
                                doc.Add(t)
                            End If

                    End Select

                End If
            Loop Until read Is Nothing
            re.Close()


            doc.Close()
        Catch ex As Exception
            MsgBox("Une erreur est survenue au cours de l'accès en lecture du fichier <" & FileData & "> !" _
                   & vbNewLine & vbNewLine & "Veuillez vérifier l'emplacement : ", MsgBoxStyle.Critical, "Erreur traitement fichier")
        End Try

    End Sub


    ''' <summary>
    ''' For Discover Fields in form pdf
    ''' The FieldPositions collection provides an interface to query the widget annotations in a document, 
    ''' which is an orthogonal relationship to the fields in the AcroFields. A field that only exists as a 
    ''' merged FDF will have no corresponding widget positions in the PDF and could not be queried via 
    ''' the FieldPositions collection.
    ''' </summary>
    ''' <param name="PdfIn"></param>
    ''' <param name="PdfResult"></param>
    ''' <param name="FichierTexte"></param>
    ''' <remarks></remarks>
    Public Sub PdfFormDiscoverFields(ByVal PdfIn As String, ByVal PdfResult As String, ByVal FichierTexte As String)
        ' Each text line is "name;value", and only the first two fields are used. A line with no
        ' semicolon fails at index 1 and stops the reading. Fields set before that point are still
        ' flattened and written.
        Dim LigneDecoupe As String()

        ' The reader and stamper are created outside the Try, so a missing PdfIn reaches the
        ' caller as an exception.
        Dim PdfReaderForm As PdfReader = New PdfReader(PdfIn)

        '(3)
        Dim PdfStamperForm As PdfStamper = New PdfStamper(PdfReaderForm, New FileStream(PdfResult, FileMode.Create))

        '(4)
        Dim CurrentAcroFields As AcroFields = PdfStamperForm.AcroFields
        Dim LigneCourante As String
        Try
            Dim FichTexteLecture As StreamReader = New StreamReader(FichierTexte, System.Text.Encoding.UTF8)
            Do
                LigneCourante = FichTexteLecture.ReadLine()
                ' In VB, comparing with Nothing through <> treats Nothing as "", so empty lines
                ' are skipped here as well as the end of file.
                If (LigneCourante <> Nothing) Then
                    LigneDecoupe = LigneCourante.Split(";")
                    ' SetField returns False for a name that is not in the form, so unknown names
                    ' are dropped without notice.
                    CurrentAcroFields.SetField(LigneDecoupe(0), LigneDecoupe(1))

                End If
            Loop Until LigneCourante Is Nothing

            FichTexteLecture.Close()
        Catch ex As Exception
            MsgBox("Une erreur est survenue au cours de l'accès en lecture du fichier <" & FichierTexte & "> !" _
                   & vbNewLine & vbNewLine & "Veuillez vérifier l'emplacement : ", MsgBoxStyle.Critical, "Erreur traitement fichier")
        End Try


        '(5)
        PdfStamperForm.FormFlattening = True

        '(6)
        PdfStamperForm.Close()

    End Sub
    Public Sub FillFormFromTXT(ByVal PdfIn As String, ByVal PdfOut As String, ByVal FichierTexte As String)
        Dim LigneDecoupe As String()
        Dim PdfReaderForm As iTextSharp.text.pdf.PdfReader = New pdf.PdfReader(PdfIn)
        Dim PdfStamperForm As iTextSharp.text.pdf.PdfStamper = New pdf.PdfStamper(PdfReaderForm, New FileStream(PdfOut, FileMode.Create))
        Dim CurrentAcroFields As iTextSharp.text.pdf.AcroFields = PdfStamperForm.AcroFields
        Dim LigneCourante As String
        Try
            Dim FichTexteLecture As StreamReader = New StreamReader(FichierTexte, System.Text.Encoding.UTF8)
            Do
                LigneCourante = FichTexteLecture.ReadLine()
                ' IsNot Nothing lets an empty line through. Its Split gives one element, so index
                ' 1 fails and stops the reading.
                If LigneCourante IsNot Nothing Then
                    LigneDecoupe = LigneCourante.Split(";"c)

                    CurrentAcroFields.SetField(LigneDecoupe(0), LigneDecoupe(1))

                End If
            Loop Until LigneCourante Is Nothing

            FichTexteLecture.Close()
        Catch ex As Exception
            MsgBox("Une erreur est survenue au cours de l'accès en lecture du fichier <" & FichierTexte & "> !" _
                   & vbNewLine & vbNewLine & "Veuillez vérifier l'emplacement : ", MsgBoxStyle.Critical, "Erreur traitement fichier")
        End Try

        ' Flattening turns the fields into fixed page content, so the output is no longer an
        ' editable form. It has to be set before Close.
        PdfStamperForm.FormFlattening = True
        PdfStamperForm.Close()
    End Sub
End Class
