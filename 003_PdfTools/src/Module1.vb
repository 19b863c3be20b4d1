' Command-line entry point that expects exactly three arguments: a command, then a text file and a
' PDF file named relative to the current directory. Only B2ENRICHI is handled, by passing both
' paths to a new PdfMerge, and any other command ends silently.
Imports System.io

Module Module1
    Dim PdfShaman As PdfMerge

    Sub Main()

        Dim commande As String
        Dim fichierTxt As String
        Dim fichierPdf As String

        'Vérifier le nombre d'arguments 
        If My.Application.CommandLineArgs.Count <> 3 Then

            MsgBox("Nombre d'arguments incorrects !", MsgBoxStyle.Exclamation, "PdfTools")
            End

        End If

        commande = My.Application.CommandLineArgs(0)

        fichierTxt = Environment.CurrentDirectory & "\" & My.Application.CommandLineArgs(1)
        fichierPdf = Environment.CurrentDirectory & "\" & My.Application.CommandLineArgs(2)

        ' ToUpper makes the command match regardless of case, so "b2enrichi" also works.
        Select Case commande.ToUpper

            Case "B2ENRICHI"

                Try
                    PdfShaman = New PdfMerge()
                    PdfShaman.B2EnRichi(fichierTxt, fichierPdf)
                Catch ex As Exception

                    ' Failures are shown in a message box rather than rethrown, and the program
                    ' still ends afterwards.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "Erreur PdfTools")

                End Try

        End Select

        End
    End Sub

End Module
