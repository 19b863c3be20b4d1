Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml
Imports System.Xml.Serialization
Imports MailKit.Net.Imap
Imports MailKit.Net.Smtp
Imports MailKit.Security
Imports MimeKit

''' <summary>
''' Entry point of the host program: each member takes the card strings the host holds (the CPS
''' blocks 1 and 2, the Vitale blocks 101 and 104, the card holder flag), hands them to the forms
''' through SVJob, and opens the screen or makes the teleservice call asked for.
''' </summary>
Public Class TLSWrapper

    ''' <summary>
    ''' The forms read the card blocks as SVJob.CPS_B1, CPS_B2, Vitale_Assure, Vitale_Beneficiaire
    ''' and Vitale_Porteur, and their files from SVJob.AppPath.
    ''' </summary>
    Private Sub Initialiser(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String)
        If SVJob.AppPath = "" Then SVJob.AppPath = Application.StartupPath
        Globales.AppIni = SVJob.AppPath & "\Cerfacil.ini"
        SVJob.CPS_B1 = CPSBLOC1
        SVJob.CPS_B2 = CPSBLOC2
        SVJob.Vitale_Assure = BLOC101
        SVJob.Vitale_Beneficiaire = B104
        SVJob.Vitale_Porteur = Porteur
    End Sub

    ''' <summary>
    ''' A card block split so that field n of the block is at index n, as the forms split them.
    ''' </summary>
    Private Shared Function Champs(ByVal Bloc As String) As String()
        Return (";" & Bloc).Split(";"c)
    End Function

    ''' <summary>"AAAAMMJJ" to "AAAA-MM-JJ", as the forms write the card dates.</summary>
    Private Shared Function DateIso(ByVal DateCarte As String) As String
        Return Strings.Left(DateCarte, 4) & "-" & Mid(DateCarte, 5, 2) & "-" & Mid(DateCarte, 7, 2)
    End Function

    ''' <summary>The issuer of the requests: the CPS card's identifier type and number.</summary>
    Private Shared Function Emetteur() As String
        Dim Cps() As String = Champs(SVJob.CPS_B1)
        Return "0" & Cps(3) & Cps(4)
    End Function

    ''' <summary>
    ''' Reads the cards now in the readers and records their serials as the initial ones, which
    ''' the forms compare with the cards present before each call. Returns "serial CPS;serial Vitale".
    ''' </summary>
    Public Function ControlerCartesInitiales() As String
        SVJob.NumSerieCPSInitiale = WelnoVik.GetDMT.verifcps("").Split(";"c)(0)
        SVJob.NumSerieVitaleInitiale = WelnoVik.GetDMT.verifvitale("").Split(";"c)(0)
        SVJob.NumSerieVitaleInitialeBrute = SVJob.NumSerieVitaleInitiale
        Return SVJob.NumSerieCPSInitiale & ";" & SVJob.NumSerieVitaleInitiale
    End Function

    ''' <summary>
    ''' Opens the attending doctor reading screen; returns the file it writes the doctor found into.
    ''' NonModal other than 0 leaves the host running while the screen is open.
    ''' </summary>
    Public Function LireMT(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String, ByVal PasDeCarteVitale As Integer, ByVal NonModal As Integer) As String
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        Dim Ecran As New FormLireMT
        Ecran.FichierRetour = SVJob.AppPath & "\retourliremt.txt"
        Ecran.PasdeCarteVitale = (PasDeCarteVitale <> 0)
        If NonModal <> 0 Then
            Ecran.Show()
        Else
            Ecran.ShowDialog()
        End If
        Return Ecran.FichierRetour
    End Function

    ''' <summary>
    ''' Shows a rights (ADR) answer file and returns the HTML page shown. A file that can't be read
    ''' gives "NOK;reason;".
    ''' </summary>
    Public Function VoirADR(ByVal Fichier As String) As String
        If SVJob.AppPath = "" Then SVJob.AppPath = Application.StartupPath
        Dim Ecran As New ADR_VIEW
        Ecran.FichierEntree = Fichier
        Ecran.FichierRetour = SVJob.AppPath & "\retouradr.txt"
        Try
            Ecran.ADR_VOIR()
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
        Ecran.ShowDialog()
        Return SVJob.AppPath & "\adr.html"
    End Function

    ''' <summary>
    ''' Opens the rights (ADR) request screen for the patient of the card blocks, the reference date
    ''' being the day's; returns the exchange file that "Lire ADR" writes.
    ''' </summary>
    Public Function DemanderADR(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String) As String
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        SVJob.DateReference = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Dim Ecran As New ADR_VIEW
        Ecran.FichierRetour = SVJob.AppPath & "\retouradr.txt"
        Ecran.ShowDialog()
        Return Ecran.FichierRetour
    End Function

    ''' <summary>Opens the sick-leave notice screen; CallBack is the host's window procedure (0: none).</summary>
    Public Sub DemanderAAT(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String, ByVal CallBack As Long)
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        Dim Ecran As New FormAAT
        Ecran.SubCallBack = CallBack
        Ecran.ShowDialog()
    End Sub

    ''' <summary>Opens the attending doctor declaration screen; CallBack is the host's window procedure (0: none).</summary>
    Public Sub DemanderMT(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String, ByVal CallBack As Long)
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        Dim Ecran As New FormMT
        Ecran.SubCallBack = CallBack
        Ecran.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks the long-term illness (ALD) service for the patient of the Vitale blocks, writes the
    ''' answer to FichierReponse and, when Affichage is not 0, shows the list. Returns the call's
    ''' "OK;" or "NOK;…" status.
    ''' </summary>
    Public Function DemanderALD(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String, ByVal Affichage As Integer, ByVal FichierReponse As String, ByVal CallBack As Long) As String
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        Dim Assure() As String = Champs(BLOC101)
        Dim Benef() As String = Champs(B104)
        If Not Path.IsPathRooted(FichierReponse) Then FichierReponse = SVJob.AppPath & "\" & FichierReponse

        Dim Contexte As New WelnoVik.ServiceALD.ContexteBAM
        Contexte.Nature = "CTXBAM"
        Contexte.Version = "01_02"
        Contexte.Id = Guid.NewGuid.ToString
        Contexte.Temps = Date.UtcNow
        Contexte.Emetteur = Emetteur()
        Contexte.COUVERTURE = New WelnoVik.ServiceALD.Couverture
        Contexte.COUVERTURE.GrandRegime = Assure(10)
        Contexte.COUVERTURE.Organisme = Assure(11)
        Contexte.COUVERTURE.CodeCentre = Assure(12)
        Contexte.COUVERTURE.ASSURE = New WelnoVik.ServiceALD.Assure
        Contexte.COUVERTURE.ASSURE.Id = New WelnoVik.ServiceALD.NIR
        Contexte.COUVERTURE.ASSURE.Id.Num = Assure(8)
        Contexte.COUVERTURE.ASSURE.Id.Cle = Assure(9)
        Contexte.COUVERTURE.BENEFICIAIRE = New WelnoVik.ServiceALD.Beneficiaire
        Contexte.COUVERTURE.BENEFICIAIRE.DateNai = DateIso(Benef(12))
        Contexte.COUVERTURE.BENEFICIAIRE.Rang = Benef(13)
        Contexte.COUVERTURE.BENEFICIAIRE.Porteur = If(Porteur = "1", "1", "0")

        Dim Demande As New WelnoVik.ServiceALD.SE_ReqALD_SE_REQALD
        Demande.NIRBeneficiaire = If(Benef(9).Trim <> "", Benef(9), Assure(8))
        Demande.DateNaissance = DateIso(Benef(12))
        Demande.RangNaissance = Benef(13)

        Dim Retour As String = WelnoVik.GetALD.demandeALDi(Emetteur(), Contexte, Demande, FichierReponse, False, SVJob.NumSerieVitaleInitialeBrute, SVJob.GuidInstallation)
        If Not Retour.StartsWith("OK") Then Return Retour

        Dim Lecture As New XmlSerializer(GetType(WelnoVik.ServiceALD.listerResponse))
        Dim Reponse As WelnoVik.ServiceALD.listerResponse
        Using Flux As New FileStream(FichierReponse, FileMode.Open)
            Reponse = CType(Lecture.Deserialize(Flux), WelnoVik.ServiceALD.listerResponse)
        End Using

        Dim Ecran As New ALD_VIEW
        Ecran.ALDSet = New DataTable
        For Each Colonne As String In {"Libelle", "CIM10", "DateFin", "Etat"}
            Ecran.ALDSet.Columns.Add(Colonne)
        Next
        If Reponse.response.ALD IsNot Nothing Then
            For Each Affection As WelnoVik.ServiceALD.ALD_SE_REPALD In Reponse.response.ALD
                Ecran.ALDSet.Rows.Add(Affection.Libelle, Affection.CIM10, Affection.DateFin, Affection.Etat)
            Next
        End If
        Ecran.LabelNom.Text = If(Benef(1).Trim <> "", Benef(1), Benef(2))
        Ecran.LabelPrenom.Text = Benef(3)
        Ecran.LabelNumSS.Text = Assure(8) & " " & Assure(9)
        Ecran.LabelDateN.Text = Mid(Benef(12), 7, 2) & "/" & Mid(Benef(12), 5, 2) & "/" & Strings.Left(Benef(12), 4)
        Ecran.LabelOrg.Text = Assure(10) & " " & Assure(11) & " " & Assure(12)
        Ecran.LabelCodeCR.Text = Reponse.response.CodeRetour
        Ecran.LabelLibelleCR.Text = Reponse.response.LibelleRetour
        Ecran.Affiche_Ald()
        If Affichage <> 0 Then Ecran.ShowDialog()
        Return Retour
    End Function

    ''' <summary>Checks the card middleware and writes its trace to Fichier.</summary>
    Public Function CheckMICA(ByVal Fichier As String) As String
        Return WelnoVik.GetDMT.MICA_Check(Fichier)
    End Function

    ''' <summary>
    ''' Asks the national identifier (INSi) service. Without the Vitale card, TraitsPatient is
    ''' "Nom;Prénom;Date de naissance;Sexe;Lieu de naissance"; with it, the request is built from the
    ''' Vitale blocks. Returns the INSi call's status text.
    ''' </summary>
    Public Function DemanderINS(ByVal RazCodePorteurCPS As Boolean, ByVal PasDeCarteVitale As Boolean, ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal BLOC101 As String, ByVal B104 As String, ByVal Porteur As String, ByVal FichierReponse As String, ByVal TraitsPatient As String, ByVal AdrInfo As String, ByVal GuidInstallation As String) As String
        Initialiser(CPSBLOC1, CPSBLOC2, BLOC101, B104, Porteur)
        If Not Path.IsPathRooted(FichierReponse) Then FichierReponse = SVJob.AppPath & "\" & FichierReponse
        Dim Contexte As New WelnoVik.ServiceINSI.ContexteBAM
        Contexte.Nature = "CTXBAM"
        Contexte.Version = "01_02"
        Contexte.Id = Guid.NewGuid.ToString
        Contexte.Temps = Date.UtcNow
        Contexte.Emetteur = Emetteur()
        Dim Traits As String = TraitsPatient
        If Not PasDeCarteVitale Then
            Dim Assure() As String = Champs(BLOC101)
            Dim Benef() As String = Champs(B104)
            Contexte.COUVERTURE = New WelnoVik.ServiceINSI.Couverture
            Contexte.COUVERTURE.GrandRegime = Assure(10)
            Contexte.COUVERTURE.Organisme = Assure(11)
            Contexte.COUVERTURE.CodeCentre = Assure(12)
            ' Birth name; birth date; birth rank; insured's matricule; its key; the patient's own NIR.
            Traits = Benef(2) & ";" & DateIso(Benef(12)) & ";" & Benef(13) & ";" & Assure(8) & ";" & Assure(9) & ";" & Benef(9)
        End If
        Return WelnoVik.GetINSI.demandefluxINS(PasDeCarteVitale, Emetteur(), Contexte, FichierReponse, RazCodePorteurCPS, SVJob.NumSerieVitaleInitialeBrute, GuidInstallation, Traits, AdrInfo)
    End Function

    ''' <summary>
    ''' Reads an INSi answer (a Resultat file, or with CNDA a test file holding the SOAP answer) and
    ''' returns the identity found as "INS;Clé;OID;Nom;Prénom;Sexe;Date de naissance;Lieu;", or the
    ''' report "Code;Libellé;" when none; shown in a message box unless Silencieux. A file that can't
    ''' be read, or holds no Resultat, gives "NOK;reason;".
    ''' </summary>
    Public Function VoirINS(ByVal Fichier As String, ByVal CNDA As Boolean, ByVal Silencieux As Boolean) As String
        If Not Path.IsPathRooted(Fichier) Then Fichier = SVJob.AppPath & "\" & Fichier
        Dim Document As New XmlDocument
        Try
            Document.Load(Fichier)
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
        Dim Noeud As XmlNode = Document.DocumentElement
        If CNDA Then Noeud = Document.SelectSingleNode("//*[local-name()='Resultat']")
        If Noeud Is Nothing OrElse Noeud.LocalName <> "Resultat" Then Return "NOK;Aucun Resultat INSi dans " & Fichier & ";"
        Dim Lecture As New XmlSerializer(GetType(WelnoVik.ServiceINSI.Resultat), New XmlRootAttribute(Noeud.LocalName) With {.Namespace = Noeud.NamespaceURI})
        Dim Resultat As WelnoVik.ServiceINSI.Resultat = CType(Lecture.Deserialize(New XmlNodeReader(Noeud)), WelnoVik.ServiceINSI.Resultat)

        Dim Texte As String
        If Resultat.INDIVIDU Is Nothing OrElse Resultat.INDIVIDU.INSACTIF Is Nothing Then
            Texte = Resultat.CR.CodeCR & ";" & Resultat.CR.LibelleCR & ";"
        Else
            With Resultat.INDIVIDU
                Texte = .INSACTIF.IdIndividu.NumIdentifiant & ";" & .INSACTIF.IdIndividu.Cle & ";" & .INSACTIF.OID & ";"
                If .TIQ IsNot Nothing Then
                    Texte &= .TIQ.NomNaissance & ";" & .TIQ.Prenom & ";" & .TIQ.Sexe & ";" & .TIQ.DateNaissance & ";" & .TIQ.LieuNaissance & ";"
                End If
            End With
        End If
        If Not Silencieux Then MsgBox(Texte, MsgBoxStyle.Information, "Identité INS")
        Return Texte
    End Function

    ''' <summary>
    ''' Asks the INSi service to verify an identity given as
    ''' "INS;Clé;OID;Nom;Prénom;Sexe;Date de naissance;Lieu de naissance;". Returns the call's status.
    ''' </summary>
    Public Function VerifierINS(ByVal CPSBLOC1 As String, ByVal CPSBLOC2 As String, ByVal FichierReponse As String, ByVal Traits As String, ByVal AdrInfo As String) As String
        SVJob.CPS_B1 = CPSBLOC1
        SVJob.CPS_B2 = CPSBLOC2
        If SVJob.AppPath = "" Then SVJob.AppPath = Application.StartupPath
        If Not Path.IsPathRooted(FichierReponse) Then FichierReponse = SVJob.AppPath & "\" & FichierReponse
        Dim Contexte As New WelnoVik.ServiceINSI.ContexteBAM
        Contexte.Nature = "CTXBAM"
        Contexte.Version = "01_02"
        Contexte.Id = Guid.NewGuid.ToString
        Contexte.Temps = Date.UtcNow
        Contexte.Emetteur = Emetteur()
        Return WelnoVik.GetINSI.verifierINS(Emetteur(), Contexte, FichierReponse, False, SVJob.GuidInstallation, Traits, AdrInfo)
    End Function

    ''' <summary>Searches the MSSante directory: one line "title;cn;mail;address;" per person.</summary>
    Public Function MSSante_Annuaire_Recherche(ByVal Annuaire As String, ByVal Structure_ As String, ByVal Categorie As String, ByVal Nom As String, ByVal Prenom As String) As String
        Return New WelnoVik.AnnuaireMSSante().Recherche(Annuaire, Structure_, Categorie, Nom, Prenom)
    End Function

    ''' <summary>
    ''' Writes the directory certificate of Mail to "Mail.cer" (DER) in the application folder;
    ''' returns "OK;file;" or "NOK;reason;".
    ''' </summary>
    Public Function LDAPCertificat2File(ByVal Mail As String) As String
        If SVJob.AppPath = "" Then SVJob.AppPath = Application.StartupPath
        Dim Certificat As X509Certificate2 = New WelnoVik.GetRapport().GetCESIorAMX_Certificate(Mail)
        If Certificat Is Nothing Then Return "NOK;Certificat introuvable pour " & Mail & ";"
        Dim Fichier As String = SVJob.AppPath & "\" & Mail & ".cer"
        File.WriteAllBytes(Fichier, Certificat.Export(X509ContentType.Cert))
        Return "OK;" & Fichier & ";"
    End Function

    ''' <summary>
    ''' Encrypts Fichier for the recipient whose certificate the directory holds for Mail (CMS
    ''' enveloped data) into "Fichier.p7m"; returns "OK;file;" or "NOK;reason;".
    ''' </summary>
    Public Function Chiffrer_FICFSE(ByVal Fichier As String, ByVal Mail As String) As String
        Try
            Dim Certificat As X509Certificate2 = New WelnoVik.GetRapport().GetCESIorAMX_Certificate(Mail)
            If Certificat Is Nothing Then Return "NOK;Certificat introuvable pour " & Mail & ";"
            ' BouncyCastle (with MimeKit): Mono's EnvelopedCms wraps the content once more than CMS readers expect.
            Dim Generateur As New Org.BouncyCastle.Cms.CmsEnvelopedDataGenerator()
            Generateur.AddKeyTransRecipient(Org.BouncyCastle.Security.DotNetUtilities.FromX509Certificate(Certificat))
            Dim Enveloppe = Generateur.Generate(New Org.BouncyCastle.Cms.CmsProcessableByteArray(File.ReadAllBytes(Fichier)), Org.BouncyCastle.Cms.CmsEnvelopedGenerator.Aes256Cbc)
            File.WriteAllBytes(Fichier & ".p7m", Enveloppe.GetEncoded())
            Return "OK;" & Fichier & ".p7m;"
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
    End Function

    ''' <summary>
    ''' Builds the claim report from Entete ("format;software;version;identifier;") and Ligne
    ''' ("Nom=Valeur;" pairs, dotted names giving nested elements; ListeRejet holds the rejects,
    ''' each ended by "|", its fields split by "#" as "Nom:Valeur", DetailPrestationRejet split by
    ''' "%" as name%value pairs) into FichierXml, records it in FichierIni, and unless NonChiffre is
    ''' not 0 encrypts it for Mail as Chiffrer_FICFSE does. Returns "OK;file;" or "NOK;reason;".
    ''' </summary>
    Public Function Generer_Rapport(ByVal Entete As String, ByVal FichierIni As String, ByVal FichierXml As String, ByVal Ligne As String, ByVal Mail As String, ByVal NonChiffre As Integer) As String
        Try
            Dim Document As New XmlDocument
            Dim Racine As XmlElement = Document.AppendChild(Document.CreateElement("RapportReclamation"))
            Dim En() As String = Entete.Split(";"c)
            Dim Tete As XmlElement = Racine.AppendChild(Document.CreateElement("Entete"))
            Tete.SetAttribute("Format", En(0))
            Tete.SetAttribute("Logiciel", En(1))
            Tete.SetAttribute("Version", En(2))
            Tete.SetAttribute("Identifiant", En(3))
            Dim NbRejets As Integer = 0
            For Each Paire As String In Ligne.Split(";"c)
                If Paire.IndexOf("="c) < 0 Then Continue For
                Dim Nom As String = Paire.Substring(0, Paire.IndexOf("="c))
                Dim Valeur As String = Paire.Substring(Paire.IndexOf("="c) + 1)
                If Nom = "ListeRejet" Then
                    Dim Liste As XmlElement = Racine.AppendChild(Document.CreateElement("ListeRejet"))
                    For Each Rejet As String In Valeur.Split("|"c)
                        If Rejet = "" Then Continue For
                        Dim ElementRejet As XmlElement = Liste.AppendChild(Document.CreateElement("Rejet"))
                        NbRejets += 1
                        For Each Champ As String In Rejet.Split("#"c)
                            Dim NomChamp As String = Champ.Substring(0, Champ.IndexOf(":"c)).Replace("Rejet.", "")
                            Dim ValeurChamp As String = Champ.Substring(Champ.IndexOf(":"c) + 1)
                            Dim ElementChamp As XmlElement = ElementRejet.AppendChild(Document.CreateElement(NomChamp))
                            If NomChamp = "DetailPrestationRejet" Then
                                Dim Parties() As String = ValeurChamp.Split("%"c)
                                For i As Integer = 0 To Parties.Length - 2 Step 2
                                    Dim Detail As XmlElement = ElementChamp.AppendChild(Document.CreateElement(Parties(i)))
                                    If Parties(i + 1) <> "" Then Detail.InnerText = Parties(i + 1)
                                Next
                            Else
                                If ValeurChamp <> "" Then ElementChamp.InnerText = ValeurChamp
                            End If
                        Next
                    Next
                Else
                    Dim Parent As XmlElement = Racine
                    For Each Partie As String In Nom.Split("."c)
                        Dim Enfant As XmlElement = Parent(Partie)
                        If Enfant Is Nothing Then Enfant = Parent.AppendChild(Document.CreateElement(Partie))
                        Parent = Enfant
                    Next
                    ' An empty value leaves the element empty (an empty text node is saved as a line break by Mono).
                    If Valeur <> "" Then Parent.InnerText = Valeur
                End If
            Next
            Document.Save(FichierXml)
            Globales.Ecrire_Ini("RAPPORT", "FICHIER", FichierXml, FichierIni)
            Globales.Ecrire_Ini("RAPPORT", "DESTINATAIRE", Mail, FichierIni)
            Globales.Ecrire_Ini("RAPPORT", "REJETS", CStr(NbRejets), FichierIni)
            If NonChiffre <> 0 Then Return "OK;" & FichierXml & ";"
            Return Chiffrer_FICFSE(FichierXml, Mail)
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
    End Function

    ''' <summary>"host[;port[;SSL|TLS]]" to the host, port and socket option of MailKit.</summary>
    Private Shared Sub Serveur(ByVal Texte As String, ByVal PortParDefaut As Integer, ByRef Hote As String, ByRef Port As Integer, ByRef Securite As SecureSocketOptions)
        Dim Parties() As String = Texte.Split(";"c)
        Hote = Parties(0)
        Port = If(Parties.Length > 1 AndAlso Parties(1) <> "", CInt(Parties(1)), PortParDefaut)
        Dim Mode As String = If(Parties.Length > 2, Parties(2).ToUpper, "")
        Securite = If(Mode = "SSL" OrElse Port = 465 OrElse Port = 993, SecureSocketOptions.SslOnConnect, SecureSocketOptions.StartTls)
    End Sub

    ''' <summary>Sends a message by SMTP with login; returns "" when sent, else the error text.</summary>
    Private Shared Function Envoyer(ByVal ServeurSmtp As String, ByVal Login As String, ByVal MotDePasse As String, ByVal Message As MimeMessage) As String
        Dim Hote As String = "", Port As Integer, Securite As SecureSocketOptions
        Serveur(ServeurSmtp, 587, Hote, Port, Securite)
        Try
            Using Client As New SmtpClient
                Client.Connect(Hote, Port, Securite)
                Client.Authenticate(Login, MotDePasse)
                Client.Send(Message)
                Client.Disconnect(True)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' The message: recipients separated by "," or ";", attachments the files listed (same
    ''' separators, relative names taken in Repertoire).
    ''' </summary>
    Private Shared Function Composer(ByVal Expediteur As String, ByVal Destinataires As String, ByVal Copies As String, ByVal Sujet As String, ByVal Corps As String, ByVal PiecesJointes As String, ByVal Repertoire As String) As MimeMessage
        Dim Message As New MimeMessage
        Message.From.Add(MailboxAddress.Parse(Expediteur))
        For Each Adresse As String In Destinataires.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            Message.To.Add(MailboxAddress.Parse(Adresse.Trim))
        Next
        For Each Adresse As String In Copies.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            Message.Cc.Add(MailboxAddress.Parse(Adresse.Trim))
        Next
        Message.Subject = Sujet
        Dim Contenu As New BodyBuilder With {.TextBody = Corps}
        For Each Piece As String In PiecesJointes.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            Contenu.Attachments.Add(If(Path.IsPathRooted(Piece), Piece, Path.Combine(Repertoire, Piece)))
        Next
        Message.Body = Contenu.ToMessageBody()
        Return Message
    End Function

    ''' <summary>
    ''' Sends a message through the MSSante SMTP front end (STARTTLS, login); PiecesJointes are
    ''' files of Repertoire; Accuse other than "" asks for a read receipt to that address. Returns
    ''' "" when sent, else the error text.
    ''' </summary>
    Public Function MSSante_Envoyer(ByVal Hote As String, ByVal Login As String, ByVal MotDePasse As String, ByVal Repertoire As String, ByVal Destinataire As String, ByVal Copies As String, ByVal PiecesJointes As String, ByVal Sujet As String, ByVal Corps As String, ByVal Accuse As String) As String
        Try
            Dim Message As MimeMessage = Composer(Login, Destinataire, Copies, Sujet, Corps, PiecesJointes, Repertoire)
            If Accuse <> "" Then Message.Headers.Add("Disposition-Notification-To", Accuse)
            Return Envoyer(Hote, Login, MotDePasse, Message)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Reads the MSSante mailbox over IMAP (SSL, port 993): each message of the inbox is saved as
    ''' "Prefixe&lt;n&gt;.eml" in Repertoire and, when PiecesJointes is not 0, its attachments beside
    ''' it as "Prefixe&lt;n&gt;_&lt;name&gt;". Returns "OK;count;" or the error text.
    ''' </summary>
    Public Function MSSante_Lire(ByVal ServeurImap As String, ByVal Login As String, ByVal MotDePasse As String, ByVal Repertoire As String, ByVal Prefixe As String, ByVal PiecesJointes As Integer) As String
        Dim Hote As String = "", Port As Integer, Securite As SecureSocketOptions
        Serveur(ServeurImap, 993, Hote, Port, Securite)
        Try
            Using Client As New ImapClient
                Client.Connect(Hote, Port, Securite)
                Client.Authenticate(Login, MotDePasse)
                Client.Inbox.Open(MailKit.FolderAccess.ReadOnly)
                For n As Integer = 0 To Client.Inbox.Count - 1
                    Dim Message As MimeMessage = Client.Inbox.GetMessage(n)
                    Message.WriteTo(Path.Combine(Repertoire, Prefixe & (n + 1) & ".eml"))
                    If PiecesJointes <> 0 Then
                        For Each Piece As MimePart In Message.Attachments.OfType(Of MimePart)()
                            Using Flux As FileStream = File.Create(Path.Combine(Repertoire, Prefixe & (n + 1) & "_" & Piece.FileName))
                                Piece.Content.DecodeTo(Flux)
                            End Using
                        Next
                    End If
                Next
                Dim Nombre As Integer = Client.Inbox.Count
                Client.Disconnect(True)
                Return "OK;" & Nombre & ";"
            End Using
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Sends a file by authenticated SMTP; ServeurSmtp is "host;port;SSL;". The file is attached
    ''' with the given content type. Returns "OK" when sent, else "NOK;error".
    ''' </summary>
    Public Function FSE_ENVOI_AUTHENTIFIE(ByVal ServeurSmtp As String, ByVal Login As String, ByVal MotDePasse As String, ByVal Expediteur As String, ByVal Destinataire As String, ByVal Sujet As String, ByVal Fichier As String, ByVal TypeContenu As String, ByVal Corps As String) As String
        Try
            Dim Message As MimeMessage = Composer(Expediteur, Destinataire, "", Sujet, Corps, "", "")
            Dim Contenu As New BodyBuilder With {.TextBody = Corps}
            Contenu.Attachments.Add(Fichier, File.ReadAllBytes(Fichier), ContentType.Parse(TypeContenu))
            Message.Body = Contenu.ToMessageBody()
            Dim Erreur As String = Envoyer(ServeurSmtp, Login, MotDePasse, Message)
            Return If(Erreur = "", "OK", "NOK;" & Erreur)
        Catch ex As Exception
            Return "NOK;" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Sends a message through a webmail SMTP server (STARTTLS on 587, login); a copy of the message
    ''' is saved in Repertoire when one is given. Returns "OK" when sent, else "NOK;error".
    ''' </summary>
    Public Function SendMessagerieWeb(ByVal Hote As String, ByVal Login As String, ByVal MotDePasse As String, ByVal Expediteur As String, ByVal Destinataire As String, ByVal Copies As String, ByVal Sujet As String, ByVal Corps As String, ByVal Repertoire As String) As String
        Try
            Dim Message As MimeMessage = Composer(Expediteur, Destinataire, Copies, Sujet, Corps, "", "")
            If Repertoire <> "" Then Message.WriteTo(Path.Combine(Repertoire, Sujet & ".eml"))
            Dim Erreur As String = Envoyer(Hote, Login, MotDePasse, Message)
            Return If(Erreur = "", "OK", "NOK;" & Erreur)
        Catch ex As Exception
            Return "NOK;" & ex.Message
        End Try
    End Function

    ''' <summary>Asks the software maker's licence service for an attestation; returns its answer.</summary>
    Public Function Demander_Attestation_Shaman(ByVal NumeroPS As String, ByVal Nom As String, ByVal Prenom As String, ByVal Version As String) As String
        Try
            Return New olblicencing.Licencing().DemanderAttestation(NumeroPS & ";" & Nom & ";" & Prenom & ";" & Version)
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
    End Function

    ''' <summary>Registers the user with the software maker's licence service; returns its answer.</summary>
    Public Function RegisterSHAMANUser(ByVal NumeroPS As String, ByVal Nom As String, ByVal Prenom As String, ByVal Version As String) As String
        Try
            Return New olblicencing.Licencing().EnregistrerUtilisateur(NumeroPS & ";" & Nom & ";" & Prenom & ";" & Version)
        Catch ex As Exception
            Return "NOK;" & ex.Message & ";"
        End Try
    End Function

End Class
