Imports VelraRo

''' <summary>
''' The software maker's licence service, through its stand-in that refuses every request. In an
''' assembly of its own: under Mono, a call through the ASMX client leaves WCF reading no client
''' endpoint in the test host's application domain.
''' </summary>
<Collection("Teleservices")>
Public Class LicenceTests
    Implements IDisposable

    ReadOnly poste As New Poste

    Public Sub Dispose() Implements IDisposable.Dispose
        poste.Dispose()
    End Sub

    <Fact>
    Sub Licence_RefuseeLEcranContinueSansGuid()
        Call New FormLireMT().CPSVitale_To_Ini()

        Assert.Contains(poste.Messages, Function(m) m.Contains("Licence refusée pour SHAMAN 751234567 LEGRAND Sophie"))
        Assert.Equal("0", SVJob.GuidInstallation)
    End Sub

    <Fact>
    Sub ServicesDeLEditeur_RendentLaReponseDuService()
        Dim job As New TLSWrapper

        Assert.Equal("NOK;Licence refusée pour 991004219 GENE ALAIN 3.50;", job.Demander_Attestation_Shaman("991004219", "GENE", "ALAIN", "3.50"))
        Assert.Equal("NOK;Licence refusée pour 991122151 LIBRE MAX 3.50.00;", job.RegisterSHAMANUser("991122151", "LIBRE", "MAX", "3.50.00"))
    End Sub
End Class
