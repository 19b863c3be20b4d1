Imports System.Windows.Forms
Imports VelraRo

''' <summary>The CPS login and the Vitale reading, through the SESAM-Vitale stand-in and the test cards.</summary>
Public Class CartesTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own folder under the temp path, named with a fresh GUID, so the
    ''' copied card files are never shared between tests; Dispose deletes the folder and its
    ''' contents.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "cartes-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' PreparerCartes copies cps.txt and vitale.txt into the folder, points CARTES_TEST at it
        ' and sets CODE_PORTEUR_CPS to "1234", so the card reading uses these copies with that
        ' holder code.
        Poste.PreparerCartes(dossier)
        ' The INI file the program reads and writes is kept inside the test's folder, so Dispose
        ' removes it too.
        Globales.AppIni = Path.Combine(dossier, "Cerfacil.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    <Fact>
    Sub InitSesam_LitLePorteurEtSesSituations()
        ' The code "1234" matches the CODE_PORTEUR_CPS that PreparerCartes set; a success comes
        ' back as CShort(True), which is -1.
        Dim retour As Short = SVJob.InitSesam("1234", New Label, 0)

        Assert.Equal(CShort(True), retour)
        Assert.Equal(CShort(True), SVJob.CPSACTIVE.CPSOk)
        Assert.Equal("0;8;10001234567;8;22;LEGRAND;Sophie;", Globales.CPSBLOC1)
        ' BLOC2s is indexed first by situation, from 1, then by field number; this card holds two
        ' situations.
        Assert.Equal(2, SVJob.NbBloc2)
        Assert.Equal("CABINET DR LEGRAND", SVJob.BLOC2s(1, 8))
        Assert.Equal("75234567", SVJob.BLOC2s(2, 9))
    End Sub

    <Fact>
    Sub Connexion_UnCodeFauxGardeLEcranSansOuvrirLaSession()
        Using poste As New Poste
            ' The code typed on the reader's keypad after the first refusal is wrong too.
            Environment.SetEnvironmentVariable("CODE_PORTEUR_CPS", "0000")
            Dim situations As Boolean
            Dim connecte As Boolean = True
            ' Quand registers actions that Poste's timer runs once a screen of that type is
            ' visible; this one only records whether the situations screen ever appeared.
            poste.Quand(Of SVCPS)(Sub(ecran) situations = True)
            poste.Quand(Of frmLogin)(Sub(ecran)
                                         ecran.txtUserName.Text = "9999"
                                         ecran.cmdOK.PerformClick()
                                         ' OK is read inside the action because Poste closes the
                                         ' screen as soon as the action ends.
                                         connecte = ecran.OK
                                     End Sub)

            Using connexion As New frmLogin
                ' ShowDialog runs the message loop in which Poste's timer answers each message box
                ' and runs the registered action; it returns once that action has closed the login
                ' screen.
                connexion.ShowDialog()
            End Using

            Assert.False(connecte)
            Assert.False(situations)
            Assert.Equal(0S, SVJob.CPSACTIVE.CPSOk)
            ' Poste records each message box as "title : text", so this message shows that the
            ' refusals went on up to a third attempt.
            Assert.Contains(poste.Messages, Function(m) m.Contains("Tentative n° 3"))
        End Using
    End Sub

    <Fact>
    Sub SVPeriodeVitale_ListeLesBeneficiairesDeLaCarte()
        ' The two dates are equal, so the period asked for is a single day; 0 is the success
        ' return here.
        Dim retour = SVJob.SVPeriodeVitale("Log_SV", "CPS", "", "15/12/2026", "15/12/2026", 0)

        Assert.Equal(0, retour)
        Assert.Equal(2, SVJob.NbBenef)
        ' BLOC41s is indexed like BLOC2s: first by beneficiary from 1, then by field.
        Assert.Equal("Jean", SVJob.BLOC41s(1, 3))
        Assert.Equal("Léa", SVJob.BLOC41s(2, 3))
        Assert.Equal("20150620", SVJob.BLOC41s(2, 5))
        Assert.StartsWith("0;1234567890;20301231;;;;1;1850575123456;73;01;751;0001;10;", SVJob.BLOC101)
        Assert.Equal("1", SVJob.BLOC41s(1, 10))
        Assert.Equal("20260101", SVJob.BLOC41s(1, 11))
    End Sub
End Class
