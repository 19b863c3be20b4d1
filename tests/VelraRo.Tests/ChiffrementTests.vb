Imports System.Diagnostics
Imports VelraRo

''' <summary>Encryption for a recipient of the directory stand-in, and the claim report.</summary>
Public Class ChiffrementTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own GUID-named folder under the temp path; Dispose deletes it
    ''' recursively.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "chiffre-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The recipient whose certificate and private key the directory server created; the files for
    ''' it share this name as a prefix.
    ''' </summary>
    Const Destinataire = "cesi_pj.test@test.rss.fr"
    ''' <summary>Where the directory stand-in keeps its certificates and keys (ANNUAIRE_DIR, as stubs/ldap/start).</summary>
    ReadOnly Certificats As String = Path.Combine(If(Environment.GetEnvironmentVariable("ANNUAIRE_DIR"), "/tmp/annuaire-stub"), "certs")

    Public Sub New()
        Directory.CreateDirectory(dossier)
        ' Demarrer runs stubs/ldap/start through bash and waits for it to exit, so the directory
        ' and its certificate files exist before any test runs.
        Poste.Demarrer("ldap")
        Globales.AppIni = Path.Combine(dossier, "Cerfacil.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    ''' <summary>The content of a CMS file, decrypted by openssl with the recipient's key made by the directory stand-in.</summary>
    Function Dechiffrer(fichier As String) As String
        ' A path prefix, not a file: ".key", ".pem" and ".der" are appended to it to reach the
        ' recipient's key and certificates.
        Dim certs = Path.Combine(Certificats, Destinataire)
        ' openssl decrypts the DER-encoded CMS file with the recipient's private key and PEM
        ' certificate; the paths are quoted so that spaces in the temp path survive, and the plain
        ' text is read from standard output.
        Dim info As New ProcessStartInfo("openssl", "cms -decrypt -inform DER -in """ & fichier & """ -inkey """ & certs & ".key"" -recip """ & certs & ".pem""") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using openssl = Process.Start(info)
            ' Standard output is read to its end before WaitForExit: waiting first could block for
            ' ever if openssl filled the pipe buffer.
            Dim texte = openssl.StandardOutput.ReadToEnd()
            openssl.WaitForExit()
            Return texte
        End Using
    End Function

    <Fact>
    Sub ChiffrerFICFSE_SeDechiffreAvecLaCleDuDestinataire()
        Dim fse = Path.Combine(dossier, "5B5C04.FIC")
        File.WriteAllText(fse, "LOT FSE 0042")

        ' On success Chiffrer_FICFSE writes the input path plus ".p7m" and returns "OK;" followed
        ' by that path and ";".
        Assert.Equal("OK;" & fse & ".p7m;", New TLSWrapper().Chiffrer_FICFSE(fse, Destinataire))
        Assert.Equal("LOT FSE 0042", Dechiffrer(fse & ".p7m"))
        ' An address with no certificate in the directory gives a NOK line naming the address, not
        ' an exception.
        Assert.Equal("NOK;Certificat introuvable pour inconnu@test.rss.fr;", New TLSWrapper().Chiffrer_FICFSE(fse, "inconnu@test.rss.fr"))
    End Sub

    <Fact>
    Sub LDAPCertificat2File_EcritLeCertificatDuDestinataire()
        ' The return holds the written file's path in its second ";" field; that file must match
        ' the directory's DER certificate byte for byte.
        Dim retour = New TLSWrapper().LDAPCertificat2File(Destinataire)

        Assert.Equal(File.ReadAllBytes(Path.Combine(Certificats, Destinataire & ".der")), File.ReadAllBytes(retour.Split(";"c)(1)))
    End Sub

    <Fact>
    Sub GenererRapport_ChampsEtRejetsDansLeRapportChiffre()
        Dim xml = Path.Combine(dossier, "rapport.xml")
        ' Fields are separated by ";" and are "dotted path=value", each dot becoming a nested
        ' element. In ListeRejet, "|" ends a reject, "#" separates its fields and ":" a name from
        ' its value. Inside DetailPrestationRejet, "%" alternates names and values, so
        ' "NaturePrestation%C%DateSoins%040416" gives NaturePrestation C and DateSoins 040416. The
        ' trailing "|" still yields two rejects, not three.
        Dim ligne = "Facture.NoFacture=000000080;Assure.NIR.Num=1421962965165;BeneficiaireSoins.NIRIndividuel.Num=;ListeRejet=Rejet.PartConcernee:O#Rejet.CodeRejet:CODE AMO#Rejet.DetailPrestationRejet:NaturePrestation%C%DateSoins%040416|Rejet.PartConcernee:C#Rejet.CodeRejet:0490 001|;"

        ' The report is written to rapport.xml, encrypted for the recipient into rapport.xml.p7m,
        ' and the reject count goes into rapport.ini.
        Assert.Equal("OK;" & xml & ".p7m;", New TLSWrapper().Generer_Rapport("SYDEMEX;LOGICIEL;2.90;TESTCNDA1403;", Path.Combine(dossier, "rapport.ini"), xml, ligne, Destinataire, 0))

        Dim rapport = System.Xml.Linq.XDocument.Parse(Dechiffrer(xml & ".p7m")).Root
        Assert.Equal("000000080", rapport.Element("Facture").Element("NoFacture").Value)
        Assert.Equal("1421962965165", rapport.Element("Assure").Element("NIR").Element("Num").Value)
        ' A field with an empty value still yields its element, left empty rather than missing.
        Assert.True(rapport.Element("BeneficiaireSoins").Element("NIRIndividuel").Element("Num").IsEmpty)
        Assert.Equal(2, rapport.Element("ListeRejet").Elements("Rejet").Count())
        Assert.Equal("040416", rapport.Element("ListeRejet").Element("Rejet").Element("DetailPrestationRejet").Element("DateSoins").Value)
        Assert.Equal("2", Globales.Lire_Ini("RAPPORT", "REJETS", "", Path.Combine(dossier, "rapport.ini")))
    End Sub
End Class
