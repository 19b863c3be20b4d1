Imports System.Windows.Forms
Imports System.Xml.Linq
Imports WelnoVik
Imports Assembly_MICA

Friend Class AssertionFactory
    Private ressourceCPS As String
    Private ressourceVitale As String
    Private numSerieCPS As String
    Private numSerieVitale As String
    Private codePorteurSaisi As Boolean

    ''' <summary>
    ''' These stay at DateTime.MinValue until a serial number changes. The first call therefore
    ''' always finds the window expired and clears the serial number.
    ''' </summary>
    Private tempsAssertionPS As DateTime
    Private tempsAssertionVitale As DateTime

    ''' <summary>
    ''' These are the only two return codes that send the loop back to the PIN prompt; any other
    ''' nonzero code throws.
    ''' </summary>
    Private Shared MICA_ERR_CODE_NONRENS As UShort = &HA003US
    Private Shared MICA_ERR_CODE_FAUX As UShort = &HA002US

    ''' <summary>
    ''' Values are in seconds. For an assertion stamped at 10:00:00, the PS serial number is cleared
    ''' on calls after 10:00:20; Vitale waits 30 seconds.
    ''' </summary>
    Private Shared DELAI_VALIDITE_ASSERTION_PS As Double = 20
    Private Shared DELAI_VALIDITE_ASSERTION_VITALE As Double = 30

    Public Sub New(ressourceCPS As String, ressourceVitale As String)
        Me.ressourceCPS = ressourceCPS
        Me.ressourceVitale = ressourceVitale
        Me.numSerieCPS = ""
        Me.numSerieVitale = ""
        Me.codePorteurSaisi = False
    End Sub

#Region "Assertion PS"
    ''' <summary>
    ''' Gets the assertion PS.
    ''' S'il faut recharger une certificat, on demande de nouveau le code porteur.
    ''' </summary>
    ''' <value>
    ''' document portant l'assertion
    ''' </value>
    ''' <exception cref="MicaException">Erreur MICA</exception>
    Public ReadOnly Property AssertionPS As XDocument
        Get
            ' After one success, codePorteurSaisi stays True, so later calls skip the prompt and
            ' pass an empty PIN.
            Dim codePorteur As String = "", assertion As String = ""
            Dim err, longAssertion As UShort

            Do
                If Not codePorteurSaisi Then

                    Dim scp As SaisieCodePorteur = New SaisieCodePorteur()
                    codePorteur = scp.CodePin

                    ' An empty entry ends the loop with an exception. Each wrong PIN brings
                    ' another prompt, with no retry limit in this loop.
                    If String.IsNullOrEmpty(codePorteur) Then
                        Throw New MicaException("Pas de code porteur CPS")
                    End If
                End If

                'On met à zéro le numéro de série du certificat
                'si la durée de validité des assertions est dépassée,
                'pour provoquer, dans tous les cas, un rechargement au profit de tous les applicatifs liés
                If tempsAssertionPS.AddSeconds(DELAI_VALIDITE_ASSERTION_PS).CompareTo(DateTime.Now) < 0 Then
                    numSerieCPS = ""
                End If

                ' Only a change of serial number restarts the window, so repeated successes with
                ' the same serial do not extend it. After expiry this snapshot is empty, so any
                ' returned serial restarts the window.
                Dim numSerieCPSAvant As String = numSerieCPS
                err = MICA.AssertionSigneeCPS(ressourceCPS, codePorteur, Nothing, assertion, longAssertion, numSerieCPS)
                System.Console.WriteLine("Assertion PS, rc={0:X4}, longueur={1}, assertion= {2}", err, longAssertion, assertion)

                If err = 0 Then
                    codePorteurSaisi = True
                    If Not numSerieCPSAvant.Equals(numSerieCPS) Then
                        tempsAssertionPS = DateTime.Now
                    End If
                Else
                    codePorteurSaisi = False

                    'Si le code porteur est faux ou que l'utilisateur a annulé 
                    'une fenêtre de saisie de PIN, on redemande le code
                    If err <> MICA_ERR_CODE_NONRENS AndAlso err <> MICA_ERR_CODE_FAUX Then
                        Throw New MicaException("Assertion PS", err)
                    End If
                End If
            Loop While Not codePorteurSaisi

            ' XDocument.Parse throws XmlException if the returned text is not well-formed XML.
            Return XDocument.Parse(assertion)
        End Get
    End Property
#End Region

#Region "Assertion Vitale"
    ''' <summary>
    ''' Gets the assertion vitale.
    ''' Ne recharge le certificat que si la durée de validité de l'assertion est dépassée
    ''' </summary>
    ''' <value>
    ''' le document portant l'assertion
    ''' </value>
    ''' <exception cref="MicaException">Erreur MICA</exception>
    Public ReadOnly Property AssertionVitale As XDocument
        Get
            'On met à zéro le numéro de série du certificat
            'si la durée de validité des assertions est dépassée,
            'pour provoquer, dans tous les cas, un rechargement au profit de tous les applicatifs liés
            If tempsAssertionVitale.AddSeconds(DELAI_VALIDITE_ASSERTION_VITALE).CompareTo(DateTime.Now) < 0 Then
                numSerieVitale = ""
            End If

            Dim assertion As String = Nothing
            Dim longAssertion As UShort
            Dim numSerieVitaleAvant As String = numSerieVitale
            ' No PIN is asked for here, and any nonzero code throws at once with no retry.
            Dim err As UShort = MICA.AssertionVitale(ressourceVitale, ressourceCPS, Nothing, Nothing, assertion, longAssertion, numSerieVitale)
            System.Console.WriteLine("Assertion Vitale, rc={0:X4}, longueur={1}, assertion= {2}", err, longAssertion, assertion)

            If err <> 0 Then
                Throw New MicaException("Assertion Vitale", err)
            End If
            If Not numSerieVitaleAvant.Equals(numSerieVitale) Then
                tempsAssertionVitale = DateTime.Now
            End If
            Return XDocument.Parse(assertion)
        End Get
    End Property
#End Region
End Class
