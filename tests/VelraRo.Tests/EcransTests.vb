Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports VelraRo

Public Class TLSWrapperTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own GUID-named folder for the answer files; Dispose deletes it
    ''' recursively.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "velraro-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dossier)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    ''' <summary>
    ''' When found, the answer has code "00", an active INS with its OID, and the identity traits;
    ''' otherwise only code "01" with its label and no individual.
    ''' </summary>
    Function Resultat(trouve As Boolean) As WelnoVik.ServiceINSI.Resultat
        Dim r As New WelnoVik.ServiceINSI.Resultat
        If trouve Then
            r.CR = New WelnoVik.ServiceINSI.CompteRendu With {.CodeCR = "00", .LibelleCR = "OK"}
            r.INDIVIDU = New WelnoVik.ServiceINSI.Individu With {
                .INSACTIF = New WelnoVik.ServiceINSI.INSActif With {.IdIndividu = New WelnoVik.ServiceINSI.Matricule With {.NumIdentifiant = "2920269456789", .Cle = "44"}, .OID = "1.2.250.1.213.1.4.8"},
                .TIQ = New WelnoVik.ServiceINSI.TraitsDIdentite With {.NomNaissance = "MARTIN", .Prenom = "Claire", .Sexe = "F", .DateNaissance = "1992-02-12", .LieuNaissance = "69123"}}
        Else
            r.CR = New WelnoVik.ServiceINSI.CompteRendu With {.CodeCR = "01", .LibelleCR = "Aucune identité trouvée"}
        End If
        Return r
    End Function

    <Fact>
    Sub VoirINS_RendLIdentiteTrouveeOuLeCompteRendu()
        Dim fichier = Path.Combine(dossier, "reponseins.xml")
        Using flux = File.Create(fichier)
            ' The Resultat is serialized on its own, as a saved answer file holds it, for VoirINS
            ' to read.
            Call New XmlSerializer(GetType(WelnoVik.ServiceINSI.Resultat)).Serialize(flux, Resultat(True))
        End Using

        ' A found identity comes back as INS number, key, OID, birth name, first name, sex, birth
        ' date and birth place, each followed by ";".
        Assert.Equal("2920269456789;44;1.2.250.1.213.1.4.8;MARTIN;Claire;F;1992-02-12;69123;", New TLSWrapper().VoirINS(fichier, False, True))

        ' A CNDA test file holds the whole SOAP answer; the Resultat is found inside it.
        Dim corps As New Text.StringBuilder
        ' The XML declaration is left out because the serialized Resultat goes inside the SOAP
        ' Body, where a declaration would make the document invalid.
        Using ecrivain = Xml.XmlWriter.Create(corps, New Xml.XmlWriterSettings With {.OmitXmlDeclaration = True})
            Call New XmlSerializer(GetType(WelnoVik.ServiceINSI.Resultat)).Serialize(ecrivain, Resultat(False))
        End Using
        File.WriteAllText(fichier, "<s:Envelope xmlns:s='http://www.w3.org/2003/05/soap-envelope'><s:Body>" & corps.ToString() & "</s:Body></s:Envelope>")

        ' With True as the second argument, VoirINS reads the file as a SOAP envelope; with no
        ' individual, only the report code and label come back.
        Assert.Equal("01;Aucune identité trouvée;", New TLSWrapper().VoirINS(fichier, True, True))

        File.WriteAllText(fichier, "<Erreur/>")
        ' A document that holds no Resultat gives a line starting "NOK;" rather than an exception.
        Assert.StartsWith("NOK;", New TLSWrapper().VoirINS(fichier, False, True))
    End Sub
End Class
