Imports System.Diagnostics
Imports System.Net.Sockets
Imports System.Threading
Imports System.Windows.Forms
Imports VelraRo

''' <summary>Starts the teleservices stand-in when nothing listens on its port, and stops it at the end.</summary>
Public Class ServeurTeleservices
    Implements IDisposable

    ReadOnly serveur As Process

    Public Sub New()
        If Ecoute() Then Return
        serveur = Process.Start(New ProcessStartInfo("mono", "Teleservices.exe http://127.0.0.1:8090/") With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        For i = 1 To 100
            If Ecoute() Then Exit For
            Thread.Sleep(100)
        Next
    End Sub

    Shared Function Ecoute() As Boolean
        Try
            Using New TcpClient("127.0.0.1", 8090)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If serveur IsNot Nothing AndAlso Not serveur.HasExited Then serveur.Kill()
    End Sub
End Class

<CollectionDefinition("Teleservices")>
Public Class TeleservicesCollection
    Implements ICollectionFixture(Of ServeurTeleservices)
End Class

''' <summary>
''' The cards of the screens: the test-card folder copied for the test, the card blocks the CPS login
''' and the Vitale reading give, and the message boxes the screens show answered (OK) and recorded.
''' </summary>
Public Class Poste
    Implements IDisposable

    Public Const CPS1 = "0;8;10001234567;8;22;LEGRAND;Sophie;"
    Public Const CPS2 = "1;0;1;31;4;751234567;8;CABINET DR LEGRAND;75123456;7;;;1;01;24;00;0;0;0;1;1;"
    Public Const ASSURE = "0;1234567890;20301231;;;;1;1850575123456;73;01;751;0001;10;;;DUPONT;Jean;"
    Public Const BENEF = "DUPONT;DUPONT;Jean;;12 RUE DES LILAS;;75011 PARIS;;1850575123456;73;20150101;19850515;1;00;;;;;"

    Public ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "poste-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Messages As New List(Of String)
    WithEvents Repondeur As New System.Windows.Forms.Timer With {.Interval = 200}

    ''' <summary>
    ''' Under Mono, the first web service (ASMX) call hands the configuration to System.Web, which in a
    ''' test host (no entry assembly) finds no WCF client endpoint: that hand-over is done here, once,
    ''' and the application's configuration put back, as the program keeps reading its own.
    ''' </summary>
    Shared Sub New()
        Dim Systeme = GetType(Configuration.ConfigurationManager).GetField("configSystem", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Configuration.ConfigurationManager.GetSection("system.serviceModel/client")
        Dim Application = Systeme.GetValue(Nothing)
        Runtime.CompilerServices.RuntimeHelpers.RunClassConstructor(GetType(Web.HttpRuntime).TypeHandle)
        Systeme.SetValue(Nothing, Application)
    End Sub

    Public Sub New()
        PreparerCartes(Dossier)
        SVJob.AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        Globales.AppIni = Path.Combine(Dossier, "Cerfacil.ini")
        SVJob.CPS_B1 = CPS1
        SVJob.CPS_B2 = CPS2
        SVJob.Vitale_Assure = ASSURE
        SVJob.Vitale_Beneficiaire = BENEF
        SVJob.Vitale_Porteur = "1"
        Call New TLSWrapper().ControlerCartesInitiales()
        Repondeur.Start()
    End Sub

    ''' <summary>The repository's folder, found above the test's output folder.</summary>
    Shared Function Racine() As String
        Dim dossier = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(dossier, "stubs", "start"))
            dossier = Path.GetDirectoryName(dossier)
        End While
        Return dossier
    End Function

    ''' <summary>Runs the start script of the stand-in stubs/standIn and waits for it.</summary>
    Shared Sub Demarrer(standIn As String)
        Using demarrage = Process.Start(New ProcessStartInfo("bash", Path.Combine(Racine(), "stubs", standIn, "start")) With {.UseShellExecute = False})
            demarrage.WaitForExit()
        End Using
    End Sub

    ''' <summary>Creates dossier with a copy of the test cards, and points the card stand-ins at it (holder code 1234).</summary>
    Shared Sub PreparerCartes(dossier As String)
        Directory.CreateDirectory(dossier)
        For Each carte In {"cps.txt", "vitale.txt"}
            File.Copy(Path.Combine(Racine(), "stubs", "cartes", carte), Path.Combine(dossier, carte))
        Next
        Environment.SetEnvironmentVariable("CARTES_TEST", dossier)
        Environment.SetEnvironmentVariable("CODE_PORTEUR_CPS", "1234")
    End Sub

    ReadOnly Actions As New Dictionary(Of Type, Action(Of Form))

    ''' <summary>Once a screen of type T is shown, does with it what a user would (Action), then closes it.</summary>
    Public Sub Quand(Of T As Form)(Action As Action(Of T))
        Actions(GetType(T)) = Sub(f) Action(CType(f, T))
    End Sub

    ''' <summary>A control of the screen, by name.</summary>
    Public Shared Function Controle(Of T As Control)(Ecran As Form, Nom As String) As T
        Return CType(Ecran.Controls.Find(Nom, True)(0), T)
    End Function

    Sub Repondre(sender As Object, e As EventArgs) Handles Repondeur.Tick
        Dim Boites = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
        For Each f In Boites
            ' Mono's message box keeps its text in a private field.
            Messages.Add(f.Text & " : " & CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
            f.Close()
        Next
        ' A screen is used once no message box is open: not while its Load shows one.
        If Boites.Count > 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.Visible AndAlso Actions.ContainsKey(f.GetType()) Then
                Dim Action = Actions(f.GetType())
                Actions.Remove(f.GetType())
                ' Out of this tick, so that the timer goes on answering the message boxes the action shows.
                f.BeginInvoke(Sub()
                                  Try
                                      Action(f)
                                  Catch ex As Exception
                                      Messages.Add(ex.ToString())
                                  End Try
                                  If Not f.IsDisposed Then f.Close()
                              End Sub)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Repondeur.Stop()
        Directory.Delete(Dossier, True)
    End Sub
End Class
