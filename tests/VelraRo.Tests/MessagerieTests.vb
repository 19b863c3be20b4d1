Imports VelraRo

''' <summary>Mail sent and read back through the mail stand-ins (stubs/mail: SMTP 587/465, IMAP 993).</summary>
Public Class MessagerieTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets its own GUID-named folder for the attachments and the saved messages;
    ''' Dispose deletes it recursively.
    ''' </summary>
    ReadOnly dossier As String = Path.Combine(Path.GetTempPath(), "messagerie-" & Guid.NewGuid().ToString("N"))
    Const Praticien = "praticien.test@medecin.formation.mssante.fr"

    Public Sub New()
        Directory.CreateDirectory(dossier)
        ' Demarrer runs stubs/mail/start through bash and waits for it to exit, before any mail is
        ' sent.
        Poste.Demarrer("mail")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dossier, True)
    End Sub

    <Fact>
    Sub MSSante_EnvoiAvecPieceJointePuisLectureDeLaBoite()
        Dim job As New TLSWrapper
        Dim sujet = "Compte rendu " & Guid.NewGuid().ToString("N")
        File.WriteAllText(Path.Combine(dossier, "cr.txt"), "compte rendu")

        ' An empty string means the message was sent; the attachment is named relative to the
        ' folder given just before it.
        Assert.Equal("", job.MSSante_Envoyer("frontsmtp.formation.mssante.fr", Praticien, "<PASSWORD>", dossier, Praticien, "", "cr.txt", sujet, "Bonjour", ""))
        ' A wrong password makes the answer contain the SMTP code 535, an authentication failure.
        Assert.Contains("535", job.MSSante_Envoyer("frontsmtp.formation.mssante.fr", Praticien, "faux", dossier, Praticien, "", "", sujet, "Bonjour", ""))

        ' The messages are saved in the folder as .eml files named with the "mss" prefix, each
        ' attachment beside its message as "<message>_<attachment name>".
        Assert.StartsWith("OK;", job.MSSante_Lire("frontimap.formation.mssante.fr", Praticien, "<PASSWORD>", dossier, "mss", 1))
        ' The subject holds a fresh GUID, so this run's message is found among any others left in
        ' the mailbox.
        Dim lu = Directory.GetFiles(dossier, "mss*.eml").First(Function(f) File.ReadAllText(f).Contains(sujet))
        Assert.Equal("compte rendu", File.ReadAllText(lu.Replace(".eml", "_cr.txt")))
    End Sub

    <Fact>
    Sub EnvoisFSEEtMessagerieWeb_ArriventDansLaBoiteDuDestinataire()
        Dim job As New TLSWrapper
        Dim fse = Path.Combine(dossier, "lot.fse")
        File.WriteAllText(fse, "FSE 0042")

        ' The server argument is "host;port;mode;", and "OK" means the message was sent.
        Assert.Equal("OK", job.FSE_ENVOI_AUTHENTIFIE("smtp.mailsante.orange.fr;465;SSL;", "fse.compte@mail.example", "<PASSWORD>", "fse.compte@mail.example", "destinataire.test@mail.example", "LOT 0042", fse, "text/plain", "Lot"))
        Assert.Equal("OK", job.SendMessagerieWeb("smtp-mail.outlook.com", "utilisateur.test@mail.example", "<PASSWORD>", "utilisateur.test@mail.example", "destinataire.test@mail.example", "", "Message web 0042", "Bonjour", dossier))

        ' Both messages are read back from the recipient's mailbox and saved with the "dest"
        ' prefix.
        Assert.StartsWith("OK;", job.MSSante_Lire("frontimap.formation.mssante.fr", "destinataire.test@mail.example", "<PASSWORD>", dossier, "dest", 0))
        Dim recus = Directory.GetFiles(dossier, "dest*.eml").Select(Function(f) File.ReadAllText(f)).ToList()
        ' The FSE message must carry both its subject and its attachment's file name.
        Assert.Contains(recus, Function(m) m.Contains("LOT 0042") AndAlso m.Contains("lot.fse"))
        Assert.Contains(recus, Function(m) m.Contains("Message web 0042"))
    End Sub
End Class
