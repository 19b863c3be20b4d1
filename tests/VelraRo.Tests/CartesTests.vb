Imports System.Windows.Forms
Imports VelraRo

''' <summary>The CPS login and the Vitale reading, through the SESAM-Vitale stand-in and the test cards.</summary>
Public Class CartesTests
    Implements IDisposable

    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "cartes-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Poste.PreparerCartes(dossier)
        Globales.AppIni = Path.Combine(dossier, "Cerfacil.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    <Fact>
    Sub InitSesam_LitLePorteurEtSesSituations()
        Dim retour As Short = SVJob.InitSesam("1234", New Label, 0)

        Assert.Equal("0;8;10001234567;8;22;LEGRAND;Sophie;", Globales.CPSBLOC1)
        Assert.Equal(2, SVJob.NbBloc2)
        Assert.Equal("CABINET DR LEGRAND", SVJob.BLOC2s(1, 8))
        Assert.Equal("75234567", SVJob.BLOC2s(2, 9))
    End Sub

    <Fact>
    Sub SVPeriodeVitale_ListeLesBeneficiairesDeLaCarte()
        Dim retour = SVJob.SVPeriodeVitale("Log_SV", "CPS", "", "15/12/2026", "15/12/2026", 0)

        Assert.Equal(0, retour)
        Assert.Equal(2, SVJob.NbBenef)
        Assert.Equal("Jean", SVJob.BLOC41s(1, 3))
        Assert.Equal("Léa", SVJob.BLOC41s(2, 3))
        Assert.Equal("20150620", SVJob.BLOC41s(2, 5))
        Assert.StartsWith("0;1234567890;20301231;;;;1;1850575123456;73;01;751;0001;10;", SVJob.BLOC101)
        Assert.Equal("1", SVJob.BLOC41s(1, 10))
        Assert.Equal("20260101", SVJob.BLOC41s(1, 11))
    End Sub
End Class
