' A Windows Forms test bench for card-based calls to remote services. Its handlers pass fixed or
' card-read data either to request builders in this form or to the shared TLSWrapper job, then
' show the returned text in message boxes. demandehistorique and demandeMT parse three
' ';'-separated data blocks into generated request objects and write the request XML under
' SVJob.AppPath. They then attach a user-store certificate chosen by GetCPSCertificatPurPose and
' write the service's response XML beside the request. Form1_Load must run first, because it sets
' the motif and duration file paths that the list loaders, the tree builder and the combo handlers
' open to fill CbSousMotif, CbDuree, DataGridView1 and TreeView1. ADR_FluxCNDA_TEST streams an XML
' response into a typed Reponse_SE_INFO_ADR object and traces every node in ListBox1.
Imports System
Imports System.IO
Imports System.ServiceModel
Imports System.Web
Imports System.Web.Services
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Text
Imports System.Net
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.Schema
Imports System.Xml.Xsl
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports WelnoVik.ServiceAATv2
Imports WelnoVik.ServiceADR
Imports WelnoVik.Aat
Imports System.IO.Compression
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Net.Security
Imports Newtonsoft.Json
Imports System.Drawing

Public Class Form1

    ''' <summary>
    ''' One TLSWrapper instance is shared by every handler that calls job, so whatever state it
    ''' keeps between calls persists from one click to the next. Button9 instead declares its own
    ''' local instance, which shadows this field.
    ''' </summary>
    Dim job As New TLSWrapper
    ''' <summary>
    ''' Feeds three fixed semicolon blocks and a date range to demandehistorique. That method writes
    ''' to its own fixed file names, demandehisto.xml and reponsehisto.xml, under SVJob.AppPath.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim Path As String
        Dim Reponse As String
        Dim BLOC101 As String
        Dim BLOC104 As String
        Dim BLOC1 As String
        Dim DateFrom As Date
        Dim DateTo As Date
        Dim DateValue As String

        Path = SVJob.AppPath & "\hri_demande.xml"
        Reponse = SVJob.AppPath & "\hri_reponse.xml"
        BLOC1 = "0;0;0B1038153;3;22;MEDECIN RPPS-ADELI;VIRGINIE;;;"
        BLOC101 = "T;467129070;202512310000;0;;;A;2501962643002;68;01;349;9881;10;;"
        BLOC104 = "ISSNER;ISSNER;NATACHA;;CNDA;515 CHE DU MAS DE ROCHET;;34170 CASTELNAU LE LEZ;2500162643002;71;200706070000;195019010000;1;0;0;000000000000;000000000000;;"
        ' Assigning a string to a Date variable converts it with the current culture, so these
        ' literals are read as day/month/year only under a culture using that order. They are
        ' converted back to strings when passed to the String parameters of demandehistorique.
        DateFrom = "01/01/2011"
        DateTo = "28/10/2011"
        DateValue = demandehistorique(BLOC101, BLOC104, BLOC1, DateFrom, DateTo, "AM", Path, Reponse, SVJob.AppPath)
        If DateValue = "OK" Then
        End If

    End Sub


    ''' <summary>
    ''' Returns the first certificate in the current user's personal (MY) store whose certificate
    ''' policy matches the identifier selected by Mode ("T" or "R") and Purpose ("AUTH" or "SIGN").
    ''' On any failure it shows a blocking message box and returns Nothing, so every caller must
    ''' test for Nothing before using the result.
    ''' </summary>
    Function GetCPSCertificatPurPose(ByVal Mode As String, ByVal Purpose As String) As X509Certificate2
        Dim Certif1 As New X509Certificate2
        Dim Store As X509Store
        Dim vcoll1 As X509Certificate2Collection
        Dim vcoll As X509Certificate2Collection
        Try
            Store = New X509Store("MY", StoreLocation.CurrentUser)
            ' OpenExistingOnly makes Open throw instead of creating a missing store. The
            ' certificates are copied into vcoll1 before Close, and Find then searches that
            ' in-memory collection, so the store need not stay open during the search.
            Store.Open(OpenFlags.OpenExistingOnly)
            vcoll1 = Store.Certificates
            Store.Close()
            Select Case Mode
                Case "T"
                    Select Case Purpose
                        Case "AUTH"
                            ' validOnly is False, so expired or unchained certificates still
                            ' match; only the policy identifier filters the collection.
                            vcoll = vcoll1.Find(X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.1.1", False)
                        Case "SIGN"
                            vcoll = vcoll1.Find(X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.9.1.1.2.1", False)
                    End Select
                Case "R"
                    Select Case Purpose
                        Case "AUTH"
                            vcoll = vcoll1.Find(X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.1.1", False)
                        Case "SIGN"
                            vcoll = vcoll1.Find(X509FindType.FindByCertificatePolicy, "1.2.250.1.71.3.7.8.1.1.2.1", False)
                    End Select
            End Select
            ' If Mode or Purpose matches none of the cases, vcoll is still Nothing; if the search
            ' finds no certificate, the collection is empty. Either way this index throws, and the
            ' Catch shows the message and returns Nothing.
            Certif1 = vcoll(0)
            Return Certif1
        Catch ex As Exception
            MsgBox("Impossible d'identifier le certificat <" & Purpose & "> de la carte CPS !" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Vérifier que la carte CPS est présente !")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Looks up one certificate by a fixed serial number in the current user's MY store, with
    ''' validOnly False so validity is not checked. The first match is returned. When nothing
    ''' matches, vcoll2(0) throws, a message box is shown and Nothing comes back.
    ''' </summary>
    Function GetCertCPS() As X509Certificate2
        Dim certif As New X509Certificate2
        Dim Store As X509Store
        Dim vcoll As X509Certificate2Collection
        Dim vcoll2 As X509Certificate2Collection
        Dim szNumSerie As String
        Try
            Store = New X509Store("MY", StoreLocation.CurrentUser)
            Store.Open(OpenFlags.OpenExistingOnly)
            vcoll = Store.Certificates
            vcoll2 = vcoll.Find(X509FindType.FindBySerialNumber, "2de35d", False) 'N° série.de la carte pour emission de l'attestation
            certif = vcoll2(0)
            Store.Close()
            szNumSerie = certif.SerialNumber
            Return certif
        Catch ex As Exception
            MsgBox("Impossible d'identifier le n° de série de la carte CPS !" & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Vérifier que la carte CPS est présente !")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds a query from three data blocks and serializes it to demandehisto.xml. It then fetches
    ''' the "T"/"AUTH" certificate, sends the query through an HRITest.HistoriqueRemboursement
    ''' client and serializes the answer to reponsehisto.xml. It returns "OK" on success and "NOK"
    ''' when the certificate lookup fails or the call or response write throws.
    ''' </summary>
    Function demandehistorique(ByVal BLOC101 As String, ByVal BLOC104 As String, ByVal BLOC1 As String, ByVal DateFrom As String, ByVal DateTo As String, ByVal HriSelect As String, ByVal fichierdemande As String, ByVal fichierreponse As String, ByVal rep_fichier As String) As String
        ' A leading ";" is added to each block, so after Split index 0 is an empty string and the
        ' n-th field of the original block sits at index n. For example, "T;123;..." splits into
        ' "", "T", "123", so szBLOC101(1) is "T" and szBLOC101(2) is "123".
        BLOC1 = ";" & BLOC1
        BLOC104 = ";" & BLOC104
        BLOC101 = ";" & BLOC101

        Dim fs As FileStream
        Dim szVariable() As String
        Dim szBLOC104() As String
        Dim szBLOC101() As String
        Dim szSeparateurVariable As String

        Dim szDemande As New HRITest.type_consulterHR


        Dim szCertif As X509Certificate2
        szSeparateurVariable = ";"

        Dim strBLOC1 As String = BLOC1
        ' Consecutive separators produce empty strings, so empty fields keep their positions and
        ' every later index stays stable.
        szVariable = strBLOC1.Split(szSeparateurVariable)
        Dim strBlOC104 As String = BLOC104
        szBLOC104 = strBlOC104.Split(szSeparateurVariable)

        Dim strBLOC101 As String = BLOC101
        szBLOC101 = strBLOC101.Split(szSeparateurVariable)

        Dim dataclient As New DMTITest.type_donneesClient


        szDemande.donneesCPS = New HRITest.type_donnees_CPS
        szDemande.donneesCPS.niveau = "01.00"

        szDemande.donneesCPS.porteur = New HRITest.type_porteur
        ' After the shift, BLOC1 fields 6 and 7 become the bearer's marital name and usual first
        ' name. Fields 3 and 4 become the national identifier value and key, and field 1 becomes
        ' its type. BLOC1 therefore needs at least seven fields, or these indexes throw
        ' IndexOutOfRangeException.
        szDemande.donneesCPS.porteur.nomMarital = szVariable(6)
        szDemande.donneesCPS.porteur.prenomUsuel = szVariable(7)

        szDemande.donneesCPS.porteur.caracteristiquesNationales = New HRITest.type_caracteristiquesNationales
        ' The profession and situation codes are fixed to "0" rather than taken from BLOC1.
        szDemande.donneesCPS.porteur.caracteristiquesNationales.codeMetier = "0"
        szDemande.donneesCPS.porteur.caracteristiquesNationales.codeProfession = "0"
        szDemande.donneesCPS.porteur.caracteristiquesNationales.codeSituationProfessionnelle = "0"
        szDemande.donneesCPS.porteur.caracteristiquesNationales.identifiantNational = New HRITest.type_identifiantNational
        szDemande.donneesCPS.porteur.caracteristiquesNationales.identifiantNational.cle = szVariable(4)
        szDemande.donneesCPS.porteur.caracteristiquesNationales.identifiantNational.Value = szVariable(3)
        szDemande.donneesCPS.porteur.caracteristiquesNationales.identifiantNational.type = szVariable(1)


        ' szAuto(1) declares two elements because VB bounds are inclusive. Only element 0 is
        ' filled, and element 1 stays Nothing.
        Dim szAuto(1) As DMTITest.type_autorisation
        szAuto(0) = New DMTITest.type_autorisation
        szAuto(0).Value = "<NUMERO_AUTORISATION>"
        szAuto(0).type = "04"
        szAuto(0).version = "2.60"
        dataclient.autorisation = szAuto

        szDemande.donneesVitale = New HRITest.type_donnees_vitale
        szDemande.donneesVitale.carte = New HRITest.type_support_carte
        szDemande.donneesVitale.carte.identificationExterne = New DMTV3.type_identification_externe
        Dim numserie As String
        ' Left-pads the card serial from BLOC101 field 2 with zeros to exactly 12 characters, so
        ' "12345" becomes "000000012345". Right keeps the last 12 characters, so a serial longer
        ' than 12 loses characters on the left.
        numserie = Strings.Right("000000000000" & szBLOC101(2), 12)
        szDemande.donneesVitale.carte.identificationExterne.numSerie = numserie
        ' Nature defaults to T. The Select below changes it only for "R" or "D", so any other
        ' value in BLOC101 field 1 leaves T.
        szDemande.donneesVitale.carte.nature = DMTV3.type_nature.T

        Select Case szBLOC101(1)
            Case "T"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.T
            Case "R"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.R
            Case "D"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.D
        End Select


        Dim organisme As New DMTV3.type_organisme
        ' BLOC101 fields 10, 11 and 12 give the regime, caisse and centre codes, and fields 8 and
        ' 9 give the matriculeAssure value and key. The block must have at least 12 fields after
        ' the shift.
        organisme.codeRegime = szBLOC101(10)
        organisme.codeCaisse = szBLOC101(11)
        organisme.codeCentre = szBLOC101(12)
        szDemande.donneesVitale.contratAMO = New DMTV3.type_contratAMO
        szDemande.donneesVitale.contratAMO.organismeAMO = organisme
        szDemande.donneesVitale.contratAMO.matriculeAssure = New DMTV3.type_NIR_cle_required
        szDemande.donneesVitale.contratAMO.matriculeAssure.Value = szBLOC101(8)
        szDemande.donneesVitale.contratAMO.matriculeAssure.cle = szBLOC101(9)

        szDemande.donneesVitale.beneficiaire = New DMTV3.type_beneficiaire
        szDemande.donneesVitale.beneficiaire.identite = New DMTV3.type_identite
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille = New DMTV3.type_nomDetaille
        ' BLOC104 field 2 fills both the family name and the usual name, and field 3 fills the
        ' first name. Fields 9 and 10 become the certified NIR value and key.
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille.nomFamille = szBLOC104(2)
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille.nomUsuel = szBLOC104(2)
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille.prenom = szBLOC104(3)
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie = New DMTV3.type_NIRcertifie
        ' Field 11 must begin with eight digits in the form YYYYMMDD. Left(…,4), Mid(…,5,2) and
        ' Mid(…,7,2) take the year, month and day, and anything after them, such as a time part,
        ' is ignored. CInt throws on non-digits and the Date constructor throws on an impossible
        ' month or day; neither is caught here, so the exception propagates to the caller.
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.dateCertification = New Date(CInt(Strings.Left(szBLOC104(11), 4)), CInt(Mid(szBLOC104(11), 5, 2)), CInt(Mid(szBLOC104(11), 7, 2)))
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.cle = szBLOC104(10)
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.Value = szBLOC104(9)
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance = New DMTV3.type_naissance
        ' The birth date is not converted to a Date: the first eight characters of field 12 are
        ' rearranged into a "YYYY-MM-DD" string without any validity check. Left and Mid do not
        ' throw on a short field; they just return a shorter string.
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance.Value = Strings.Left(szBLOC104(12), 4) & "-" & Mid(szBLOC104(12), 5, 2) & "-" & Mid(szBLOC104(12), 7, 2)
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance.rang = szBLOC104(13)


        szDemande.RequetePersonne = New HRITest.RequetePersonne
        szDemande.RequetePersonne.PGMD_Version = "1.4"
        szDemande.RequetePersonne.PGMD_Profil = "WPSREQ"
        szDemande.RequetePersonne.Profil_Version = "1.7"
        szDemande.RequetePersonne.Fonction = New HRITest.Simple_Code
        ' Fonction starts at "53", and the Select below changes it only by card nature: "R" gives
        ' "9", while "T", "D" and any other value keep "53".
        szDemande.RequetePersonne.Fonction.Value = "53"

        Select Case szBLOC101(1)
            Case "T"
                szDemande.RequetePersonne.Fonction.Value = "53"
            Case "R"
                szDemande.RequetePersonne.Fonction.Value = "9"
            Case "D"
                szDemande.RequetePersonne.Fonction.Value = "53"
        End Select

        szDemande.RequetePersonne.Sujet = New HRITest.RequetePersonneSujet
        szDemande.RequetePersonne.Sujet.Certificat = New HRITest.RequetePersonneSujetCertificat
        Dim PersonneSC As New HRITest.RequetePersonneSujetCertificatObjet
        PersonneSC.Code = "AM"
        ' Varobjet(1) has two slots. Only slot 0 receives the object with code "AM", and slot 1
        ' stays Nothing.
        Dim Varobjet(1) As HRITest.RequetePersonneSujetCertificatObjet
        szDemande.RequetePersonne.Sujet.Certificat.Objet = Varobjet
        szDemande.RequetePersonne.Sujet.Certificat.Objet(0) = PersonneSC

        szDemande.RequetePersonne.Sujet.Certificat.Validite = New HRITest.RequetePersonneSujetCertificatValidite
        szDemande.RequetePersonne.Sujet.Certificat.Validite.Debut = DateFrom
        szDemande.RequetePersonne.Sujet.Certificat.Validite.Fin = DateTo

        ' The request carries today's local date at midnight; the New Date on the previous line is
        ' immediately replaced.
        szDemande.RequetePersonne.Date = New Date
        szDemande.RequetePersonne.Date = Date.Today

        Dim serializerDemande As XmlSerializer
        ' The request is serialized before the certificate lookup and before the call, so
        ' demandehisto.xml exists even when the method returns "NOK". FileMode.Create replaces any
        ' earlier copy.
        serializerDemande = New XmlSerializer(GetType(HRITest.type_consulterHR))
        fs = New FileStream(SVJob.AppPath & "\demandehisto.xml", FileMode.Create)
        serializerDemande.Serialize(fs, szDemande)
        fs.Dispose()

        ' The "T"/"AUTH" pair selects the certificate. A Nothing result, whose message box has
        ' already been shown, makes the method return "NOK" a few lines below.
        szCertif = GetCPSCertificatPurPose("T", "AUTH") 'Certificat porteur de la CPS pour l'authentification

        Dim szRepHistorique As New HRITest.HistoriqueRemboursement

        ' Protocol TLS 1.2 forcé :
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12

        ' ServicePointManager.SecurityProtocol is process-wide, so the setting above also governs
        ' every later HTTPS connection in the process. It stays in effect even when this check
        ' returns "NOK".
        If szCertif Is Nothing Then Return ("NOK")
        ' The certificate is added to the client's ClientCertificates collection so the HTTPS
        ' connection can present it. donneesVitale on the client refers to the same object as
        ' szDemande.donneesVitale; it is not a copy.
        szRepHistorique.ClientCertificates.Add(szCertif)
        szRepHistorique.donneesClient = dataclient
        szRepHistorique.donneesVitale = szDemande.donneesVitale


        Try
            Dim resultat As HRITest.type_consulterHRResponse
            ' Any exception from the call or from writing reponsehisto.xml is caught, shown in a
            ' message box and turned into "NOK", so the caller only ever sees the string.
            resultat = szRepHistorique.ConsulterHistorique(szDemande)
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(GetType(HRITest.type_consulterHRResponse))
            fs = New FileStream(SVJob.AppPath & "\reponsehisto.xml", FileMode.Create)
            serializer.Serialize(fs, resultat)
            fs.Dispose()
            Return ("OK")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Erreur")
            Return ("NOK")
        End Try
    End Function

    ''' <summary>
    ''' Feeds fixed blocks to demandeMT. That method writes to its own fixed names, demandemt.xml
    ''' and reponsedmt.xml, under SVJob.AppPath.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Path As String
        Dim Reponse As String
        Dim BLOC101 As String
        Dim BLOC104 As String
        Dim BLOC1 As String
        Dim DateFrom As Date
        Dim DateTo As Date
        Dim DateValue As String

        Path = SVJob.AppPath & "\dmti_demande.xml"
        Reponse = SVJob.AppPath & "\dmti_reponse.xml"
        BLOC1 = "0;0;0B1038153;3;22;MEDECIN RPPS-ADELI;VIRGINIE;;;"
        ' BLOC1 is assigned twice, and only this second value reaches demandeMT.
        BLOC1 = "0;0;99110234;4;31;GENE;ALAIN;;;"
        BLOC101 = "T;467129070;202512310000;0;;;A;2501962643002;68;01;349;9881;10;;"
        BLOC104 = "ISSNER;ISSNER;NATACHA;;CNDA;515 CHE DU MAS DE ROCHET;;34170 CASTELNAU LE LEZ;2500162643002;71;200706070000;195019010000;1;0;0;000000000000;000000000000;;"
        DateFrom = "01/01/2011"
        DateTo = "28/12/2011"
        DateValue = demandeMT(BLOC101, BLOC104, BLOC1, Path, Reponse, SVJob.AppPath)
        If DateValue = "OK" Then
        End If


    End Sub

    ''' <summary>
    ''' Follows the same flow as demandehistorique, but for a DMTV3.type_teledeclarerMT request sent
    ''' through DMTITest.TeledeclarerMT. It parses the shifted blocks, fills the bearer and card
    ''' data, writes demandemt.xml, loads the "T"/"AUTH" certificate, calls CallTeledeclarerMT and
    ''' writes reponsedmt.xml. It returns "OK" or "NOK" under the same conditions.
    ''' </summary>
    Function demandeMT(ByVal BLOC101 As String, ByVal BLOC104 As String, ByVal BLOC1 As String, ByVal fichierdemande As String, ByVal fichierreponse As String, ByVal rep_fichier As String) As String
        BLOC1 = ";" & BLOC1
        BLOC104 = ";" & BLOC104
        BLOC101 = ";" & BLOC101

        Dim fs As FileStream
        Dim szVariable() As String
        Dim szBLOC104() As String
        Dim szBLOC101() As String
        Dim szSeparateurVariable As String

        Dim szCertif As X509Certificate2
        Dim szDemande As New DMTV3.type_teledeclarerMT

        szSeparateurVariable = ";"

        Dim strBLOC1 As String = BLOC1
        szVariable = strBLOC1.Split(szSeparateurVariable)
        Dim strBlOC104 As String = BLOC104
        szBLOC104 = strBlOC104.Split(szSeparateurVariable)

        Dim strBLOC101 As String = BLOC101
        szBLOC101 = strBLOC101.Split(szSeparateurVariable)


        szDemande.donneesCPS = New DMTV3.type_donnees_CPS
        szDemande.donneesCPS.niveau = "01.00"

        szDemande.donneesCPS.porteur = New DMTV3.type_porteur
        ' Here BLOC1 field 6 goes to nomPatronymique rather than nomMarital. The identifier value
        ' and key (fields 3 and 4) are nested under
        ' situationExercice.situationFacturation.identifiantFacturation instead of a national
        ' identifier.
        szDemande.donneesCPS.porteur.nomPatronymique = szVariable(6)
        szDemande.donneesCPS.porteur.prenomUsuel = szVariable(7)

        Dim SE As New DMTV3.type_situationExercice
        Dim SF As New DMTV3.type_situationFacturation

        Dim ID As New DMTV3.type_identifiantType
        ID.cle = szVariable(4)
        ID.Value = szVariable(3)
        SF.identifiantFacturation = ID
        SE.situationFacturation = SF
        szDemande.donneesCPS.porteur.situationExercice = SE

        Dim dataclient As New DMTITest.type_donneesClient

        Dim szAuto(1) As DMTITest.type_autorisation
        szAuto(0) = New DMTITest.type_autorisation
        szAuto(0).Value = "<NUMERO_AUTORISATION>"
        szAuto(0).type = "04"
        szAuto(0).version = "2.60"
        dataclient.autorisation = szAuto

        szDemande.donneesVitale = New DMTV3.type_donnees_vitale
        szDemande.donneesVitale.carte = New DMTV3.type_support_carte
        szDemande.donneesVitale.carte.identificationExterne = New DMTV3.type_identification_externe
        Dim numserie As String
        numserie = Strings.Right("000000000000" & szBLOC101(2), 12)
        szDemande.donneesVitale.carte.identificationExterne.numSerie = numserie
        szDemande.donneesVitale.carte.nature = DMTV3.type_nature.T

        Select Case szBLOC101(1)
            Case "T"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.T
            Case "R"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.R
            Case "D"
                szDemande.donneesVitale.carte.nature = DMTV3.type_nature.D
        End Select


        Dim organisme As New DMTV3.type_organisme
        organisme.codeRegime = szBLOC101(10)
        organisme.codeCaisse = szBLOC101(11)
        organisme.codeCentre = szBLOC101(12)
        szDemande.donneesVitale.contratAMO = New DMTV3.type_contratAMO
        szDemande.donneesVitale.contratAMO.organismeAMO = organisme
        szDemande.donneesVitale.contratAMO.matriculeAssure = New DMTV3.type_NIR_cle_required
        szDemande.donneesVitale.contratAMO.matriculeAssure.Value = szBLOC101(8)
        szDemande.donneesVitale.contratAMO.matriculeAssure.cle = szBLOC101(9)

        szDemande.donneesVitale.beneficiaire = New DMTV3.type_beneficiaire
        ' Compared with demandehistorique, beneficiaire.porteur is set to "1" and nomUsuel is left
        ' empty. The rest of the BLOC104 mapping and date parsing is identical and throws on the
        ' same malformed fields.
        szDemande.donneesVitale.beneficiaire.porteur = "1"
        szDemande.donneesVitale.beneficiaire.identite = New DMTV3.type_identite
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille = New DMTV3.type_nomDetaille
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille.nomFamille = szBLOC104(2)
        szDemande.donneesVitale.beneficiaire.identite.nomDetaille.prenom = szBLOC104(3)
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie = New DMTV3.type_NIRcertifie
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.dateCertification = New Date(CInt(Strings.Left(szBLOC104(11), 4)), CInt(Mid(szBLOC104(11), 5, 2)), CInt(Mid(szBLOC104(11), 7, 2)))
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.cle = szBLOC104(10)
        szDemande.donneesVitale.beneficiaire.identite.NIRcertifie.Value = szBLOC104(9)
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance = New DMTV3.type_naissance
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance.Value = Strings.Left(szBLOC104(12), 4) & "-" & Mid(szBLOC104(12), 5, 2) & "-" & Mid(szBLOC104(12), 7, 2)
        szDemande.donneesVitale.beneficiaire.identite.dateNaissance.rang = szBLOC104(13)

        Dim serializerDemande As XmlSerializer
        serializerDemande = New XmlSerializer(GetType(DMTV3.type_teledeclarerMT))
        ' The request file is written before the certificate lookup, so demandemt.xml exists even
        ' for a "NOK" result.
        fs = New FileStream(SVJob.AppPath & "\demandemt.xml", FileMode.Create)
        serializerDemande.Serialize(fs, szDemande)
        fs.Dispose()

        szCertif = GetCPSCertificatPurPose("T", "AUTH") 'Certificat porteur de la CPS pour l'authentification
        Dim szRepHPM As New DMTITest.TeledeclarerMT
        ' As in demandehistorique, TLS 1.2 is set process-wide before the Nothing check, so it
        ' applies even when the call is skipped.
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        If szCertif Is Nothing Then Return ("NOK")
        szRepHPM.ClientCertificates.Add(szCertif)
        szRepHPM.donneesClient = dataclient
        szRepHPM.donneesVitale = szDemande.donneesVitale


        Try
            Dim resultat As DMTV3.type_teledeclarerMTResponse
            ' Errors from the call or from writing reponsedmt.xml become a message box and a "NOK"
            ' result.
            resultat = szRepHPM.CallTeledeclarerMT(szDemande)
            Dim serializer As XmlSerializer
            serializer = New XmlSerializer(GetType(DMTV3.type_teledeclarerMTResponse))
            fs = New FileStream(SVJob.AppPath & "\reponsedmt.xml", FileMode.Create)
            serializer.Serialize(fs, resultat)
            fs.Dispose()
            Return ("OK")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Opération abandonnée !", MsgBoxStyle.Critical, "Erreur")
            Return ("NOK")
        End Try

    End Function

    ''' <summary>
    ''' Splits the three blocks like the other request builders, then calls Assembly_MICA.MICA.Init.
    ''' The value stored in Res does not affect the result, which is "OK" whenever Init returns
    ''' without throwing. An exception from Init is not caught here.
    ''' </summary>
    Function demandeAAT(ByVal BLOC101 As String, ByVal BLOC104 As String, ByVal BLOC1 As String, ByVal fichierdemande As String, ByVal fichierreponse As String, ByVal rep_fichier As String) As String
        BLOC1 = ";" & BLOC1
        BLOC104 = ";" & BLOC104
        BLOC101 = ";" & BLOC101

        Dim szVariable() As String
        Dim szBLOC104() As String
        Dim szBLOC101() As String
        Dim szSeparateurVariable As String

        szSeparateurVariable = ";"

        Dim strBLOC1 As String = BLOC1
        szVariable = strBLOC1.Split(szSeparateurVariable)
        Dim strBlOC104 As String = BLOC104
        szBLOC104 = strBlOC104.Split(szSeparateurVariable)

        Dim strBLOC101 As String = BLOC101
        szBLOC101 = strBLOC101.Split(szSeparateurVariable)


        Dim Res As UInt16

        Res = Assembly_MICA.MICA.Init()
        Return ("OK")

    End Function

    ''' <summary>
    ''' Shows the login form modally. The following message box displays Globales.CPSBLOC1 as it
    ''' stands once the dialog has closed.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim NewLogin As frmLogin = New frmLogin
        NewLogin.ShowDialog()
        MsgBox(Globales.CPSBLOC1)
    End Sub

    ''' <summary>
    ''' The modal SVVitale dialog runs first. ControlerCartesInitiales on the shared job then
    ''' returns a ';'-separated string, and its first two fields are shown under the two card
    ''' labels; a result without any ';' makes tstr(1) throw. LireMT is then called with the shared
    ''' Globales and SVJob blocks.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim newvitale As SVVitale = New SVVitale
        newvitale.ShowDialog()
        Dim conti As String
        Dim tstr As String()

        conti = job.ControlerCartesInitiales()
        tstr = conti.Split(";"c)
        MsgBox("Carte CPS : " & tstr(0) & vbCrLf &
               " Carte Vitale : " & tstr(1), MsgBoxStyle.Information, "Cartes Initiales")

        job.LireMT(Globales.CPSBLOC1, Globales.CPSBLOC2, SVJob.BLOC101, SVJob.B104, SVJob.Vitale_Porteur, 0, 0)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
    End Sub

    ''' <summary>
    ''' Sets the application folder and derives the ini, motif and duration file paths from it.
    ''' Charger_Motifs, Charger_Durees, GetDureeArbre and the combo handlers open SVJob.FichierMotif
    ''' or SVJob.FichierDuree, so they depend on this handler having run.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SVJob.AppPath = Application.StartupPath
        Globales.AppIni = SVJob.AppPath & "\Cerfacil.ini"
        SVJob.FichierMotif = SVJob.AppPath & "\listemotifs.xml"
        SVJob.FichierDuree = SVJob.AppPath & "\listedurees.xml"
    End Sub
    ''' <summary>
    ''' Deserializes the motif list file and appends one ValueDescriptionPair (Code, Libelle) per
    ''' motif to the given combo. The combo is not cleared first, so a second call lists every motif
    ''' twice. FileMode.Open throws if the file is missing.
    ''' </summary>
    Sub Charger_Motifs(ByVal Where As ComboBox)
        Dim serializer As XmlSerializer
        serializer = New XmlSerializer(GetType(GetListeMotifsResponse))
        Dim fs As New FileStream(SVJob.FichierMotif, FileMode.Open)
        Dim LesMotifs As GetListeMotifsResponse = CType(serializer.Deserialize(fs), GetListeMotifsResponse)
        'On remplit le combo
        Dim Un As MotifUnique

        For Each Un In LesMotifs.GetListeMotifsReturn
            Where.Items.Add(New ValueDescriptionPair(Un.Code, Un.Libelle))
        Next
        fs.Close()

    End Sub

    ''' <summary>
    ''' Finds each motif whose Identification equals CodeMotif and works on its second-level
    ''' criteria. It lists each criterion's text in the combo and builds a DataTable with one row
    ''' per criterion, bound at the end to DataGridView1. "Rubrique" holds the path from
    ''' ParcoursCritere, and one extra column per duration label holds the matching duration.
    ''' Columns are shared across rows, so a row with no value for a column keeps DBNull there.
    ''' </summary>
    Public Sub Charger_Durees(ByVal Where As ComboBox, CodeMotif As String)

        Dim serializer As XmlSerializer
        serializer = New XmlSerializer(GetType(GetDureesIndicativesResponse))

        Dim fs As New FileStream(SVJob.FichierDuree, FileMode.Open)
        Dim LesDurees As GetDureesIndicativesResponse

        Dim DtDure As New DataTable
        Dim In1 As Integer
        Dim ColIn As Integer
        Dim ColPrec As String
        Dim colNexte As String

        'Note: quand le critère définit les colonnes, n'a pas de critères enfants,
        'Alors, on affiche la colonne avec null comme valeur et on enregistre le critère courant
        'dans le critère précédant.
        DtDure.Columns.Add("Rubrique")
        ColIn = 0
        ColPrec = ""
        colNexte = ""
        ' The combo is cleared while the DataTable is created fresh on each call, so repeated
        ' calls replace the grid's source instead of adding rows.
        Where.Items.Clear()
        ' The whole file is deserialized and the stream closed before any walking, so the handle
        ' is released ahead of the loops.
        LesDurees = CType(serializer.Deserialize(fs), GetDureesIndicativesResponse)
        fs.Close()
        Dim Elm As TypeCritere
        Dim curColPos As TypeCritere
        Dim Valeurs() As String
        Dim Colonnes() As String

        ' Every motif whose Identification matches contributes. A duplicate identification appends
        ' its rows after the earlier ones, and RowBase keeps the indexes aligned with them.
        For Each un As MotifDureesIndicatives In LesDurees.GetDureesIndicativesReturn.MotifDureesIndicatives
            If un.Identification = CodeMotif Then
                ' Each top-level criterion Elm must have a Critere array, because its Length is
                ' read without a Nothing check.
                For Each Elm In un.Critere
                    Dim RowBase As Integer = DtDure.Rows.Count

                    ' First pass: one row per child criterion, in order. The second pass addresses
                    ' rows by this same index, offset by the rows already present, so the two loops
                    ' must keep the same order.
                    For In1 = 0 To Elm.Critere.Length - 1
                        ' Rows.Add with a single value fills only the first column, "Rubrique";
                        ' the second pass fills the duration columns.
                        DtDure.Rows.Add(ParcoursCritere(Elm.Critere(In1)))
                        Where.Items.Add(New ValueDescriptionPair(Elm.Critere(In1).Text, Elm.Critere(In1).Text))

                    Next

                    For In1 = 0 To Elm.Critere.Length - 1
                        ColPrec = ParcoursDuree(Elm.Critere(In1))
                        colNexte = ParcoursColonnesDuree(Elm.Critere(In1))
                        curColPos = PositionDuree(Elm.Critere(In1))
                        ' PositionDuree must return a node here because its Text is read, so each
                        ' child needs a duration somewhere in its walk.
                        ColIn = ColonneExiste(curColPos.Text, DtDure)
                        ' Both strings end with ";", so each Split yields a trailing empty string.
                        ' The loop skips empty names but still advances In2, so names and values
                        ' stay paired by index. For example, "A;B;" and "3semaines;5jours;" pair A
                        ' with 3semaines and B with 5jours.
                        Colonnes = colNexte.Split(";"c)
                        Valeurs = ColPrec.Split(";"c)
                        Dim cur As String
                        Dim In2 As Integer
                        In2 = -1
                        For Each cur In Colonnes
                            In2 = In2 + 1
                            If cur = "" Then Continue For

                            ColIn = ColonneExiste(cur, DtDure)
                            ' A result of -1 from ColonneExiste means the label is new: the column
                            ' is appended and its index is Count - 1.
                            If ColIn = -1 Then
                                DtDure.Columns.Add(cur)
                                ColIn = DtDure.Columns.Count - 1
                            End If

                            ' RowBase + In1 is the row created for this same child in the first
                            ' pass. If a label repeats within one child's walk, the later value
                            ' overwrites the earlier one in that cell.
                            DtDure.Rows(RowBase + In1)(ColIn) = Valeurs(In2)
                        Next

                    Next
                Next
            End If
        Next


        ' The table is bound only after all rows and columns exist, so the grid receives the
        ' finished result in one step.
        DataGridView1.DataSource = DtDure


    End Sub

    ''' <summary>
    ''' Rebuilds the tree for one motif. The root uses CodeMotif as key, LibMotif as text and Tag
    ''' "ROOT". A top-level criterion without children becomes a leaf under the root. A criterion
    ''' with children is not shown itself; its children are expanded by GetDureeFils directly under
    ''' the root.
    ''' </summary>
    Public Sub GetDureeArbre(ByVal Arbo As TreeView, ByVal CodeMotif As String, LibMotif As String)
        Dim serializer As XmlSerializer
        serializer = New XmlSerializer(GetType(GetDureesIndicativesResponse))

        Dim fs As New FileStream(SVJob.FichierDuree, FileMode.Open)
        Dim LesDurees As GetDureesIndicativesResponse

        ' Unlike Charger_Durees, this method closes the stream only at its end, so the file stays
        ' open while the tree is built.
        LesDurees = CType(serializer.Deserialize(fs), GetDureesIndicativesResponse)

        Dim RootNode As TreeNode
        Arbo.Nodes.Clear()
        RootNode = Arbo.Nodes.Add(CodeMotif, LibMotif)
        RootNode.Tag = "ROOT"

        Dim Elm As TypeCritere
        Dim Node As TreeNode
        For Each un As MotifDureesIndicatives In LesDurees.GetDureesIndicativesReturn.MotifDureesIndicatives
            If un.Identification = CodeMotif Then

                For Each Elm In un.Critere
                    If Elm.Critere Is Nothing Then
                        Node = RootNode.Nodes.Add(Elm.Text)
                    Else
                        For i As Integer = 0 To Elm.Critere.Length - 1
                            GetDureeFils(Elm.Critere(i), RootNode)
                        Next
                    End If


                Next

            End If
        Next
        fs.Close()
    End Sub

    ''' <summary>
    ''' Adds one criterion under Pnode, recursing into children. A leaf adds its duration ("Duree
    ''' Unite", so 10 and "jours" give "10 jours") and its text as two sibling nodes. A branch with
    ''' a duration adds a text node containing only that duration, and its children are not visited.
    ''' A branch without a duration hangs its children on Pnode when it has no text, or under a new
    ''' node bearing its text.
    ''' </summary>
    Private Sub GetDureeFils(ByVal it As TypeCritere, ByVal Pnode As TreeNode)
        If it.Critere Is Nothing Then
            If Not (it.DureeIndicative Is Nothing) Then
                Pnode.Nodes.Add(it.DureeIndicative.Duree & " " & it.DureeIndicative.Unite)
            End If
            If Not it.Text Is Nothing Then
                Pnode.Nodes.Add(it.Text)
            End If
        Else
            If Not (it.DureeIndicative Is Nothing) Then
                Dim Nchild As TreeNode
                Nchild = Pnode.Nodes.Add(it.Text)
                Nchild.Nodes.Add(it.DureeIndicative.Duree & " " & it.DureeIndicative.Unite)
            Else
                If it.Text Is Nothing Then
                    For i As Integer = 0 To it.Critere.Length - 1
                        GetDureeFils(it.Critere(i), Pnode)
                    Next
                Else
                    Dim NChild As TreeNode
                    NChild = Pnode.Nodes.Add(it.Text)
                    For i As Integer = 0 To it.Critere.Length - 1
                        GetDureeFils(it.Critere(i), NChild)
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the "Rubrique" label. A node with a duration returns just its Text. Otherwise the
    ''' label starts from its Text, and each grandchild without a duration appends "&gt;" plus its
    ''' own recursive label; the children in between never contribute text. Example: A has no
    ''' duration, child B, and grandchildren C (no duration) and D (duration); the result is "A&gt;"
    ''' followed by C's label.
    ''' </summary>
    Function ParcoursCritere(it As TypeCritere) As String
        Dim value As String = ""
        If it.DureeIndicative Is Nothing Then
            value = it.Text
            ' A node without a duration must have a Critere array, and so must each of its
            ' children; For Each or Length on Nothing throws NullReferenceException.
            For Each ch As TypeCritere In it.Critere
                For i As Integer = 0 To ch.Critere.Length - 1
                    If ch.Critere(i).DureeIndicative Is Nothing Then
                        value = value & ">" & ParcoursCritere(ch.Critere(i))
                    End If
                Next
            Next


        Else

            value = it.Text

        End If
        Return value
    End Function
    ''' <summary>
    ''' Lists durations as Duree &amp; Unite followed by ";", so 7 and "jours" give "7jours;". This
    ''' walk must match ParcoursColonnesDuree step for step. If they differ, Charger_Durees pairs
    ''' durations with the wrong column names.
    ''' </summary>
    Function ParcoursDuree(it As TypeCritere) As String
        Dim value As String = ""

        If it.DureeIndicative Is Nothing Then

            ' As in ParcoursCritere, only grandchildren are inspected. A grandchild with a
            ' duration contributes directly, one without is walked recursively, and a child's own
            ' DureeIndicative is never read. Concatenation keeps depth-first order.
            For Each ch As TypeCritere In it.Critere

                For i As Integer = 0 To ch.Critere.Length - 1
                    If ch.Critere(i).DureeIndicative Is Nothing Then
                        value = value & ParcoursDuree(ch.Critere(i))
                    Else
                        value = value & ch.Critere(i).DureeIndicative.Duree & ch.Critere(i).DureeIndicative.Unite & ";"
                    End If
                Next
            Next
        Else
            value = value & it.DureeIndicative.Duree & it.DureeIndicative.Unite & ";"


        End If
        Return value
    End Function
    ''' <summary>
    ''' Produces the column labels that pair with ParcoursDuree. It uses the same two-level walk,
    ''' but each duration node contributes its Text plus ";" instead of its duration, so the k-th
    ''' label names the k-th duration.
    ''' </summary>
    Function ParcoursColonnesDuree(it As TypeCritere) As String
        Dim value As String = ""

        If it.DureeIndicative Is Nothing Then

            For Each ch As TypeCritere In it.Critere

                For i As Integer = 0 To ch.Critere.Length - 1
                    If ch.Critere(i).DureeIndicative Is Nothing Then
                        value = value & ParcoursColonnesDuree(ch.Critere(i))
                    Else
                        value = value & ch.Critere(i).Text & ";"
                    End If
                Next
            Next
        Else
            value = value & it.Text & ";"


        End If
        Return value
    End Function

    ''' <summary>
    ''' Returns a branch's durations, each preceded by ";". Two grandchildren with 7/jours and
    ''' 14/jours give ";7jours;14jours", a node with its own duration returns it without a
    ''' separator, and Nothing gives "". A nested result is appended after its own ";", so deeper
    ''' branches produce ";;". Each child's text is shown in a modal message box during the walk, so
    ''' the call waits for the user.
    ''' </summary>
    Public Function ParcoursDureeBranche(ByVal it As TypeCritere) As String
        Dim value As String = ""
        If it Is Nothing Then Return ""
        If it.DureeIndicative Is Nothing Then

            For Each ch As TypeCritere In it.Critere
                MsgBox(ch.Text)
                For i As Integer = 0 To ch.Critere.Length - 1
                    If ch.Critere(i).DureeIndicative Is Nothing Then
                        value = value & ";" & ParcoursDureeBranche(ch.Critere(i))
                    Else
                        value = value & ";" & ch.Critere(i).DureeIndicative.Duree & ch.Critere(i).DureeIndicative.Unite

                    End If
                Next
            Next
        Else
            value = it.DureeIndicative.Duree & it.DureeIndicative.Unite


        End If


        Return value

    End Function

    ''' <summary>
    ''' Returns the first node carrying a duration, in the same walk order as ParcoursDuree. That is
    ''' the node itself when it has a duration; otherwise it is the first grandchild with one, found
    ''' by descending through grandchildren without one. When nothing is found, the function value
    ''' remains Nothing.
    ''' </summary>
    Public Function PositionDuree(ByVal it As TypeCritere) As TypeCritere

        If it.DureeIndicative Is Nothing Then

            For Each ch As TypeCritere In it.Critere

                For i As Integer = 0 To ch.Critere.Length - 1
                    If ch.Critere(i).DureeIndicative Is Nothing Then
                        PositionDuree = PositionDuree(ch.Critere(i))
                        If PositionDuree IsNot Nothing Then Return PositionDuree
                    Else
                        PositionDuree = ch.Critere(i)
                        Return PositionDuree

                    End If
                Next
            Next
        Else
            PositionDuree = it


        End If
    End Function
    ''' <summary>
    ''' Searches the columns linearly for an exact ColumnName match using VB's = comparison. It
    ''' returns the zero-based index, or -1 when no column has that name. In Charger_Durees column 0
    ''' is "Rubrique", so a duration label "Rubrique" would target that column.
    ''' </summary>
    Public Function ColonneExiste(ByVal NomColonne As String, ByVal Dt As DataTable) As Integer
        For In1 As Integer = 0 To Dt.Columns.Count - 1
            If Dt.Columns(In1).ColumnName = NomColonne Then Return In1
        Next
        Return -1
    End Function


    Private Sub CbMotifs_DataSourceChanged(sender As Object, e As EventArgs) Handles CbMotifs.DataSourceChanged

    End Sub

    ''' <summary>
    ''' When a motif is chosen, both dependent combos are emptied and the motif file is read again.
    ''' The sub-motifs of the matching code are then listed as ValueDescriptionPair items. A
    ''' SelectedItem of Nothing makes the .Value access throw.
    ''' </summary>
    Private Sub CbMotifs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbMotifs.SelectedIndexChanged
        CbSousMotif.Items.Clear()
        CbDuree.Items.Clear()
        Dim CodeMotif = CType(CbMotifs.SelectedItem, ValueDescriptionPair).Value

        Dim LibMotif As String = CType(CbMotifs.SelectedItem, ValueDescriptionPair).Description

        Dim serializer As XmlSerializer
        serializer = New XmlSerializer(GetType(GetListeMotifsResponse))
        Dim fs As New FileStream(SVJob.FichierMotif, FileMode.Open)
        Dim LesMotifs As GetListeMotifsResponse = CType(serializer.Deserialize(fs), GetListeMotifsResponse)
        Dim Un As MotifUnique
        For Each Un In LesMotifs.GetListeMotifsReturn

            If Un.Code = CodeMotif Then
                Dim Deux As MotifUnique
                ' ListeSousMotifs must not be Nothing for the matching motif, because For Each
                ' over Nothing throws.
                For Each Deux In Un.ListeSousMotifs
                    CbSousMotif.Items.Add(New ValueDescriptionPair(Deux.Code, Deux.Libelle))
                Next


            End If

        Next

        fs.Close()
    End Sub

    ''' <summary>
    ''' Loads the chosen sub-motif's durations into CbDuree and the grid, then builds its tree in
    ''' TreeView1. Each of the two calls reads the duration file independently and matches the
    ''' sub-motif code against Identification.
    ''' </summary>
    Private Sub CbSousMotif_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CbSousMotif.SelectedIndexChanged
        Dim CodeSousMotif As String
        Dim LibSousMotif As String
        CbDuree.Items.Clear()
        CodeSousMotif = CType(CbSousMotif.SelectedItem, ValueDescriptionPair).Value

        LibSousMotif = CType(CbSousMotif.SelectedItem, ValueDescriptionPair).Description

        Charger_Durees(Me.CbDuree, CodeSousMotif)

        'Arbo
        GetDureeArbre(Me.TreeView1, CodeSousMotif, LibSousMotif)

    End Sub

    Private Sub ElementHost1_ChildChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim webReq As HttpWebRequest

        Dim url As String = "https://qualiflps.services-ps.ameli.fr/lps"
        webReq = DirectCast(WebRequest.Create(url), HttpWebRequest)
        webReq.Method = "POST"
        webReq.ContentType = "application/x-www-form-urlencoded;charset=utf-8"
        Dim B01 As String = "urn:AAT:GetReferentiel."

    End Sub

    Private Sub BtGUID_Click(sender As Object, e As EventArgs) Handles BtGUID.Click
        ' ToString() with no format uses "D": 32 hexadecimal digits grouped 8-4-4-4-12 with
        ' hyphens, 36 characters in all.
        txGUID.Text = System.Guid.NewGuid.ToString()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim result As String = "NOK"

        ' VerifLicence receives a single ';'-separated string. Its text result is shown, and any
        ' exception is reported under the licence-server error title.
        Dim licence As New olblicencing.Licencing
        Try
            result = licence.VerifLicence("SHAMAN;991004249;GENE;ALAIN")
            MsgBox(result)
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "Erreur accès serveur de licences")
        End Try

    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' This local job shadows the form's field, so the call runs on a fresh TLSWrapper that
        ' carries none of the shared instance's state.
        Dim job As New VelraRo.TLSWrapper
        Dim resultRequest As String

        resultRequest = job.VoirADR("E:\_JalneVel\Shaman\reponselireadr.xml")
        MsgBox(resultRequest)

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim ADR As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR = ADR_FluxCNDA_TEST("C:\Users\Utilisateur\Documents\CNDA\TLS\ADRi\CNDA\Package_CNDA_ADR_v1.10.00\Fichiers xml à injecter V1.06\TEST5.22_CAS1.xml")

    End Sub

    ''' <summary>
    ''' Turns an XML file into a Reponse_SE_INFO_ADR by streaming its nodes. Opening elements, with
    ''' the "ns2:" prefix removed, create the matching sub-objects, and text nodes are routed by the
    ''' most recent element name. Repeated groups fill arrays tracked by three counters, and the
    ''' arrays are trimmed at the end.
    ''' </summary>
    Public Function ADR_FluxCNDA_TEST(FichierXML As String) As WelnoVik.ServiceADR.Reponse_SE_INFO_ADR

        Dim xmlfile As XmlReader
        Dim Noeud As String
        Dim Comment As String
        Dim doc As New XmlDocument()
        Dim myStringDoc As String
        Noeud = ""
        Comment = ""
        ' Load parses the whole file first, so a malformed document throws before anything is
        ' listed. The reader then walks the OuterXml string copy.
        doc.Load(FichierXML)
        Dim countDate As Integer
        Dim countCouverture As Integer
        Dim CountAT As Integer
        myStringDoc = doc.OuterXml
        ListBox1.Items.Clear()
        Dim Inf_ADR_Valide As New WelnoVik.ServiceADR.Reponse_SE_INFO_ADR

        xmlfile = XmlReader.Create(New StringReader(myStringDoc))
        ' Each counter starts at -1 and is incremented when its group element opens, so it indexes
        ' the group currently being read. A value of -1 after the loop means the group never
        ' occurred.
        countDate = -1
        countCouverture = -1
        CountAT = -1


        While (xmlfile.Read())


            Select Case xmlfile.NodeType
                Case XmlNodeType.Element

                    ' Noeud keeps the last opened element's name until the next element opens, so
                    ' a text node is matched to its immediately enclosing element. End tags do not
                    ' reset it.
                    Noeud = xmlfile.Name.Replace("ns2:", "")
                    ListBox1.Items.Add("<" & xmlfile.Name & ">")

                    ' Each case writes into an object created by an earlier case, so parents must
                    ' appear before their children. NIRassure needs Assure, and the diagnostic
                    ' fields need CompteRendu; a missing or out-of-order parent throws
                    ' NullReferenceException.
                    Select Case Noeud

                        Case "CompteRendu"
                            Inf_ADR_Valide.CompteRendu = New WelnoVik.ServiceADR.CompteRendu_SE_INFO_ADR
                        Case "BeneficiaireDeSoins"
                            Inf_ADR_Valide.BeneficiaireDeSoins = New WelnoVik.ServiceADR.BeneficiaireDeSoins_SE_INFO_ADR

                            ' The initial capacities are 3 PeriodesDroitsAMO, 7
                            ' PeriodesDeCodeCouverture and 2 AccidentDeTravailDeclare, since VB
                            ' bounds are inclusive. Each array grows when a further occurrence
                            ' appears.
                            Dim Periodes(2) As WelnoVik.ServiceADR.PeriodesDroitsAMO_SE_INFO_ADR
                            ' A later BeneficiaireDeSoins element replaces these arrays but does
                            ' not reset the three counters.
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO = Periodes
                            Dim DC(6) As WelnoVik.ServiceADR.PeriodesDeDroitsCouverture_SE_INFO_ADR
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture = DC
                            Dim AT(1) As WelnoVik.ServiceADR.AccidentDeTravailDeclare_SE_INFO_ADR
                            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare = AT
                        Case "NIRcertifie"
                            Inf_ADR_Valide.BeneficiaireDeSoins.NIRcertifie = New WelnoVik.ServiceADR.Matricule_SE_INFO_ADR
                        Case "SituationAdministrativeAMO"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationAdministrativeAMO = New WelnoVik.ServiceADR.SituationAdministrativeAMO_SE_INFO_ADR

                        ' Comment records which group is open: "Assure",
                        ' "AccidentDetravailDeclare" or "AccidentDeTravailParDefaut". It is never
                        ' cleared on end tags, so it stays set until another of these elements
                        ' opens.
                        Case "Assure"
                            Comment = "Assure"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure = New WelnoVik.ServiceADR.Assure_SE_INFO_ADR
                        Case "NIRassure"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.NIRassure = New WelnoVik.ServiceADR.Matricule_SE_INFO_ADR
                        Case "ServiceAMOFamille"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille = New WelnoVik.ServiceADR.ServiceAMOFamille_SE_INFO_ADR

                        Case "OrganismeAMO"
                            ' OrganismeAMO is created only in the Assure or declared-accident
                            ' context. Under "AccidentDeTravailParDefaut" the object already
                            ' exists, and in any other context nothing is created.
                            Select Case Comment

                                Case "Assure"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.Assure.OrganismeAMO = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR
                                Case "AccidentDetravailDeclare"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).OrganismeAMO = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR

                            End Select


                        Case "SituationParticuliere"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere = New WelnoVik.ServiceADR.SituationParticuliere_SE_INFO_ADR
                        Case "PeriodesDroitsAMO"
                            countDate = countDate + 1
                            ' ReDim Preserve grows the array by exactly one slot when the counter
                            ' passes the upper bound. A fourth PeriodesDroitsAMO makes countDate
                            ' 3, above UBound 2, so the array becomes four elements and keeps the
                            ' first three.
                            If countDate > UBound(Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO) Then ReDim Preserve Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate)
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate) = New WelnoVik.ServiceADR.PeriodesDroitsAMO_SE_INFO_ADR

                        Case "PeriodesDeCodeCouverture"
                            countCouverture = countCouverture + 1
                            ' Coverage periods grow the same way: the eighth occurrence sets
                            ' countCouverture to 7, above UBound 6.
                            If countCouverture > UBound(Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture) Then ReDim Preserve Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture)
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture) = New WelnoVik.ServiceADR.PeriodesDeDroitsCouverture_SE_INFO_ADR
                        ' This case matches "AccidentDetravailDeclare" with a lower-case t. The
                        ' same string is stored in Comment and tested in the OrganismeAMO and code
                        ' cases.
                        Case "AccidentDetravailDeclare"
                            Comment = "AccidentDetravailDeclare"
                            CountAT = CountAT + 1
                            If CountAT > UBound(Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare) Then ReDim Preserve Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT)
                            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT) = New WelnoVik.ServiceADR.AccidentDeTravailDeclare_SE_INFO_ADR
                        Case "OrganismeComplementaire"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire = New WelnoVik.ServiceADR.OrganismeComplementaire_SE_INFO_ADR


                        Case "ContratComplementaireEnGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU = New WelnoVik.ServiceADR.ContratComplementaireEnGU_SE_INFO_ADR

                        Case "PeriodesDeDroitsEnGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU = New WelnoVik.ServiceADR.PeriodesDeDroitsEnGU_SE_INFO_ADR

                        Case "GarantiesComplementairesEnGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU = New WelnoVik.ServiceADR.GarantiesComplementairesEnGU_SE_INFO_ADR

                        ' AccidentDeTravailParDefaut uses the OrganismeAMO type itself, so the
                        ' organisation codes below are written straight onto it.
                        Case "AccidentDeTravailParDefaut"
                            Comment = "AccidentDeTravailParDefaut"
                            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailParDefaut = New WelnoVik.ServiceADR.OrganismeAMO_SE_INFO_ADR

                        Case Else

                    End Select
                ' Only XmlNodeType.Text is handled. CDATA and whitespace nodes fall through the
                ' outer Select, so they are neither stored nor listed.
                Case XmlNodeType.Text
                    Select Case Noeud
                        Case "DatedelaReponse"
                            Inf_ADR_Valide.DatedelaReponse = xmlfile.Value
                        Case "DatedelaReference"
                            Inf_ADR_Valide.DatedeReference = xmlfile.Value
                        Case "CodeduDiagnostic"
                            Inf_ADR_Valide.CompteRendu.CodeduDiagnostic = xmlfile.Value
                        Case "LibelleduDiagnostic"
                            Inf_ADR_Valide.CompteRendu.LibelleduDiagnostic = xmlfile.Value
                        Case "NomUsuel"
                            Inf_ADR_Valide.BeneficiaireDeSoins.NomUsuel = xmlfile.Value
                        Case "NomdeFamille"
                            Inf_ADR_Valide.BeneficiaireDeSoins.NomdeFamille = xmlfile.Value
                        Case "Prenom"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Prenom = xmlfile.Value
                        Case "Num"
                            ' Num and Cle go to NIRassure while Comment is "Assure", and to
                            ' NIRcertifie otherwise. Because Comment persists, a Num read after
                            ' the Assure group but before another context element still goes to
                            ' NIRassure.
                            If Comment = "Assure" Then
                                Inf_ADR_Valide.BeneficiaireDeSoins.Assure.NIRassure.Num = xmlfile.Value
                            Else
                                Inf_ADR_Valide.BeneficiaireDeSoins.NIRcertifie.Num = xmlfile.Value
                            End If

                        Case "Cle"
                            If Comment = "Assure" Then
                                Inf_ADR_Valide.BeneficiaireDeSoins.Assure.NIRassure.Cle = xmlfile.Value
                            Else
                                Inf_ADR_Valide.BeneficiaireDeSoins.NIRcertifie.Cle = xmlfile.Value
                            End If
                        Case "DatedeCertificationduNIR"
                            Inf_ADR_Valide.BeneficiaireDeSoins.DatedeCertificationduNIR = xmlfile.Value
                        Case "DatedeNaissance"
                            Inf_ADR_Valide.BeneficiaireDeSoins.DatedeNaissance = xmlfile.Value
                        Case "AdresseLigne2"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Adresseligne2 = xmlfile.Value
                        Case "AdresseLigne3"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Adresseligne3 = xmlfile.Value
                        Case "AdresseLigne4"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Adresseligne4 = xmlfile.Value
                        Case "AdresseLigne5"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Adresseligne5 = xmlfile.Value
                        Case "AdresseLigne6"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Adresseligne6 = xmlfile.Value
                        Case "RangDeNaissance"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationAdministrativeAMO.RangDeNaissance = xmlfile.Value
                        Case "CodeQualite"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeQualite = xmlfile.Value
                        Case "CodeExistenceDeclarationMTt"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationAdministrativeAMO.CodeExistenceDeclarationdeMTt = xmlfile.Value
                        Case "CodeGestionAMassure"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.CodeGestionAMassure = xmlfile.Value
                        Case "CodeServiceAMOfamille"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille.CodeServiceAMOfamille = xmlfile.Value
                        Case "DatedeDebutdeServiceAMOfamille"
                            ' Setting each …Specified flag to True makes XmlSerializer emit the
                            ' matching optional value when the object is serialized; without it
                            ' the value is omitted.
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamille = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedeDebutdeServiceAMOfamilleSpecified = True
                        Case "DatedefindeServiceAMOfamille"
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamille = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.Assure.ServiceAMOFamille.DatedefindeServiceAMOfamilleSpecified = True
                        Case "CodeRegime"
                            ' The regime, caisse, centre and presentation codes go to whichever
                            ' OrganismeAMO Comment designates. For "AccidentDetravailDeclare" that
                            ' is the entry at CountAT, the latest accident group opened.
                            Select Case Comment

                                Case "Assure"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeRegime = xmlfile.Value
                                Case "AccidentDetravailDeclare"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).OrganismeAMO.CodeRegime = xmlfile.Value
                                Case "AccidentDeTravailParDefaut"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeRegime = xmlfile.Value
                            End Select
                        Case "CodeCaisseGestionnaire"
                            Select Case Comment

                                Case "Assure"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCaisseGestionnaire = xmlfile.Value
                                Case "AccidentDetravailDeclare"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).OrganismeAMO.CodeCaisseGestionnaire = xmlfile.Value
                                Case "AccidentDeTravailParDefaut"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCaisseGestionnaire = xmlfile.Value
                            End Select
                        Case "CodeCentreGestionnaire"
                            Select Case Comment

                                Case "Assure"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.Assure.OrganismeAMO.CodeCentreGestionnaire = xmlfile.Value
                                Case "AccidentDetravailDeclare"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).OrganismeAMO.CodeCentreGestionnaire = xmlfile.Value
                                Case "AccidentDeTravailParDefaut"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodeCentreGestionnaire = xmlfile.Value

                            End Select
                        Case "CodePresentationSupportAMO"
                            Select Case Comment

                                Case "Assure"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.Assure.OrganismeAMO.CodePresentationSupportAMO = xmlfile.Value
                                Case "AccidentDetravailDeclare"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).OrganismeAMO.CodePresentationSupportAMO = xmlfile.Value
                                Case "AccidentDeTravailParDefaut"
                                    Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailParDefaut.CodePresentationSupportAMO = xmlfile.Value
                            End Select

                        Case "CodeSituationParticuliere"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.CodeSituationParticuliere = xmlfile.Value
                        Case "DatedeDebutdelaSituationParticuliere"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliere = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.DatedeDebutdelaSituationParticuliereSpecified = True
                        Case "DatedeFindelaSituationParticuliere"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliere = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.DatedeFindelaSituationParticuliereSpecified = True
                        Case "CodeSupportSituationParticuliere"
                            Inf_ADR_Valide.BeneficiaireDeSoins.SituationParticuliere.CodeSupportSituationParticuliere = xmlfile.Value

                        Case "DatedeDebutdeDroitsAMO"
                            ' These fields write into the entry at countDate or countCouverture. A
                            ' date element outside any such group, where the counter is still -1,
                            ' throws IndexOutOfRangeException.
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate).DatedeDebutdeDroitsAMO = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate).DatedeDebutdeDroitsAMOSpecified = True
                        Case "DatedeFindeDroitsAMO"
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate).DatedeFindeDroitsAMO = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO(countDate).DatedeFindeDroitsAMOSpecified = True
                        Case "CodeALD"
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).CodeALD = xmlfile.Value
                        Case "CodeSituation"
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).CodeSituation = xmlfile.Value
                        Case "DatedeDebutdeCouverture"
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).DatedeDebutdeCouverture = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).DatedeDebutdeCouvertureSpecified = True
                        Case "DatedeFindeCouverture"
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).DatedeFindeCouverture = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture(countCouverture).DatedeFindeCouvertureSpecified = True


                        Case "IdentifiantAT"
                            ' IdentifiantAT and its management code go to the latest accident
                            ' entry, the one at CountAT.
                            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).IdentifiantAT = xmlfile.Value
                        Case "CodegestionAssuranceATdeclare"
                            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare(CountAT).CodegestionAssuranceATdeclare = xmlfile.Value

                        Case "CodeModedeGestionComplementaire"
                            ' The complementary fields need OrganismeComplementaire, and the GU
                            ' fields also need ContratComplementaireEnGU and its sub-objects, each
                            ' created when its element opened.
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.CodeModedeGestionComplementaire = xmlfile.Value
                        Case "CodeSupportComplementaire"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.CodeSupportComplementaire = xmlfile.Value

                        ' This spelling and the one a few cases below both store into
                        ' IdentifiantdeOrganismecomplementaireGU.
                        Case "IdentifiantdeOrganismecomplentaireGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismecomplementaireGU = xmlfile.Value

                        Case "CodeGarantiesEffectives"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeGarantiesEffectives = xmlfile.Value
                        Case "CodeIndicateurdetraitementenGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeIndicateurdetraitementenGU = xmlfile.Value
                        Case "TypedeServiceAssocieContratenGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.TypedeServiceAssocieContratenGU = xmlfile.Value
                        Case "IdentifiantdeOrganismecomplementaireGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismecomplementaireGU = xmlfile.Value
                        Case "IdentifiantdeOrganismecomplentaire"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.IdentifiantdeOrganismeComplementaire = xmlfile.Value
                        Case "CodeAiguillageSTSenGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.CodeAiguillageSTSenGU = xmlfile.Value

                        Case "DatedeDebutdesdroitsGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGU = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeDebutdesdroitsGUSpecified = True
                        Case "DatedeFindesdroitsGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGU = xmlfile.Value
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.PeriodesDeDroitsEnGU.DatedeFindesdroitsGUSpecified = True

                        Case "CodeGarantiesComplementairesenGU"
                            Inf_ADR_Valide.BeneficiaireDeSoins.OrganismeComplementaire.ContratComplementaireEnGU.GarantiesComplementairesEnGU.CodeGarantiesComplementairesenGU = xmlfile.Value
                        Case Else

                    End Select
                    ' Every text node is listed whether or not a case matched it, and each end tag
                    ' adds an empty line, so ListBox1 shows the full trace.
                    ListBox1.Items.Add(xmlfile.Value)

                Case XmlNodeType.EndElement
                    ListBox1.Items.Add("")

            End Select

        End While
        'ici on purge les tableaux 

        If CountAT = -1 Then
            ' An unused group becomes Nothing; otherwise its array is cut to counter + 1 elements.
            ' For example, two PeriodesDroitsAMO leave countDate at 1, and the three preallocated
            ' slots shrink to two. BeneficiaireDeSoins must exist here, or these accesses throw.
            Inf_ADR_Valide.BeneficiaireDeSoins.AccidentDeTravailDeclare = Nothing
        Else
            With Inf_ADR_Valide.BeneficiaireDeSoins
                ReDim Preserve .AccidentDeTravailDeclare(CountAT)
            End With

        End If
        If countCouverture = -1 Then
            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDeCodeCouverture = Nothing
        Else
            With Inf_ADR_Valide.BeneficiaireDeSoins
                ReDim Preserve .PeriodesDeCodeCouverture(countCouverture)
            End With

        End If
        If countDate = -1 Then
            Inf_ADR_Valide.BeneficiaireDeSoins.PeriodesDroitsAMO = Nothing
        Else
            With Inf_ADR_Valide.BeneficiaireDeSoins
                ReDim Preserve .PeriodesDroitsAMO(countDate)
            End With

        End If

        Return Inf_ADR_Valide
    End Function

    ''' <summary>
    ''' Reads a file into a byte array sized from its length. Fix truncates and CInt converts, so a
    ''' length above Integer.MaxValue overflows. An empty file gives Dim data(-1), a zero-length
    ''' array. The array is returned after a single Read call.
    ''' </summary>
    Friend Shared Function ReadFile(ByVal fileName As String) As Byte()
        Dim f As New FileStream(fileName, FileMode.Open, FileAccess.Read)
        Dim size As Integer = CInt(Fix(f.Length))
        Dim data(size - 1) As Byte
        size = f.Read(data, 0, size)
        f.Close()
        Return data
    End Function

    ''' <summary>
    ''' Passes a header line and one report line to Generer_Rapport along with an ini path and an
    ''' output path. Each line is a series of "key=value;" pairs. The ListeRejet value nests
    ''' rejection fields separated by "#", with ":" between name and value, "%" inside the
    ''' prestation detail and a closing "|".
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim LigneMSGTestARCCAMO As String = "SYDEMEX;SHAMAN;2.90;TESTCNDA1403;"
        Dim Ligne1 As String = "Facture.NoFacture=000000080;Facture.DateFacture=040416;Facture.TypeFacture=F;Facture.NoLotFacture=032;Facture.DateCreationLot=250917;BeneficiaireSoins.NomUsage=ESSAI;BeneficiaireSoins.Prenom=ALEXANDRE;BeneficiaireSoins.NIRIndividuel.Num=;BeneficiaireSoins.NIRIndividuel.Cle=00;BeneficiaireSoins.DateNaissance=051001;BeneficiaireSoins.RangNaissance=1;Assure.NomPatronymique=ESSAI;Assure.NomUsage=ESSAI;Assure.Prenom=ALAIN;Assure.NIR.Num=1421962965165;Assure.NIR.Cle=96;MontantPayes.MontantRO=00000000P;MontantPayes.MontantRC=;MontantPayes.MontantGlobal=00000000P;VirementBancaire.LibelleVirement=PAIEMENT NUL AMO - ERA;VirementBancaire.DateJourneeComptable=250917;VirementBancaire.OrganismePayeur=A_DETERMINER;IdentifiantPS.NoPS=000000991117292;ListeRejet=Rejet.PartConcernee:O#Rejet.CodeRejet:CODE AMO#Rejet.LibelleRejet:LIBELLE DU REJET AMO#Rejet.NiveauRejet:F#Rejet.DetailPrestationRejet:NaturePrestation%%DateSoins%000000%NoExecutant%000000000|;"
        Dim Ligne2 As String = "Facture.NoFacture=000000082;Facture.DateFacture=040416;Facture.TypeFacture=F;Facture.NoLotFacture=035;Facture.DateCreationLot=111017;BeneficiaireSoins.NomUsage=ESSAI;BeneficiaireSoins.Prenom=ALAINTER;BeneficiaireSoins.NIRIndividuel.Num=;BeneficiaireSoins.NIRIndividuel.Cle=00;BeneficiaireSoins.DateNaissance=011942;BeneficiaireSoins.RangNaissance=1;Assure.NomPatronymique=;Assure.NomUsage=ESSAI;Assure.Prenom=ALAINTER;Assure.NIR.Num=1421962965165;Assure.NIR.Cle=96;MontantPayes.MontantRO=00001610P;MontantPayes.MontantRC=00000000P;MontantPayes.MontantGlobal=00001610P;VirementBancaire.LibelleVirement=;VirementBancaire.DateJourneeComptable=111017;VirementBancaire.OrganismePayeur=A_DETERMINER;IdentifiantPS.NoPS=000000991117292;ListeRejet=Rejet.PartConcernee:C#Rejet.CodeRejet:0490 001#Rejet.LibelleRejet:PAS DE TRAITEMENT   OC - ABSENCE DE CONTRAT VALIDE#Rejet.NiveauRejet:F#Rejet.DetailPrestationRejet:NaturePrestation%%DateSoins%000000%NoExecutant%000000000|;"

        Dim Resultat As String

        Resultat = job.Generer_Rapport(LigneMSGTestARCCAMO, "e:\_jalnevel\shaman\temp\991117292_000000082.ini", "e:\_jalnevel\shaman\temp\rapport.xml", Ligne1, "cesi_pj.test@test.rss.fr", 0)

        MsgBox(Resultat)
    End Sub

    ''' <summary>
    ''' Runs the same card sequence as Button4, ending in DemanderAAT with 0L as the last argument.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim newvitale As SVVitale = New SVVitale
        newvitale.ShowDialog()
        Dim conti As String
        Dim tstr As String()

        conti = job.ControlerCartesInitiales()
        tstr = conti.Split(";"c)
        MsgBox("Carte CPS : " & tstr(0) & vbCrLf &
               " Carte Vitale : " & tstr(1), MsgBoxStyle.Information, "Cartes Initiales AATi")

        job.DemanderAAT(Globales.CPSBLOC1, Globales.CPSBLOC2, SVJob.BLOC101, SVJob.B104, SVJob.Vitale_Porteur, 0L)
    End Sub

    ''' <summary>
    ''' Runs the same card sequence again, then calls DemanderALD with "reponsedemandeald.xml" and
    ''' 1. Its result replaces conti and is not displayed.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim newvitale As SVVitale = New SVVitale
        newvitale.ShowDialog()
        Dim conti As String
        Dim tstr As String()

        conti = job.ControlerCartesInitiales()
        tstr = conti.Split(";"c)

        MsgBox("Carte CPS : " & tstr(0) & vbCrLf &
               " Carte Vitale : " & tstr(1), MsgBoxStyle.Information, "Cartes Initiales ALDi")

        conti = job.DemanderALD(Globales.CPSBLOC1, Globales.CPSBLOC2, SVJob.BLOC101, SVJob.B104, SVJob.Vitale_Porteur, 1, "reponsedemandeald.xml", 0L)
    End Sub

    ''' <summary>
    ''' CheckMICA receives the file name "mica.txt", and its result is converted with CStr for
    ''' display.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim value As String

        value = CStr(job.CheckMICA("mica.txt"))
        MsgBox(value, MsgBoxStyle.Information, "MICA_CHECK")

    End Sub

    ''' <summary>
    ''' Sends one message through job.MSSante_Envoyer with fixed host, account, recipient and CC.
    ''' The subject includes the current long time, so successive sends differ. The returned error
    ''' text is shown.
    ''' </summary>
    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim exped As String
        Dim destinataire As String
        Dim sujet As String
        Dim corps As String
        Dim password As String
        Dim host As String
        Dim login As String
        Dim szLibErreur As String
        Dim attachments As String
        Dim CC As String

        CC = "praticien.test@medecin.formation.mssante.fr,"

        attachments = ""
        destinataire = "praticien.test@medecin.formation.mssante.fr"

        sujet = "message " & Now().ToLongTimeString
        corps = "Corps du message"

        host = "frontsmtp.formation.mssante.fr"
        exped = "praticien.test@medecin.formation.mssante.fr"

        password = "<PASSWORD>"
        login = exped

        szLibErreur = job.MSSante_Envoyer(host, login, password, "e:\_jalnevel\shaman\temp", destinataire, CC, attachments, sujet, corps, "")

        MsgBox(szLibErreur, MsgBoxStyle.Information, "MSSANTE ENVOI")

    End Sub

    ''' <summary>
    ''' Calls job.MSSante_Lire with literal arguments matching the values assigned to the locals
    ''' above, and shows the returned text.
    ''' </summary>
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        Dim host As String
        Dim login As String
        Dim password As String
        Dim repertoire As String
        Dim sep_fichier As String
        Dim attachments As Integer
        Dim szLibErreur As String

        host = "frontimap.formation.mssante.fr"
        login = "praticien.test@medecin.formation.mssante.fr"
        password = "<PASSWORD>"
        repertoire = "e:\_jalnevel\shaman\temp"
        sep_fichier = "mss000"
        attachments = 1

        szLibErreur = job.MSSante_Lire("frontimap.formation.mssante.fr", "praticien.test@medecin.formation.mssante.fr", "<PASSWORD>", "e:\_jalnevel\shaman\temp", "mss000", 1)

        MsgBox(szLibErreur, MsgBoxStyle.Information, "MSSANTE RECEPTION")

    End Sub

    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        Dim szValue As String

        szValue = job.Chiffrer_FICFSE("E:\_JalneVel\Shaman\Temp\5B5C04.FIC", "amo_pj.vn@debug.rss.fr")
        MsgBox(szValue, MsgBoxStyle.Information, "Chiffrer_FICFSE")

    End Sub

    ''' <summary>
    ''' Answering Yes shows the card dialog, shows the ControlerCartesInitiales result and passes
    ''' UseCarte = False. Answering No skips both and passes True. The patient description comes
    ''' from txbulkpatient.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        Dim patientdesc As String
        Dim TraitementValue As String
        Dim UseCarte As Boolean

        patientdesc = txbulkpatient.Text

        If MsgBox("Lire carte Vitale ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "INSi") = MsgBoxResult.Yes Then
            Dim newvitale As SVVitale = New SVVitale
            newvitale.ShowDialog()
            UseCarte = False

            Dim Carte_Initiale As String
            Carte_Initiale = job.ControlerCartesInitiales()
            MsgBox(Carte_Initiale)

        Else
            UseCarte = True
        End If


        TraitementValue = job.DemanderINS(False, UseCarte, Globales.CPSBLOC1, Globales.CPSBLOC2, SVJob.BLOC101, SVJob.B104, SVJob.Vitale_Porteur, "reponsedemandeins.xml", patientdesc, "", "")

        MsgBox(TraitementValue, MsgBoxStyle.Information, "DemanderINS")
    End Sub

    ''' <summary>
    ''' Reads back the "reponsedemandeins.xml" name that Button17 passes to DemanderINS, with both
    ''' flags False.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click

        Dim TraitementValue As String
        TraitementValue = job.VoirINS("reponsedemandeins.xml", False, False)

        MsgBox(TraitementValue)


    End Sub

    ''' <summary>
    ''' Calls LDAPCertificat2File once per fixed address and shows each result under that address as
    ''' title.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        Dim TraitementValue As String

        TraitementValue = job.LDAPCertificat2File("amo_pj.reel@reel.rss.fr")
        MsgBox(TraitementValue, MsgBoxStyle.Information, "amo_pj.reel@reel.rss.fr")

        TraitementValue = job.LDAPCertificat2File("amc_pj.reel@reel.rss.fr")
        MsgBox(TraitementValue, MsgBoxStyle.Information, "amc_pj.reel@reel.rss.fr")

    End Sub

    ''' <summary>
    ''' Only .xml files are offered. A cancelled dialog skips the call, and a chosen file goes to
    ''' VoirINS with the first flag True.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        Dim TraitementValue As String
        Dim filechoose As OpenFileDialog

        filechoose = New OpenFileDialog
        filechoose.Filter = "Fichier xml (*.xml)|*.xml"
        If filechoose.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim filename As String
            filename = filechoose.FileName
            TraitementValue = job.VoirINS(filename, True, False)
        End If
    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        Dim TraitementValue As String
        Dim patientdesc As String

        patientdesc = txTraitVerif.Text

        'INS-NIR;TYPE INS;OID AUTORITE AFFECTEUSE; NOM NAISSANCE PATIENT; PRENOMS PATIENT dans l’ordre dans lequel ils apparaissent sur l’acte de naissance (séparés par un ’ ’) ; sexe ; date de naissance; code commune INSEE du lieu de naissance

        TraitementValue = job.VerifierINS(Globales.CPSBLOC1, Globales.CPSBLOC2, "reponseverifins.xml", patientdesc, "")
        MsgBox(TraitementValue, MsgBoxStyle.Information, "Vérification INS")

        'SEXE = M OU F 

    End Sub

    Private Sub txTraitVerif_TextChanged(sender As Object, e As EventArgs) Handles txTraitVerif.TextChanged

    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click
        Dim TraitementValue As String

        TraitementValue = job.MSSante_Annuaire_Recherche("annuaire", "structure", "Sage-Femme", "MAR", "B")
        MsgBox(TraitementValue, MsgBoxStyle.Information, "MSSANTE")

    End Sub

    ''' <summary>
    ''' The first argument packs host, port 465 and security mode "SSL" into one ';'-terminated
    ''' string.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        Dim TraitementValue As String

        TraitementValue = job.FSE_ENVOI_AUTHENTIFIE("smtp.mailsante.orange.fr;465;SSL;", "fse.compte@mail.example", "<PASSWORD>", "fse.compte@mail.example", "destinataire.test@mail.example", "TEST", "c:\windows\galss.ini", "text/plain", "TEST")
        MsgBox(TraitementValue, MsgBoxStyle.Information, "FSE_ENVOI_AUTHENTIFIE")
    End Sub

    ''' <summary>
    ''' Makes two requests to an appointment API. The first fetches a token, with the login, the
    ''' password passed through Globales.passwordEncryptSHA and the API credentials in the query
    ''' string. The second queries events with that token. Each event with a patient becomes one
    ''' line in LRDV: id;agenda;date;start;end;last name;first name;birthday;sex;.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        Dim loginMGR, LoginPasswordMGR, apiIdMGR, apiKeyMGR, RequeteGET As String
        apiIdMGR = "<API_ID>"
        apiKeyMGR = "<API_KEY>"
        loginMGR = "<LOGIN>"
        LoginPasswordMGR = "<PASSWORD>"

        Dim client As WebClient
        Dim strm As System.IO.Stream
        Dim ExistReponse As Boolean
        Dim tabReponse As Object
        Dim urlPrincipal As String
        Dim CountRDV As Integer
        Dim countRDV2 As Integer
        Dim sr, sr2 As StreamReader
        Dim strB As String
        Dim DateHeureFin, DateHeureDebut, strRDVId, strPatientNom, strPatientPrenom, strPatientSexe, strLine As String
        Dim StringRDVBirthDay As String
        Dim StringRDVHeureDebug, StringRDVHeureFin As String
        Dim DateHeureDebug, DateHeureFine As Date
        Dim AgendaId, PatientId As String
        urlPrincipal = "https://mgrendezvous.fr/shaman/api/"

        RequeteGET = urlPrincipal & "token?login=" & loginMGR & "&pwd=" & Globales.passwordEncryptSHA(LoginPasswordMGR) & "&api_id=" & apiIdMGR & "&api_key=" & apiKeyMGR

        ' Protocol TLS 1.2 forcé :
        System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12
        client = New WebClient
        ' OpenRead issues a GET and returns the body stream. The same WebClient serves both
        ' requests.
        strm = client.OpenRead(RequeteGET)


        sr = New StreamReader(strm)
        strB = ""
        strB = sr.ReadToEnd()
        sr.Close()
        strm.Close()

        ' DeserializeObject without a type returns a Json.NET token, here a JObject. The
        ' string-keyed lookups below work through late binding, which requires Option Strict Off.
        tabReponse = JsonConvert.DeserializeObject(strB)

        Dim jeton As String



        ' A missing "token" key yields Nothing, and ToString then throws; this is not caught.
        jeton = tabReponse("token").ToString()
        RequeteGET = urlPrincipal & "events?filter[0][field]=start_date&filter[0][value]=2020-11-25&filter[0][comp]=%3E%3D&filter[1][field]=start_date&filter[1][value]=2020-12-05&filter[1][comp]=%3C%3D&token=" & jeton

        RequeteGET = urlPrincipal & "events?filter[0][field]=created&filter[0][value]=2020-11-25&filter[0][comp]=%3E%3D&token=" & jeton
        ' Only this last assignment of RequeteGET is sent. It filters on created and modified both
        ' being on or after the given day, where %3E%3D is the URL encoding of ">=".
        RequeteGET = urlPrincipal & "events?filter[0][field]=created&filter[0][value]=2020-11-25&filter[0][comp]=%3E%3D&filter[1][field]=modified&filter[1][value]=2020-11-25&filter[1][comp]=%3E%3D&token=" & jeton

        strm = client.OpenRead(RequeteGET)

        sr2 = New StreamReader(strm)
        strB = sr2.ReadToEnd()
        sr2.Close()
        strm.Close()

        tabReponse = JsonConvert.DeserializeObject(strB)

        CountRDV = 0
        ExistReponse = False

        LRDV.Items.Clear()
        ' No count is read from the response. Entries are fetched by index until a lookup throws,
        ' which ends the loop, so an exception on one malformed entry also drops every entry after
        ' it.
        While Not ExistReponse
            Dim Libelle As String

            Try
                Libelle = tabReponse("result")(CountRDV)("text").ToString()
                DateHeureDebut = tabReponse("result")(CountRDV)("start_date").ToString()
                DateHeureFin = tabReponse("result")(CountRDV)("end_date").ToString()
                AgendaId = tabReponse("result")(CountRDV)("agenda_id").ToString()
                PatientId = tabReponse("result")(CountRDV)("patient_id").ToString()
                strRDVId = tabReponse("result")(CountRDV)("id").ToString()
                ' An entry whose "patient" lookup returns Nothing is skipped but still counted, so
                ' the next index is tried.
                If Not (tabReponse("result")(CountRDV)("patient") Is Nothing) Then
                    strPatientNom = tabReponse("result")(CountRDV)("patient")("lastname").ToString()
                    strPatientPrenom = tabReponse("result")(CountRDV)("patient")("firstname").ToString()
                    StringRDVBirthDay = tabReponse("result")(CountRDV)("patient")("birthday").ToString()
                    strPatientSexe = tabReponse("result")(CountRDV)("patient")("sexe").ToString()

                    DateHeureDebug = Date.Parse(DateHeureDebut)
                    DateHeureFine = Date.Parse(DateHeureFin)

                    ' Times are formatted as two-digit hour, "h", two-digit minute, so 9:05 gives
                    ' "09h05". Date.Parse above uses the current culture.
                    StringRDVHeureDebug = DateHeureDebug.Hour.ToString("00") & "h" & DateHeureDebug.Minute.ToString("00")
                    StringRDVHeureFin = DateHeureFine.Hour.ToString("00") & "h" & DateHeureFine.Minute.ToString("00")

                    strLine = strRDVId & ";" & AgendaId & ";" & DateHeureDebug.ToShortDateString() & ";" & StringRDVHeureDebug & ";" & StringRDVHeureFin & ";" & strPatientNom & ";" & strPatientPrenom & ";" & StringRDVBirthDay & ";" & strPatientSexe & ";"
                    LRDV.Items.Add(strLine)
                End If

            Catch ex As Exception
                ExistReponse = True
            End Try
            CountRDV = CountRDV + 1
        End While
        countRDV2 = CountRDV

    End Sub

    ''' <summary>
    ''' Calls the partner appointments endpoint with a token in the query string and two custom
    ''' headers. Each header carries Base64 of ASCII bytes: "Login" holds LoginPassword and
    ''' "Password" holds login_Password, so "ab" would become "YWI=". P is reassigned three times,
    ''' and only urlAdrsApp plus "?" and the token is requested.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        Dim urlAdrs, urlAdrsApp, LoginName, LoginPassword As String
        Dim login_Password, JsonToken As String
        urlAdrs = "https://api-test.dokiliko.com/partner/shaman/<PARTNER_ID>/hl7"
        urlAdrsApp = "https://api-test.dokiliko.com/partner/shaman/<PARTNER_ID>/appointments"
        LoginName = "admin.test@mail.example"
        LoginPassword = "utilisateur.test@mail.example"
        login_Password = "<PASSWORD>"
        JsonToken = "SSOToken=<SSO_TOKEN>"

        Dim client As WebClient
        Dim strm As System.IO.Stream
        Dim sr As StreamReader
        Dim repHL7 As String
        Dim P As String
        Dim bytesLoginName, bytesLoginpassword As Byte()
        Dim base64LoginName, base64LoginPassword As String

        P = urlAdrs
        P = "http://shaman-pro-test.dokiliko.com"
        P = urlAdrsApp & "?" & JsonToken
        client = New WebClient

        bytesLoginName = System.Text.Encoding.ASCII.GetBytes(LoginPassword)
        base64LoginName = System.Convert.ToBase64String(bytesLoginName)

        bytesLoginpassword = System.Text.Encoding.ASCII.GetBytes(login_Password)
        base64LoginPassword = System.Convert.ToBase64String(bytesLoginpassword)

        client.Headers.Add("Login", base64LoginName)
        client.Headers.Add("Password", base64LoginPassword)

        strm = client.OpenRead(P)

        sr = New StreamReader(strm)
        repHL7 = ""
        repHL7 = sr.ReadToEnd()
        sr.Close()
        strm.Close()


    End Sub

    ''' <summary>
    ''' Sends one message through job.SendMessagerieWeb with an empty temporary directory, and shows
    ''' the result converted by CStr.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Dim result As String
        Dim tempdir As String
        tempdir = ""

        result = CStr(job.SendMessagerieWeb("smtp-mail.outlook.com", "utilisateur.test@mail.example", "<PASSWORD>", "utilisateur.test@mail.example", "destinataire.test@mail.example", "", "SendMessagerieWeb", "Test Outlook / Hotmail MSG", tempdir))
        MsgBox(result, MsgBoxStyle.Information, "Test SendImapMSG")

    End Sub

    ''' <summary>
    ''' The attestation request's returned text is stored in response and not displayed.
    ''' </summary>
    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        Dim response As String


        response = job.Demander_Attestation_Shaman("991004219", "GENE", "ALAIN", "3.50")
    End Sub

    ''' <summary>
    ''' Shows the text returned by the registration call.
    ''' </summary>
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        Dim response As String


        response = job.RegisterSHAMANUser("991122151", "LIBRE", "MAX", "3.50.00")
        MsgBox(response, MsgBoxStyle.Information, "Test RegisterSHAMANUser")


    End Sub
End Class
