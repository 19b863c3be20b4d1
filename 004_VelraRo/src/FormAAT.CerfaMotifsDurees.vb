' Builds the motif menu from a serialized motif list, shows a table of indicative durations for
' the chosen motif, and writes the form's selections into the fields of a PDF template. At load,
' the ini path is set, the card and referential steps run, and Charger_Motifs fills MenuMotif.
' Every menu item calls ChoixMotif, which stores the chosen item's Tag in BtMotif.Tag and loads
' the duration table through Charger_Durees. The Parcours helpers walk the same TypeCritere tree
' in the same order, so their outputs line up field by field. AAT_PDF later reads BtMotif.Tag, the
' combo boxes, the date pickers and the SVJob card strings, and stamps them into a flattened
' output PDF, while GetCallbackPDF obtains an output name through an ini-file exchange with a
' callback.
Option Strict Off
Option Explicit On
Imports Chilkat
Imports System.Xml.Serialization
Imports WelnoVik.ServiceAATv2
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO

Partial Public Class FormAAT
    Inherits System.Windows.Forms.Form

    'PROCEDURE DE REMPLISSAGE DE L'AAT
    Public Sub AAT_PDF(ByVal PdfIn As String, ByVal PdfOut As String)
        Dim Benef() As String
        Dim Prescripteur() As String
        Dim [Structure]() As String
        Dim Assure() As String
        Dim strbenef As String
        Dim stradresse As String
        Dim strprescripteur As String
        Dim strStructure As String

        ' Each SVJob string gets a leading ";" before splitting, so index 0 of every array is
        ' empty and index n holds the n-th semicolon field counted from 1; for example "A;B"
        ' becomes ";A;B" and splits to {"", "A", "B"}, so index 1 is "A".
        strbenef = ";" & SVJob.CPS_B1
        strStructure = ";" & SVJob.CPS_B2
        strprescripteur = ";" & SVJob.Vitale_Beneficiaire
        stradresse = ";" & SVJob.Vitale_Assure

        ' The arrays do not share names with their sources: Prescripteur comes from
        ' SVJob.Vitale_Beneficiaire, Assure from SVJob.Vitale_Assure, Benef from SVJob.CPS_B1 and
        ' [Structure] from SVJob.CPS_B2. Reading an index beyond a source's field count throws
        ' IndexOutOfRangeException.
        Benef = strbenef.Split(";")
        [Structure] = strStructure.Split(";")
        Prescripteur = strprescripteur.Split(";")
        Assure = stradresse.Split(";")

        Dim InputFile As String
        Dim OutputFile As String
        Dim TypeArret As String
        Dim Accident As String
        Dim Grossesse As String
        Dim ALD As String
        Dim TPALD As String
        Dim SansEmploi As String
        Dim Pension As String
        Dim Nature As String
        Dim TPartiel As String
        Dim Fichier As PdfReader
        Dim MyPDF As PdfStamper
        Dim Champ As AcroFields
        Dim TypeTP As String

        InputFile = PdfIn

        OutputFile = PdfOut

        'DONNEES DU CONTEXTE

        TypeArret = CType(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        ' Every combo box read here must have a selected ValueDescriptionPair; with no selection
        ' SelectedItem is Nothing and reading .Value throws.
        Nature = CType(CbNature.SelectedItem, ValueDescriptionPair).Value
        TPartiel = CType(CbTempsPartiel.SelectedItem, ValueDescriptionPair).Value
        ALD = CType(CbALD.SelectedItem, ValueDescriptionPair).Value
        TPALD = CType(CbTPALD.SelectedItem, ValueDescriptionPair).Value
        Grossesse = CType(CbGrossesse.SelectedItem, ValueDescriptionPair).Value
        Accident = CType(CbAccident.SelectedItem, ValueDescriptionPair).Value
        Pension = CType(CbPensionGuerre.SelectedItem, ValueDescriptionPair).Value


        ' The template must carry AcroForm fields with the names used below; iTextSharp's SetField
        ' returns False rather than throwing when a name is missing, so a misnamed field is left
        ' blank without an error.
        Fichier = New PdfReader(InputFile)
        ' FileMode.Create overwrites any existing output file. The stream is closed after
        ' MyPDF.Close, which leaves it open.
        Dim Sortie As New System.IO.FileStream(OutputFile, System.IO.FileMode.Create)
        MyPDF = New PdfStamper(Fichier, Sortie)
        Champ = MyPDF.AcroFields

        ' The registration number, its key and the fund code come from fields 8 to 12 of the
        ' insured card string, counted with the leading empty element; the fund code is the plain
        ' concatenation of three fields.
        Champ.SetField("NIR", Assure(8))
        Champ.SetField("CLE_NIR", Assure(9))
        Champ.SetField("ORGANISME_RATTACHEMENT", (Assure(10) & Assure(11) & Assure(12)))

        'NOM PRENOM BENEFICIAIRE
        If Not Prescripteur(0).Trim = "" Then
            Champ.SetField("NOM_PRENOM_ASSURE", (Prescripteur(0) & " " & Prescripteur(3)))
            Champ.SetField("NOM_PRENOM_BENEFICIAIRE", (Prescripteur(0) & " " & Prescripteur(3)))
        Else
            Champ.SetField("NOM_PRENOM_ASSURE", (Prescripteur(1) & " " & Prescripteur(3)))
            Champ.SetField("NOM_PRENOM_BENEFICIAIRE", (Prescripteur(1) & " " & Prescripteur(3)))
        End If

        ' Address fields are written only when the alternative-address tab is active; otherwise
        ' the template's address fields stay as they are.
        If TabAdresse.SelectedTab Is TabPageAutreAdresse Then
            Champ.SetField("CP_ASSURE", txCP.Text)
            Champ.SetField("VILLE_ASSURE", txVille.Text)
            Champ.SetField("ADRESSE_ASSURE", txVoie.Text)
            Champ.SetField("TEL_ASSURE", txTel.Text)
            Champ.SetField("ESCALIER_ASSURE", txEscalier.Text)
            Champ.SetField("ETAGE_ASSURE", txEtage.Text)
            Champ.SetField("BATIMENT_ASSURE", txBatiment.Text)
            Champ.SetField("CODE_ACCES_ASSURE", txCodeResidence.Text)
        End If

        'BLOC ARRET DE TRAVAIL

        'BLOC A REMPLIR POUR TOUT ARRÊT INITIAL OU PROLONGATION
        'Le champ INITIAL = "I" ; PROLONGATION = "P"
        TypeArret = CType(CbTypeArret.SelectedItem, ValueDescriptionPair).Value
        Select Case TypeArret
            Case "I"
                Champ.SetField("TYPE", "INITIAL")
            Case "P"
                Champ.SetField("TYPE", "PROLONGATION")
                ' For a prolongation, TypeArret is reused to hold the value of CbProlongePar, and
                ' values outside the listed cases are written to TYPE_MEDECIN unchanged.
                TypeArret = CType(CbProlongePar.SelectedItem, ValueDescriptionPair).Value
                Select Case TypeArret
                    Case "MT" 'PAS DANS TABLEAU NOMENCLATURE V2 21/03/2012 - CONDITION SUPPRIMEE
                    Case "5"
                    Case "6"
                    Case "7"
                    Case "8"
                        ' Value "8" is written as AUTRE_CAS, with the free text from txAutreMed as
                        ' its reason.
                        Champ.SetField("TYPE_MEDECIN", "AUTRE_CAS")
                        Champ.SetField("MOTIF_TYPE_MEDECIN_AUTRE", txAutreMed.Text)
                    Case Else
                        Champ.SetField("TYPE_MEDECIN", TypeArret)
                End Select
        End Select

        ' The medical reason is written only when neither ALD nor Grossesse is "OUI". BtMotif.Tag
        ' holds "Code;Codification;precision;" as built by the menu loaders, so index 1 is the
        ' codification; a Tag never set by ChoixMotif would throw at ToString.
        If Not ALD = "OUI" And Not Grossesse = "OUI" Then
            Dim SelectedMotif As String
            Dim TableauMotif() As String
            SelectedMotif = BtMotif.Tag.ToString
            TableauMotif = SelectedMotif.Split(";")
            'CODE MOTIF MEDICAL
            If Not TableauMotif(1) = "999" Then
                ' A codification of "999" leaves CODE_MOTIF_MEDICAL unwritten, while the label on
                ' the next line is still filled.
                Champ.SetField("CODE_MOTIF_MEDICAL", TableauMotif(1))
            End If

            'Libellé du motif médical
            Champ.SetField("LIBELLE_MOTIF_MEDICAL_1", BtMotif.Text)
        End If


        ' The complement text is written in every case, even when the motif block above is
        ' skipped.
        Champ.SetField("LIBELLE_MOTIF_MEDICAL_2", txComplementMotif.Text)

        'INDEMNISATION SUPPLEMENTAIRE

        'PENSIONNE DE GUERRE
        TypeArret = CType(CbPensionGuerre.SelectedItem, ValueDescriptionPair).Value
        Select Case TypeArret
            Case "OUI"
                Champ.SetField("PENSIONNE_GUERRE", "OUI")
            Case "NON" 'QUESTION A POSER DANS LE CONTEXTE POUR REMPLIR LE CHAMP PENSIONNE_GUERRE (OUI/NON)

        End Select

        TypeArret = CType(CbCureThermale.SelectedItem, ValueDescriptionPair).Value
        Champ.SetField("CURE_THERMALE", TypeArret)
        'QUESTION A POSER (CHECKBOX)
        Champ.SetField("PENSIONNE_GUERRE", Pension)

        'ACCIDENT
        TypeArret = CType(CbAccident.SelectedItem, ValueDescriptionPair).Value
        Select Case TypeArret
            Case "OUI"
                Champ.SetField("ACCIDENT_CAUSE_TIERS", "OUI")
                ' Dates are written as ToShortDateString with slashes removed, so a culture whose
                ' short pattern is two-digit day and month plus a four-digit year yields eight
                ' digits; the result follows the current culture.
                Champ.SetField("DATE_ACCIDENT_CAUSE_TIERS", DTAccident.Value.ToShortDateString.Replace("/", ""))
            Case "NON"
                Champ.SetField("ACCIDENT_CAUSE_TIERS", "NON")
        End Select

        'Avec TP de type CONGE ET ARRET TYPE DE TP : TC
        Select Case Nature


            ' Only natures "TC" and "TP" fill the date and duration blocks; any other value skips
            ' them entirely.
            Case "TC"
                'Une date dans "DATE_SIGNATURE" OU "DATE_DEBUT_ARRET" - date correspondant au formulaire signé
                Champ.SetField("DATE_SIGNATURE", DTDEBUTARRET.Value.ToShortDateString.Replace("/", ""))
                'Une date dans "DATE_FIN_ARRET"

                Champ.SetField("DATE_FIN_ARRET", DTFINARRET.Value.ToShortDateString.Replace("/", ""))
                ' DATE_FIN_ARRET_LETTRES takes the long date form in the current culture, with the
                ' month spelled out rather than given as digits.
                Champ.SetField("DATE_FIN_ARRET_LETTRES", DTFINARRET.Value.ToLongDateString)

                'Rapport entre L'ALD et la durée de prescription des arrêts de travail : OUI OU NON
                Champ.SetField("RAPPORT_ALD", ALD)
                'Rapport entre la grossesse et la durée de prescription des arrêts de travail : OUI OU NON
                Champ.SetField("RAPPORT_GROSSESSE", Grossesse)

                ' For exit permissions, OUI writes SORTIES_STANDARD together with its start date,
                ' NON writes only the flag, and any other combo value writes neither.
                TypeTP = CType(CbSortieAuto.SelectedItem, ValueDescriptionPair).Value
                Select Case TypeTP
                    Case "OUI"
                        Champ.SetField("SORTIES_STANDARD", TypeTP)
                        Champ.SetField("DATE_DEBUT_SORTIES_STANDARD", DTSORTIEAUTO.Value.ToShortDateString.Replace("/", ""))

                    Case "NON"
                        Champ.SetField("SORTIES_STANDARD", "NON")
                End Select

                TypeTP = CType(CbRestrictionHoraire.SelectedItem, ValueDescriptionPair).Value
                Select Case TypeTP
                    Case "OUI"
                        Champ.SetField("SORTIES_EXCEPTION", "NON")
                    Case "NON"
                        Champ.SetField("SORTIES_EXCEPTION", "OUI")
                        Champ.SetField("DATE_DEBUT_SORTIES_EXCEPTION", DTSORTIEEXCEPTION.Value.ToShortDateString.Replace("/", ""))

                End Select


                ' Part-time dates and their ALD link are written only when CbTempsPartiel is
                ' "OUI"; in this block the ALD link takes TPALD, not ALD.
                If TPartiel = "OUI" Then
                    Champ.SetField("DATE_DEBUT_TEMPS_PARTIEL", DTDEBUTTP.Value.ToShortDateString.Replace("/", ""))
                    Champ.SetField("DATE_FIN_TEMPS_PARTIEL", DTFINTP.Value.ToShortDateString.Replace("/", ""))

                    Champ.SetField("RAPPORT_ALD_TEMPS_PARTIEL", TPALD)

                End If

                'Avec TP de type THERAPEUTIQUE
            Case "TP"
                ' Under "TP" the part-time period reuses the stoppage pickers: the start date
                ' fills both DATE_SIGNATURE and DATE_DEBUT_TEMPS_PARTIEL, and
                ' RAPPORT_ALD_TEMPS_PARTIEL takes the general ALD value.
                Champ.SetField("DATE_SIGNATURE", DTDEBUTARRET.Value.ToShortDateString.Replace("/", ""))
                Champ.SetField("DATE_DEBUT_TEMPS_PARTIEL", DTDEBUTARRET.Value.ToShortDateString.Replace("/", ""))
                Champ.SetField("DATE_FIN_TEMPS_PARTIEL", DTFINARRET.Value.ToShortDateString.Replace("/", ""))
                Champ.SetField("RAPPORT_ALD_TEMPS_PARTIEL", ALD)

        End Select


        'BLOC IDENTIFICATION DU PRESCRIPTEUR

        Champ.SetField("LIBELLE_IDENTIFICATION_PRATICIEN", Benef(6) & " " & Benef(7))

        ' The practitioner code from index 3 is written only when index 2 is "6" or "8", whereas
        ' the name from indices 6 and 7 is written every time.
        Select Case Benef(2)
            Case "6", "8"
                Champ.SetField("CODE_IDENTIFICATION_PRATICIEN", Benef(3))
        End Select

        ' Both operands are strings, so + concatenates here just like &.
        Champ.SetField("CODE_IDENTIFICATION_STRUCTURE", ([Structure](9) + [Structure](10)))


        'BLOC IDENTIFICATION OU STATUT DU BENEFICIAIRE

        TypeArret = CType(CbStatut.SelectedItem, ValueDescriptionPair).Value
        ' The status code is written unchanged; "SE" then adds the cessation situation and date,
        ' "SA" adds the employer block, and other statuses add nothing more.
        Champ.SetField("STATUT", TypeArret)

        Select Case TypeArret
            Case "SE"
                SansEmploi = CType(CbSansEmploi.SelectedItem, ValueDescriptionPair).Value
                Champ.SetField("SITUATION_CESSATION_ACTIVITE", SansEmploi)
                Champ.SetField("DATE_CESSATION_ACTIVITE", DTSE.Value.ToShortDateString.Replace("/", ""))
            Case "SA"
                Champ.SetField("NOM_EMPLOYEUR", txRaisonSociale.Text)
                Champ.SetField("ADRESSE_EMPLOYEUR", txAdresseEmployeur1.Text)
                Champ.SetField("TEL_EMPLOYEUR", txTelEmployeur.Text)
                Champ.SetField("EMAIL_EMPLOYEUR", txMailEmployeur.Text)
        End Select


        'FERMER FICHIER
        MyPDF.FormFlattening = True
        ' FormFlattening must be set before Close, which writes the output and turns the fields
        ' into static content.
        MyPDF.Close()
        Sortie.Close()
    End Sub
    'FIN PROCEDURE DE REMPLISSAGE DE L'AAT

    Public Function GetCallbackPDF(ByVal Titre As String) As String
        Dim reponse, Etat As String
        Dim aalong As Long
        '
        'Init de la réponse
        Etat = "OFF"
        '
        If SubCallBack <> 0 Then
            ' With a callback registered, the title and an "OFF" marker go to the RESULTAT section
            ' of AppIni, and the callback is invoked through CallWindowProc. The loop then rereads
            ' the FICHIER key until it differs from "OFF", and whatever value replaces the marker
            ' is returned.
            Ecrire_Ini("RESULTAT", "TITRE", Titre, AppIni)
            'Init de la valeur attendu de réponse
            Ecrire_Ini("RESULTAT", "FICHIER", Etat, AppIni)
            'EXEC
            aalong = CallWindowProc(SubCallBack, 1, 2, 3, 4)
            'Attente de modif
            Do While Etat = "OFF"
                Etat = Lire_Ini("RESULTAT", "FICHIER", "OFF", AppIni)
            Loop
            'Retour
            reponse = Etat

        Else
            ' Without a callback the fixed name "AATOUT.PDF" is returned and the ini file is not
            ' touched.
            reponse = "AATOUT.PDF"
        End If
        Return reponse
    End Function

    Private Sub FrmAAT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' AppIni is set first because the ini exchange in GetCallbackPDF writes to and reads from
        ' this path.
        AppIni = SVJob.AppPath & "\Cerfacil.ini"

        CPSVitale_To_Ini()

        'Initialisation CPS
        CPSEmetteur = CPS_GetEmetteur()
        CheckCartes(0)

        Dim ValReturn As String
        ValReturn = CheckandInitReferentielFiles(False)

        Affichage_Init()

        Me.Refresh()

        ' Charger_Motifs runs last, after CheckandInitReferentielFiles, and it reads
        ' SVJob.FichierMotif to fill MenuMotif.
        Charger_Motifs()

    End Sub

    '--------------------------------Gestion du Tableau de durée -----------------------------------------------------------

    Public Function ParcoursColonnesDuree(ByVal it As TypeCritere) As String
        ' Collects the Text of every leaf, meaning a node with DureeIndicative, found below it,
        ' each followed by ";". It descends through it.Critere(i).Critere(k), so each step skips a
        ' level, and a node that is itself a leaf yields only its own Text. Its order matches
        ' ParcoursDuree, so the i-th name lines up with the i-th value.
        Dim critnode As TypeCritere
        Dim detnode As TypeCritere

        Dim k As Integer
        Dim result As String

        result = ""
        If it.DureeIndicative Is Nothing Then
            For Each critnode In it.Critere
                For k = 0 To critnode.Critere.Length - 1
                    detnode = critnode.Critere(k)
                    If detnode.DureeIndicative Is Nothing Then
                        result = result & ParcoursColonnesDuree(detnode)
                    Else
                        result = result & detnode.Text & ";"

                    End If
                Next k
            Next

        Else
            result = result & it.Text & ";"
        End If
        Return result
    End Function


    ''' <summary>
    ''' Uses the same traversal as ParcoursColonnesDuree but emits Duree immediately followed by
    ''' Unite for each leaf. For example, two leaves with Duree 3 and Duree 10, both with Unite "X",
    ''' give "3X;10X;". Only grandchild nodes are visited, never direct children.
    ''' </summary>
    Public Function ParcoursDuree(ByVal it As TypeCritere) As String
        Dim critnode As TypeCritere
        Dim detnode As TypeCritere

        Dim k As Integer
        Dim result As String

        result = ""
        If it.DureeIndicative Is Nothing Then
            For Each critnode In it.Critere
                For k = 0 To critnode.Critere.Length - 1
                    detnode = critnode.Critere(k)
                    If detnode.DureeIndicative Is Nothing Then
                        result = result & ParcoursDuree(detnode)
                    Else
                        result = result & detnode.DureeIndicative.Duree & detnode.DureeIndicative.Unite & ";"
                    End If
                Next k
            Next

        Else
            result = result & it.DureeIndicative.Duree & it.DureeIndicative.Unite & ";"
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds a label from the node's Text followed by "&gt;" and the label of each non-leaf
    ''' grandchild, depth-first, and leaves out leaf grandchildren. For example, a node "A" whose
    ''' grandchildren are non-leaf "B" and leaf "C" gives "A&gt;B", and if B has a non-leaf
    ''' grandchild "D", the result is "A&gt;B&gt;D".
    ''' </summary>
    Public Function ParcoursCritere(ByVal it As TypeCritere) As String
        Dim critnode As TypeCritere
        Dim detnode As TypeCritere

        Dim k As Integer
        Dim result As String

        result = ""
        If it.DureeIndicative Is Nothing Then
            result = it.Text
            For Each critnode In it.Critere
                For k = 0 To critnode.Critere.Length - 1
                    detnode = critnode.Critere(k)
                    If detnode.DureeIndicative Is Nothing Then
                        result = result & ">" & ParcoursCritere(detnode)
                    End If
                Next k
            Next

        Else
            result = it.Text
        End If
        Return result
    End Function
    ''' <summary>
    ''' This returns the first leaf found among the grandchildren, searching below those without a
    ''' duration in order. It returns Nothing when none is found.
    ''' </summary>
    Public Function PositionDuree(ByVal it As TypeCritere) As TypeCritere
        Dim critnode As TypeCritere
        Dim detnode As TypeCritere

        Dim k As Integer
        Dim result As TypeCritere

        If it.DureeIndicative Is Nothing Then
            For Each critnode In it.Critere
                For k = 0 To critnode.Critere.Length - 1
                    detnode = critnode.Critere(k)
                    If detnode.DureeIndicative Is Nothing Then
                        result = PositionDuree(detnode)
                        If result IsNot Nothing Then Return result
                    Else
                        Return critnode.Critere(k)

                    End If
                Next k
            Next

        Else
            Return it
        End If
        Return result
    End Function


    ''' <summary>
    ''' A linear scan returns the index of the first column whose name equals NomColonne exactly, or
    ''' -1 when there is none; Charger_Durees relies on -1 to decide when to create a column.
    ''' </summary>
    Public Function ColonneExiste(ByVal NomColonne As String, ByVal Dt As DataTable) As Integer
        Dim i As Integer
        For i = 0 To Dt.Columns.Count - 1
            If Dt.Columns(i).ColumnName = NomColonne Then
                Return i
            End If
        Next
        Return -1
    End Function

    Public Sub Charger_Durees(ByVal CodeMotif As String)

        Dim TabMotif() As String
        Dim Crit As WelnoVik.ServiceAATv2.TypeCritere
        Dim CritDuree As WelnoVik.ServiceAATv2.TypeCritere
        Dim idCrit As Integer
        Dim idCol As Integer
        Dim k As Integer
        Dim dt As DataTable
        Dim fs As FileStream
        Dim xs As New XmlSerializer(GetType(GetDureesIndicativesResponse))
        Dim retour As GetDureesIndicativesResponse

        Dim strColonne As String
        Dim strValeur As String
        Dim NomCol() As String
        Dim ValCol() As String
        Dim PosCol As Integer

        ' The duration file is opened and deserialized again on each call, and FileMode.Open
        ' throws if the file is absent. CodeMotif is a motif Tag, and only its first field is
        ' compared with each motif's Identification.
        fs = New FileStream(SVJob.FichierDuree, FileMode.Open)


        'ADDCOLUMNS

        dt = New DataTable
        ' Column 0, "Rubrique", holds each row's criterion label. One more column is appended for
        ' each distinct leaf name, in first-seen order, so the table's width depends on the motif.
        dt.Columns.Add("Rubrique")
        idCol = 0
        strValeur = ""
        strColonne = ""

        CbDuree.Items.Clear()

        TabMotif = CodeMotif.Split(";")
        ' Using the FileStream object, Deserialize the 
        ' RootObject object graph back 
        retour = CType(xs.Deserialize(fs), GetDureesIndicativesResponse)
        fs.Close()

        ' If no motif matches, the grid gets a table with only the Rubrique column and no rows,
        ' while LabelDureeIndicative keeps its earlier visibility and Tag.
        For Each motif As MotifDureesIndicatives In retour.GetDureesIndicativesReturn.MotifDureesIndicatives
            If motif.Identification = TabMotif(0) Then
                LabelDureeIndicative.Visible = True
                LabelDureeIndicative.Tag = motif.URL
                For Each Crit In motif.Critere
                    ' RowBase records how many rows earlier criteria added, so row RowBase+k
                    ' belongs to the k-th child of this Crit. For example, a first Crit with 2
                    ' children fills rows 0 and 1, and for the next Crit RowBase is 2, so its
                    ' child 0 lands in row 2.
                    Dim RowBase As Integer = dt.Rows.Count
                    For k = 0 To Crit.Critere.Length - 1

                        'Traitement des colonnes
                        dt.Rows.Add(ParcoursCritere(Crit.Critere(k)))



                        ' Each child's Text serves as both the value and the description of the
                        ' duration choice.
                        CbDuree.Items.Add(New ValueDescriptionPair(Crit.Critere(k).Text, Crit.Critere(k).Text))
                    Next

                    ' Rows are addressed by idCrit, offset by the rows of the earlier Crit, against
                    ' the rows added by the loop above.
                    For idCrit = 0 To Crit.Critere.Length - 1
                        ' The value string and the name string come from the same traversal, so
                        ' splitting both on ";" pairs each leaf name with its duration at the same
                        ' position. The trailing ";" leaves a final empty name, which the check
                        ' below skips.
                        strValeur = ParcoursDuree(Crit.Critere(idCrit))
                        strColonne = ParcoursColonnesDuree(Crit.Critere(idCrit))

                        CritDuree = PositionDuree(Crit.Critere(idCrit))

                        idCol = ColonneExiste(CritDuree.Text, dt)
                        ' Traitement des lignes

                        NomCol = strColonne.Split(";")
                        ValCol = strValeur.Split(";")
                        PosCol = -1


                        ' For each leaf name, the matching column is found or appended and the
                        ' duration is stored in this child's row. A leaf name seen under two
                        ' children shares a single column, and a repeated name within one child
                        ' overwrites the earlier value.
                        For Each NomBloc As String In NomCol
                            PosCol = PosCol + 1
                            If Not NomBloc = "" Then

                                idCol = ColonneExiste(NomBloc, dt)
                                If idCol = -1 Then
                                    'Créer la colonne
                                    dt.Columns.Add(NomBloc)
                                    idCol = dt.Columns.Count - 1
                                End If
                                'Remplir la ligne
                                dt.Rows(RowBase + idCrit)((idCol)) = ValCol(PosCol)
                            End If
                        Next
                    Next
                Next
            End If
        Next

        ' Binding replaces the grid's previous data source on every call.
        DataGridView1.DataSource = dt

    End Sub

    'Affichage du tableau des durées
    'Param :  Affiche au maximum, Réduit à la taille du DataSource, Ferme
    Public Sub Affichage_Tableau(ByVal Mode As String)

        ' "A" sets the expanded heights and "R" or "F" the reduced ones; any other Mode only shows
        ' the button and refreshes the form.
        Select Case Mode
            Case "A"
                GroupDuree.Height = 380
                GroupDuree.Refresh()
                PanelDureeIndicative.Height = 350
                PanelDureeIndicative.Refresh()
                DataGridView1.Height = 300
                BtFermerTableau.Text = "Réduire le tableau"

            Case "R", "F"

                BtFermerTableau.Text = "Agrandir le Tableau"
                DataGridView1.Height = 80
                GroupDuree.Height = 150
                PanelDureeIndicative.Height = 110
                GroupDuree.Refresh()

        End Select
        BtFermerTableau.Visible = True

        Me.Refresh()

    End Sub

    Public Sub ChoixMotif(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim ItemMenu As ToolStripMenuItem

        ItemMenu = CType(sender, ToolStripMenuItem)

        ' Only items without sub-items act as a selection, so clicking a parent item that has
        ' sub-motifs changes nothing.
        If ItemMenu.DropDownItems.Count = 0 Then

            'nettoyage de la page suite a un nouveau contexte

            BtMotif.Text = ItemMenu.Text
            BtMotif.Tag = ItemMenu.Tag
            ' codemotif and libellemotif are form-level fields. A Tag built by the loaders always
            ' contains semicolons, so the Else branch is reached only for items whose Tag is
            ' empty.
            codemotif = BtMotif.Tag.ToString
            libellemotif = BtMotif.Text
            If Not codemotif = "" Then


                'Recherche et affichage du tableau des durées indicatives
                LabelDureeIndicative.Text = "Tableau des durées indicatives : (" & libellemotif & ")"
                Charger_Durees(codemotif)

                If DataGridView1.RowCount > 1 Then
                    Affichage_Tableau("A")
                Else
                    Affichage_Tableau("R")
                End If

                ' The duration panel is hidden when the nature combo is "TP", which also requires
                ' CbNature to have a selection.
                PanelDureeIndicative.Visible = Not (CType(CbNature.SelectedItem, ValueDescriptionPair).Value = "TP")

            Else
                PanelDureeIndicative.Visible = False

            End If

        End If

    End Sub


    Public Sub Charger_SousMotif(ByVal aItemMenu As ToolStripMenuItem, ByVal ACode As String)

        Dim fs As FileStream
        Dim xs As New XmlSerializer(GetType(GetListeMotifsResponse))
        Dim retour As GetListeMotifsResponse

        Dim SousElement As ToolStripMenuItem

        ' The motif file is opened and deserialized again for every top-level item, so building
        ' the menu reads it once plus once per top-level motif. Only the parent whose Code equals
        ' the first Tag field receives sub-items, and only one level of sub-motifs is added.
        fs = New FileStream(SVJob.FichierMotif, FileMode.Open)
        retour = CType(xs.Deserialize(fs), GetListeMotifsResponse)

        Dim TabMotif() As String

        TabMotif = ACode.Split(";")

        ' AFFICHAGE DES MOTIFS
        For Each motifParent As MotifUnique In retour.GetListeMotifsReturn
            If motifParent.Code = TabMotif(0) Then
                For Each motifAfficheur As MotifUnique In motifParent.ListeSousMotifs
                    SousElement = aItemMenu.DropDownItems.Add(motifAfficheur.Libelle, Nothing, AddressOf Me.ChoixMotif)
                    ' Sub-items use the same Tag layout as top-level items, so ChoixMotif,
                    ' Charger_Durees and AAT_PDF treat them alike.
                    SousElement.Tag = motifAfficheur.Code & ";" & motifAfficheur.Codification & ";" & motifAfficheur.NecessitePrecision.ToString.ToLower & ";"

                Next motifAfficheur
            End If


        Next motifParent

        fs.Close()

    End Sub

    Public Sub Charger_Motifs()

        Dim fs As FileStream
        Dim xs As New XmlSerializer(GetType(GetListeMotifsResponse))
        Dim retour As GetListeMotifsResponse
        Dim o As Object

        Dim Element As ToolStripItem

        ' The top-level items are added and this stream is closed before the second loop begins,
        ' since Charger_SousMotif opens its own stream on the same file.
        fs = New FileStream(SVJob.FichierMotif, FileMode.Open)

        ' Using the FileStream object, Deserialize the 
        ' RootObject object graph back 
        retour = CType(xs.Deserialize(fs), GetListeMotifsResponse)


        For Each unMotif As MotifUnique In retour.GetListeMotifsReturn
            Element = MenuMotif.Items.Add(unMotif.Libelle, Nothing, AddressOf Me.ChoixMotif)
            ' The Tag holds Code, Codification and the lower-cased NecessitePrecision, each
            ' followed by ";". For example, a True flag gives "true". AAT_PDF reads field 1 of it
            ' and Charger_Durees reads field 0.
            Element.Tag = unMotif.Code & ";" & unMotif.Codification & ";" & unMotif.NecessitePrecision.ToString.ToLower & ";"
        Next unMotif

        fs.Close()
        For Each o In MenuMotif.Items
            ' o.tag is resolved by late binding on Object, which compiles only because Option
            ' Strict is Off. The cast requires every item in MenuMotif to be a ToolStripMenuItem.
            Charger_SousMotif(CType(o, ToolStripMenuItem), o.tag.ToString)

        Next
    End Sub


End Class
