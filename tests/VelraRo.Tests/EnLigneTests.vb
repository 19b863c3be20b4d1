Imports System.Windows.Forms
Imports VelraRo

''' <summary>The screens' online jobs against the stand-ins, with the test cards.</summary>
<Collection("Teleservices")>
Public Class EnLigneTests
    Implements IDisposable

    ReadOnly poste As New Poste
    ReadOnly dossier As String = poste.Dossier

    Public Sub Dispose() Implements IDisposable.Dispose
        poste.Dispose()
    End Sub

    <Fact>
    Sub LireMT_AfficheEtEcritLeMedecinDeclare()
        Dim ecran As New FormLireMT With {.FichierRetour = Path.Combine(dossier, "retourliremt.txt")}

        Assert.Equal("OK", ecran.LireMTEx("010001234567", True))

        Assert.Equal("LEGRAND", ecran.Controls.Find("LNomMedecin", True)(0).Text)
        Assert.Contains("NOM;LEGRAND;", File.ReadAllText(ecran.FichierRetour))
        Assert.Contains("CP;75011;", File.ReadAllText(ecran.FichierRetour))
    End Sub

    <Fact>
    Sub ADR_LaDemandeDeDroitsEcritLeFichierDEchangeEtLaPage()
        SVJob.DateReference = "15/12/2026"
        Dim ecran As New ADR_VIEW With {.FichierEntree = "", .FichierRetour = Path.Combine(dossier, "retouradr.txt")}
        ecran.Show()

        Assert.Equal("OK", ecran.ADR_DemandeFlux("010001234567"))

        Assert.Contains("DATEDELAREPONSE;", File.ReadAllText(ecran.FichierRetour))
        Assert.Contains("DUPONT", File.ReadAllText(ecran.FichierRetour))
        Assert.Contains("Droits ouverts", File.ReadAllText(Path.Combine(SVJob.AppPath, "adr.html")))
        ecran.Close()
    End Sub

    <Fact>
    Sub ALD_LaListeDuServiceEstRendueSansAffichage()
        Dim fichier = Path.Combine(dossier, "ald.xml")

        Assert.Equal("OK;", New TLSWrapper().DemanderALD(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0, fichier, 0))
        Assert.Contains("<CodeRetour>00</CodeRetour>", File.ReadAllText(fichier))
    End Sub

    <Fact>
    Sub INSi_ParTraitsParCarteEtVerification()
        Dim job As New TLSWrapper
        Dim fichier = Path.Combine(dossier, "ins.xml")

        Assert.Equal("OK;2920269456789;45;1.2.250.1.213.1.4.8;", job.DemanderINS(False, True, Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", fichier, "MARTIN;Claire;1992-02-12;F;69123", "", "guid"))
        Assert.Equal("OK;1850575123456;12;1.2.250.1.213.1.4.8;", job.DemanderINS(False, False, Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", fichier, "", "", "guid"))
        Assert.Equal("1850575123456;12;1.2.250.1.213.1.4.8;DUPONT;Jean;M;1985-05-15;75056;", job.VoirINS(fichier, False, True))
        Assert.Equal("OK;00;Identité vérifiée;", job.VerifierINS(Poste.CPS1, Poste.CPS2, fichier, "1850575123456;12;1.2.250.1.213.1.4.8;DUPONT;Jean;M;1985-05-15;75056;", ""))
        Assert.Equal("OK;02;Traits d'identité non concordants;", job.VerifierINS(Poste.CPS1, Poste.CPS2, fichier, "1850575123456;12;1.2.250.1.213.1.4.8;DUPONT;Paul;M;1985-05-15;75056;", ""))
    End Sub

    <Fact>
    Sub MICA_EcritSaTrace()
        Dim trace = Path.Combine(dossier, "mica.txt")

        Assert.Equal("OK", New TLSWrapper().CheckMICA(trace))
        Assert.Contains("0012345678;Present;", File.ReadAllText(trace))
    End Sub

    <Fact>
    Sub MT_LaDeclarationEnvoyeeDonneLAccuseEtLeCerfaSeRemplit()
        Dim ecran As New FormMT
        File.Delete(Path.Combine(SVJob.AppPath, "MT_AR.PDF"))

        Assert.Equal("OK", ecran.Demande_MTV3Ex("0751234567"))
        Assert.True(File.Exists(Path.Combine(SVJob.AppPath, "MT_AR.PDF")))

        Dim valeurs = Path.Combine(dossier, "mt.txt")
        File.WriteAllText(valeurs, "nom;DUPONT" & vbLf & "prénom;Jean" & vbLf)
        ecran.PDF_Remplir(Path.Combine(SVJob.AppPath, "Data", "MT.PDF"), Path.Combine(dossier, "mt.pdf"), valeurs)
        Assert.True(New FileInfo(Path.Combine(dossier, "mt.pdf")).Length > 0)
    End Sub
End Class
