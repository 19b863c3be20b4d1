Imports System.Windows.Forms
Imports VelraRo

''' <summary>The appointment services through their stand-ins (stubs/rdv, both in HTTPS).</summary>
Public Class RendezVousTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets its own Poste
    ''' and releases it through Dispose.
    ''' </summary>
    ReadOnly poste As New Poste

    Public Sub New()
        Poste.Demarrer("rdv")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        poste.Dispose()
    End Sub

    <Fact>
    Sub MGRDV_JetonPuisRendezVousCreesDepuisLaDate()
        Assert.Equal("OK", Globales.MgRDV_SynchroJob("2020-11-25", "https://mgrendezvous.fr/shaman/api/", "<LOGIN>", "<PASSWORD>", ""))
        ' Exactly two messages are expected, one per appointment synchronised from the given date.
        Assert.Equal(2, poste.Messages.Count)
        Assert.Contains(poste.Messages, Function(m) m.Contains("Consultation MARTIN le "))
        Assert.Contains(poste.Messages, Function(m) m.Contains("Visite PETIT le "))

        ' The same call with a wrong password must raise a WebException rather than return a
        ' status.
        Assert.Throws(Of Net.WebException)(Function() Globales.MgRDV_SynchroJob("2020-11-25", "https://mgrendezvous.fr/shaman/api/", "<LOGIN>", "faux", ""))
    End Sub

    <Fact>
    Sub Form1_ListeLesRendezVousEtLitLesRendezVousDuPartenaire()
        Dim banc As New Form1
        banc.Show()

        ' The two clicks run in this order before the list is read.
        banc.Button24.PerformClick()
        banc.Button25.PerformClick()

        ' The list must hold exactly these semicolon-separated lines, in this order.
        Assert.Equal({"102;7;01/12/2020;14h30;14h50;MARTIN;Claire;1992-02-12;F;", "103;8;10/12/2020;10h00;10h30;PETIT;Louis;1960-01-13;M;"}, banc.LRDV.Items.Cast(Of String)().ToArray())
        banc.Close()
    End Sub
End Class
