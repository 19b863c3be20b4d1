Imports System.Diagnostics
Imports System.Drawing
Imports System.Globalization
Imports System.Text
Imports System.Threading
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports PdfTools

''' <summary>
''' Each test gets a fresh instance under xUnit, so each one has its own temporary folder and
''' removes it in Dispose.
''' </summary>
Public Class PdfMergeTests
    Implements IDisposable

    ''' <summary>
    ''' The GUID in "N" format is 32 hex digits without hyphens, which makes each instance's folder
    ''' name unique.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "pdftools-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dossier)
        ' Fixes the test thread's culture to fr-FR, so culture-dependent formatting in the
        ' in-process calls does not vary with the machine.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes every file a test wrote, together with the folder.
        Directory.Delete(dossier, True)
    End Sub

    Function Fichier(nom As String) As String
        Return Path.Combine(dossier, nom)
    End Function

    ' A PDF with one page per text given.
    Function Pdf(nom As String, ParamArray pages As String()) As String
        Dim doc As New Document()
        PdfWriter.GetInstance(doc, New FileStream(Fichier(nom), FileMode.Create))
        doc.Open()
        For Each texte In pages
            ' iTextSharp ignores NewPage on a page that is still empty, so the first text lands on
            ' page 1 and each text gets exactly one page.
            doc.NewPage()
            doc.Add(New Paragraph(texte))
        Next
        ' Closing the document also closes the writer and its FileStream, so the file is complete
        ' before its path is returned.
        doc.Close()
        Return Fichier(nom)
    End Function

    Function Jpeg(nom As String) As String
        ' The red 40 by 20 image gives a known size that ExtractImages_TrouveLeJpegDuPdf checks
        ' against.
        Using bmp As New Bitmap(40, 20)
            Using g = Graphics.FromImage(bmp)
                g.Clear(Color.Red)
            End Using
            bmp.Save(Fichier(nom), Imaging.ImageFormat.Jpeg)
        End Using
        Return Fichier(nom)
    End Function

    <Fact>
    Sub PdfTools_B2ENRICHI_EcritLaTableEtLesCumulsDuLot()
        ' The data file is written in code page 1252, so accented text such as Prénom takes one
        ' byte per character.
        File.WriteAllText(Fichier("lot.txt"),
            "ENTETE;Cabinet Legrand" & vbCrLf &
            "TITRE;Bordereau" & vbCrLf &
            "LOT;Lot 12;2" & vbCrLf &
            "TABLE;Mode;Date;Nom;Prénom;Acte;Qté;Dents;Facturé;PU;Du;Reste" & vbCrLf &
            "FSE;SV;01/12/2026;DUPONT;Jean;C;1;;25,00;25,00;17,50;7,50" & vbCrLf &
            "FSE;SV;02/12/2026;MARTIN;Claire;G;1;;26,50;26,50;18,55;7,95" & vbCrLf &
            "FINLOT" & vbCrLf, Encoding.GetEncoding(1252))

        ' As a user runs it, from the folder of the data file.
        Dim commande As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PdfTools.exe") & """ B2ENRICHI lot.txt lot.pdf") With {.UseShellExecute = False, .WorkingDirectory = dossier}
        ' PdfTools.exe runs under mono with the relative names lot.txt and lot.pdf resolved
        ' against the temporary folder; WaitForExit ensures lot.pdf is written before it is read.
        Process.Start(commande).WaitForExit()

        Dim texte = New PdfMerge().ParsePdfText(Fichier("lot.pdf"))
        Assert.Contains("Prénom", texte)
        Assert.Contains("MARTIN", texte)
        Assert.Contains("Nombre de FSE : 2", texte)
        ' The batch totals are sums of the two FSE rows: billed 25,00 + 26,50 = 51,50, due 17,50 +
        ' 18,55 = 36,05, remaining 7,50 + 7,95 = 15,45.
        Assert.Contains("51,50", texte)
        Assert.Contains("36,05", texte)
        Assert.Contains("15,45", texte)
        Dim reader As New PdfReader(Fichier("lot.pdf"))
        ' A first page wider than it is high shows the table was laid out in landscape.
        Assert.True(reader.GetPageSizeWithRotation(1).Width > reader.GetPageSizeWithRotation(1).Height)
    End Sub

    <Fact>
    Sub MergeFiles_MetBoutABoutLesPagesAvecEnteteEtNumeros()
        ' a.pdf has two pages and b.pdf has one, so the merge should give three pages in that
        ' order.
        Dim fichiers As New List(Of Byte()) From {
            File.ReadAllBytes(Pdf("a.pdf", "Un", "Deux")),
            File.ReadAllBytes(Pdf("b.pdf", "Trois"))}

        File.WriteAllBytes(Fichier("fusion.pdf"), New PdfMerge().MergeFiles(fichiers))

        ' A PDF file ends with the %%EOF marker, so this checks the merged bytes form a complete
        ' file.
        Assert.EndsWith("%%EOF", Encoding.ASCII.GetString(File.ReadAllBytes(Fichier("fusion.pdf"))).TrimEnd())

        Assert.Equal(3, New PdfReader(Fichier("fusion.pdf")).NumberOfPages)
        ' Reading only page 3 checks that the merge stamps its "--*--" header and a page number
        ' counted across the whole output.
        Dim page3 = New PdfMerge().ParsePdfText(Fichier("fusion.pdf"), 3, 3)
        Assert.Contains("--*--", page3)
        Assert.Contains("Page 3", page3)
    End Sub

    <Fact>
    Sub PDFAddPageImage_AjouteUnePageAvecLImage()
        ' The two-page source plus the appended image page should give three pages.
        Dim sortie = New PdfMerge().PDFAddPageImage(Pdf("source.pdf", "Un", "Deux"), Jpeg("image.jpg"), Fichier("sortie.pdf"))

        Dim reader As New PdfReader(sortie)
        Assert.Equal(3, reader.NumberOfPages)
        ' Page 3's XObject resources should hold exactly one entry, the embedded image.
        Dim ressources = reader.GetPageN(3).GetAsDict(PdfName.Resources).GetAsDict(PdfName.Xobject)
        Assert.Equal(1, ressources.Size)
    End Sub

    <Fact>
    Sub FillFormFromTXT_RemplitPuisAplatitLeFormulaire()
        Dim doc As New Document()
        Dim writer = PdfWriter.GetInstance(doc, New FileStream(Fichier("form.pdf"), FileMode.Create))
        doc.Open()
        Dim champ As New TextField(writer, New iTextSharp.text.Rectangle(100, 700, 300, 720), "NOM")
        writer.AddAnnotation(champ.GetTextField())
        doc.Close()
        ' Each line pairs a field name with its value, here the NOM field created above.
        File.WriteAllText(Fichier("valeurs.txt"), "NOM;DUPONT" & vbCrLf)

        Call New PdfMerge().FillFormFromTXT(Fichier("form.pdf"), Fichier("rempli.pdf"), Fichier("valeurs.txt"))

        Dim reader As New PdfReader(Fichier("rempli.pdf"))
        ' Flattening removes the form fields, so no AcroFields should remain.
        Assert.Empty(reader.AcroFields.Fields)
        ' Flattened: the value is drawn by a form XObject of the page.
        Dim xobjets = reader.GetPageN(1).GetAsDict(PdfName.Resources).GetAsDict(PdfName.Xobject)
        ' Joins the raw content of every form XObject on page 1 to look for the drawn value.
        Dim dessin = String.Join("", xobjets.Keys.Select(Function(k) Encoding.ASCII.GetString(
            PdfReader.GetStreamBytes(CType(PdfReader.GetPdfObject(xobjets.Get(k)), PRStream)))))
        Assert.Contains("DUPONT", dessin)
    End Sub

    <Fact>
    Sub ExtractImages_TrouveLeJpegDuPdf()
        Dim sortie = New PdfMerge().PDFAddPageImage(Pdf("source.pdf", "Un"), Jpeg("image.jpg"), Fichier("avecimage.pdf"))

        Dim images = New PdfMerge().ExtractImages(sortie)

        Assert.Single(images)
        ' The extracted image keeps the 40 by 20 size of the JPEG that was added.
        Assert.Equal(New Size(40, 20), images(0).Size)
    End Sub

    <Fact>
    Sub ParsePdfText_RendLeTexteDesPagesDemandees()
        Dim source = Pdf("texte.pdf", "Bonjour le monde", "Deuxième page")
        Dim merge As New PdfMerge()

        Assert.Contains("Bonjour le monde", merge.ParsePdfText(source))
        Assert.Contains("Deuxième page", merge.ParsePdfText(source))
        ' With 2 and 0, the result holds page 2's text and not page 1's.
        Dim seconde = merge.ParsePdfText(source, 2, 0)
        Assert.Contains("Deuxième page", seconde)
        Assert.DoesNotContain("Bonjour", seconde)
    End Sub
End Class
