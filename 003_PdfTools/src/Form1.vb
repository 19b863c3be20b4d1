' A test form whose filled-in button handlers each run one PDF job against fixed file paths.
' Button1 builds a PDF directly with iTextSharp, while most other handlers create a fresh PdfMerge
' per click and pass it paths. Nothing is kept between clicks except what is written into RT1,
' ImageList1 and PictureBox1.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Public Class Form1

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim jpg As iTextSharp.text.Image = iTextSharp.text.Image.GetInstance("C:\CALNEVAN\14GALRILIO\PDF\Image 006.jpg")

        Dim document As Document = New Document()
        ' Binding the writer to the document sends everything added after Open to this file, and
        ' FileMode.Create overwrites an existing test.pdf.
        Dim writer As PdfWriter = PdfWriter.GetInstance(document, New FileStream("C:\CALNEVAN\14GALRILIO\PDF\test.pdf", FileMode.Create))
        ' Open must come before any Add or NewPage call on the document.
        document.Open()

        ' ScaleToFit keeps the aspect ratio within a 500 by 250 point box. For example, a 1000 by
        ' 800 image is scaled by min(0.5, 0.3125) to 312.5 by 250.
        jpg.ScaleToFit(500, 250)
        document.NewPage()

        document.Add(New Paragraph("Hello World 5"))
        document.NewPage()

        document.Add(New Paragraph("Hello World 6"))

        ' The image follows the second paragraph on the same page, since no NewPage call comes
        ' between them.
        document.Add(jpg)

        ' Close completes the PDF structure and closes the file stream; without it test.pdf is
        ' left incomplete and held open.
        document.Close()
        MsgBox("done")

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Only the top level of the folder is searched, and the returned order is not guaranteed,
        ' so the merge order can differ between runs.
        Dim filePaths() As String = System.IO.Directory.GetFiles("c:\test", "*.pdf")

        Dim filePath As String
        Dim myMerge As New PdfMerge
        ' Every PDF is read whole into memory before merging, and the merged result is held in
        ' memory as well.
        Dim fichiers As New List(Of Byte())
        For Each filePath In filePaths

           fichiers.Add(System.IO.File.ReadAllBytes(filePath))
        Next

        ' WriteAllBytes replaces any existing result file.
        System.IO.File.WriteAllBytes("c:\result.pdf", myMerge.MergeFiles(fichiers))

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim myRtf As New SubSystems.RP.Rpn

        ' The key is set through the shared method on the type before the conversion call on the
        ' instance.
        SubSystems.RP.Rpn.RpsSetLicenseKey("xxxxx-yyyyy-zzzzz")
        myRtf.RpsConvertFile("c:\test\test.doc", "c:\test\test.pdf")

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim monPdf As New PdfMerge
        monPdf.dothepdf("c:\test\nouveau.pdf")
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim pdfsign As New CCapi.Class1
        pdfsign.SignerPDF("c:\test.pdf", "c:\test_sign.pdf")
        ' This message appears only if SignerPDF returns without throwing.
        MsgBox("Signature réalisée !", MsgBoxStyle.Information, "Information")
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        Dim pdfverif As New CCapi.Class1
        pdfverif.VerifySignatureFichier("c:\test\test_sign.txt")
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        Dim monPdf As New PdfMerge
        Dim retour As String
        retour = monPdf.ParsePdfText("c:\ocr.pdf", 0, 0)
        ' The extracted text replaces whatever RT1 held before.
        RT1.Text = retour
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        Dim monPdf As New PdfMerge
        Dim ret As List(Of System.Drawing.Image)
        Dim n As Integer

        ret = monPdf.ExtractImages("c:\img1.pdf")

        With ImageList1
            ' Clearing first keeps images from an earlier click out of the list. Each image is
            ' keyed by its index as a string, such as "0" and "1".
            .Images.Clear()

            For n = 0 To ret.Count - 1
                .Images.Add(n.ToString(), ret(n))
            Next n
        End With

        ' When no images were extracted, PictureBox1 keeps its previous picture.
        If ImageList1.Images.Count > 0 Then
            ' Only the first image is shown, and it is the copy ImageList1 holds at its own
            ' ImageSize rather than the extracted original.
            PictureBox1.Image = ImageList1.Images(0)
        End If
        PictureBox1.Refresh()

    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim monPdf As New PdfMerge
        Dim monretour As String
        monretour = monPdf.PDFAddPageImage("C:\CALNEVAN\14GALRILIO\PDF\bad.pdf", "C:\CALNEVAN\14GALRILIO\PDF\Image 006.jpg", "C:\CALNEVAN\14GALRILIO\PDF\test.pdf")
        MsgBox("done")
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click

        Dim monPdf As New PdfMerge
        monPdf.B2EnRichi("c:\calnevan\_000\lot.txt", "c:\calnevan\_000\lot.pdf")
        MsgBox("Done !")
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim monPdf As New PdfMerge
        monPdf.PdfFormDiscoverFields("E:\_JalneVel\Shaman\PDFOLB\EHPAD2.PDF", "", "E:\_JalneVel\Shaman\PDFOLB\EHPAD.DAT")
        MsgBox("Done !")
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim monPdf As New PdfMerge
        monPdf.FillFormFromTXT("E:\_JalneVel\Shaman\EHPAD.PDF", "E:\_JalneVel\Shaman\EHPADOK.PDF", "E:\_JalneVel\Shaman\EHPAD.TXT")
        MsgBox("Done !")
    End Sub
End Class
