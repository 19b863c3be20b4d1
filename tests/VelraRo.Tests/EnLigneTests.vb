Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports iTextSharp.text.pdf
Imports VelraRo

''' <summary>The screens' online jobs against the stand-ins, with the test cards.</summary>
<Collection("Teleservices")>
Public Class EnLigneTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds one instance per test, so each test gets a fresh Poste: new card copies, card
    ''' blocks in SVJob, and a timer answering the screens. The "Teleservices" collection shares one
    ''' ServeurTeleservices, which starts the server on port 8090 only if nothing already listens
    ''' there.
    ''' </summary>
    ReadOnly poste As New Poste
    ''' <summary>
    ''' Fields are initialized in declaration order, so poste already exists here; this is the
    ''' folder where PreparerCartes copied vitale.txt.
    ''' </summary>
    ReadOnly dossier As String = poste.Dossier

    Public Sub Dispose() Implements IDisposable.Dispose
        poste.Dispose()
    End Sub

    <Fact>
    Sub LireMT_LeNIRSaisiAvecSaCleDonneLeMedecinDeclare()
        Dim medecin As String = ""
        ' The entry is kept in a variable because the card-less case below reuses it after its own
        ' first click.
        Dim saisie = Sub(ecran As FormLireMT)
                         Dim onglets = Poste.Controle(Of TabControl)(ecran, "TabControl1")
                         onglets.SelectedTab = Poste.Controle(Of TabPage)(ecran, "TabPageBasePatient")
                         ' Each entry is split on "=" into the TextBox name and the text typed
                         ' into it.
                         For Each champ In {"txNIR=1850575123456", "txCle=73", "txRang=1", "txRegime=01", "txCaisse=751", "txCentre=0001", "txDateNaissance=19850515"}
                             Poste.Controle(Of TextBox)(ecran, champ.Split("="c)(0)).Text = champ.Split("="c)(1)
                         Next
                         Poste.Controle(Of Button)(ecran, "BtLireMT").PerformClick()
                         ' The doctor's name is read inside the action, before Poste closes the
                         ' screen.
                         medecin = Poste.Controle(Of Label)(ecran, "LNomMedecin").Text
                     End Sub
        poste.Quand(Of FormLireMT)(saisie)

        ' LireMT returns the path of the exchange file it wrote, whose content is then searched.
        Dim retour = New TLSWrapper().LireMT(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0, 0)

        Assert.Equal("LEGRAND", medecin)
        Assert.Contains("NOM;LEGRAND;", File.ReadAllText(retour))
        Assert.Contains("CP;75011;", File.ReadAllText(retour))

        ' Without a Vitale card the screen opens all the same, for the typed-in data.
        File.Delete(Path.Combine(dossier, "vitale.txt"))
        ' Once vitale.txt is deleted, the cards are checked again, so the program now runs with no
        ' Vitale card.
        Call New TLSWrapper().ControlerCartesInitiales()
        medecin = ""
        ' The button is clicked before the fields are filled: that first click, on empty fields,
        ' raises the incorrect-NIR message checked below, then saisie fills the fields and reads
        ' the doctor.
        poste.Quand(Of FormLireMT)(Sub(ecran)
                                       Poste.Controle(Of Button)(ecran, "BtLireMT").PerformClick()
                                       saisie(ecran)
                                   End Sub)
        ' The insured and beneficiary blocks are empty, so the only data comes from the screen.
        Call New TLSWrapper().LireMT(Poste.CPS1, Poste.CPS2, "", "", "", 1, 0)
        Assert.Contains(poste.Messages, Function(m) m.Contains("Le NIR saisi est incorrect"))
        Assert.Equal("LEGRAND", medecin)
    End Sub

    <Fact>
    Sub ADR_LaDemandeDeDroitsEcritLeFichierDEchangeEtLaPage()
        poste.Quand(Of ADR_VIEW)(Sub(ecran) Poste.Controle(Of Button)(ecran, "BtADR").PerformClick())

        Dim retour = New TLSWrapper().DemanderADR(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1")

        ' The answer's date is the day of the run, written dd/MM/yyyy, so the expected text is
        ' built from Date.Today.
        Assert.Contains("DATEDELAREPONSE;" & Date.Today.ToString("dd/MM/yyyy") & ";", File.ReadAllText(retour))
        Assert.Contains("104;1;DUPONT;", File.ReadAllText(retour))
        ' The HTML page is written into AppPath, which Poste set to the test's output folder.
        Assert.Contains("date de référence " & Date.Today.ToString("yyyy-MM-dd"), File.ReadAllText(Path.Combine(SVJob.AppPath, "adr.html")))
    End Sub

    <Fact>
    Sub VoirADR_LaReponseEnregistreeDonneLaPage()
        Dim reponse = Path.Combine(dossier, "reponseadr.xml")
        Using flux = File.Create(reponse)
            Call New XmlSerializer(GetType(WelnoVik.ServiceADR.Reponse_SE_INFO_ADR)).Serialize(flux, New WelnoVik.ServiceADR.Reponse_SE_INFO_ADR With {
                .DatedelaReponse = Date.Today, .CompteRendu = New WelnoVik.ServiceADR.CompteRendu_SE_INFO_ADR With {.CodeduDiagnostic = "00", .LibelleduDiagnostic = "Droits ouverts"},
                .BeneficiaireDeSoins = New WelnoVik.ServiceADR.BeneficiaireDeSoins_SE_INFO_ADR With {.NomdeFamille = "MARTIN", .Prenom = "Claire"}})
        End Using
        ' The screen is closed as soon as it shows; the page file is still produced and its path
        ' returned.
        poste.Quand(Of ADR_VIEW)(Sub(ecran) ecran.Close())

        Assert.Contains("MARTIN", File.ReadAllText(New TLSWrapper().VoirADR(reponse)))
        ' A missing answer file gives a line starting "NOK;".
        Assert.StartsWith("NOK;", New TLSWrapper().VoirADR(Path.Combine(dossier, "absent.xml")))
    End Sub

    <Fact>
    Sub ADR_UnFluxCNDASaisiSurLEcranDonneLeFichierDEchange()
        Dim flux = Path.Combine(dossier, "cnda.xml")
        ' The flow uses a namespace prefix and holds four rights periods; m runs from 1 to 4, and
        ' the "0" in front keeps each month at two digits.
        File.WriteAllText(flux, "<ns2:Reponse xmlns:ns2=""urn:adr""><ns2:DatedelaReponse>2026-12-15</ns2:DatedelaReponse><ns2:BeneficiaireDeSoins>" &
            "<ns2:NomUsuel>DURAND</ns2:NomUsuel><ns2:NomdeFamille>MARTIN</ns2:NomdeFamille>" &
            "<ns2:SituationParticuliere><ns2:CodeSituationParticuliere>1</ns2:CodeSituationParticuliere><ns2:DatedeFindelaSituationParticuliere>2027-06-30</ns2:DatedeFindelaSituationParticuliere></ns2:SituationParticuliere>" &
            String.Concat(Enumerable.Range(1, 4).Select(Function(m) "<ns2:PeriodesDroitsAMO><ns2:DatedeDebutdeDroitsAMO>2026-0" & m & "-01</ns2:DatedeDebutdeDroitsAMO></ns2:PeriodesDroitsAMO>")) &
            "</ns2:BeneficiaireDeSoins></ns2:Reponse>")
        ' The action only types the flow's path into txFichier, and Poste then closes the screen;
        ' the exchange file checked below comes from that flow.
        poste.Quand(Of ADR_VIEW)(Sub(ecran) Poste.Controle(Of TextBox)(ecran, "txFichier").Text = flux)

        Dim echange = File.ReadAllText(New TLSWrapper().DemanderADR(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1"))

        ' The usage name is the one that appears in the "104;1" line, though the family name is
        ' present too.
        Assert.Contains("104;1;DURAND;EF_ADR_002.01;", echange)
        Assert.Contains("104;17;30/06/2027;EF_ADR_008.03;", echange)
        ' The rights line carries the last start date generated, month 4, turned from yyyy-MM-dd
        ' into dd/MM/yyyy.
        Assert.Contains("105;1;01/04/2026;", echange)
    End Sub

    <Fact>
    Sub ALD_LaListeDuServiceEstRendueSansAffichage()
        Dim fichier = Path.Combine(dossier, "ald.xml")

        ' No action is registered, since no screen is expected: the call returns "OK;" and writes
        ' the service's XML answer to fichier.
        Assert.Equal("OK;", New TLSWrapper().DemanderALD(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0, fichier, 0))
        Assert.Contains("<CodeRetour>00</CodeRetour>", File.ReadAllText(fichier))
    End Sub

    <Fact>
    Sub INSi_ParTraitsParCarteEtVerification()
        Dim job As New TLSWrapper
        Dim fichier = Path.Combine(dossier, "ins.xml")

        ' The first call searches by the traits given as "name;first name;birth date;sex;birth
        ' place". The second, with the second flag False and no traits, returns the card
        ' beneficiary's NIR and key with the same OID.
        Assert.Equal("OK;2920269456789;44;1.2.250.1.213.1.4.8;", job.DemanderINS(False, True, Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", fichier, "MARTIN;Claire;1992-02-12;F;69123", "", "guid"))
        Assert.Equal("OK;1850575123456;73;1.2.250.1.213.1.4.8;", job.DemanderINS(False, False, Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", fichier, "", "", "guid"))
        ' The identity to check uses the same order as VoirINS gives, each field followed by ";".
        Assert.Equal("OK;00;Identité vérifiée;", job.VerifierINS(Poste.CPS1, Poste.CPS2, fichier, "1850575123456;73;1.2.250.1.213.1.4.8;DUPONT;Jean;M;1985-05-15;75056;", ""))
        ' A malformed identity gives "NOK;EXCEPTION;" followed by more text, not a thrown
        ' exception.
        Assert.StartsWith("NOK;EXCEPTION;", job.VerifierINS(Poste.CPS1, Poste.CPS2, fichier, "abc", ""))
    End Sub

    ''' <summary>On the sick-leave screen: the reason "Lombalgie commune" from the referential's menu, then a double-click on an indicative duration.</summary>
    Shared Sub ChoisirMotifEtDuree(ecran As FormAAT)
        ' MenuMotif is not public, so it is read by reflection; the first sub-item of the menu's
        ' first item is the reason chosen.
        Dim menu = CType(GetType(FormAAT).GetProperty("MenuMotif", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(ecran), ContextMenuStrip)
        CType(menu.Items(0), ToolStripMenuItem).DropDownItems(0).PerformClick()
        Dim grille = Poste.Controle(Of DataGridView)(ecran, "DataGridView1")
        ' First searches every cell of every row for the value "15j", and throws if the chosen
        ' reason offers no such duration.
        Dim cellule = grille.Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell)).First(Function(c) CStr(c.Value) = "15j")
        Dim clic As New DataGridViewCellMouseEventArgs(cellule.ColumnIndex, cellule.RowIndex, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
        ' OnCellMouseDoubleClick is protected, so it is invoked by reflection with a left-button,
        ' two-click event at that cell; this runs the grid's double-click handlers as a user's
        ' double-click would.
        GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grille, {clic})
    End Sub

    ''' <summary>What a field of the flattened Cerfa shows: the form drawn where the template has the field.</summary>
    Shared Function ChampAplati(cerfa As String, champ As String) As String
        ' GetFieldPositions gives, for each placement of the field, the page and then its
        ' lower-left and upper-right coordinates; only the first placement is used.
        Dim position = New PdfReader(Path.Combine(SVJob.AppPath, "Data", "S3116g.PDF")).AcroFields.GetFieldPositions(champ)
        Dim lecteur As New PdfReader(cerfa)
        Dim formes = lecteur.GetPageN(CInt(position(0))).GetAsDict(PdfName.Resources).GetAsDict(PdfName.Xobject)
        Dim contenu As New PdfContentParser(New PrTokeniser(lecteur.GetPageContent(CInt(position(0)))))
        Dim operandes As New List(Of PdfObject)
        Dim ici As Boolean
        ' Each Parse call fills operandes with one instruction, the operator last; the loop ends
        ' when the page content is exhausted.
        While contenu.Parse(operandes).Count > 0
            Select Case operandes.Last().ToString()
                Case "cm"
                    ' A "cm" whose translation, its fifth and sixth operands, equals the field's
                    ' lower-left corner marks the next drawn form as the field's.
                    ici = CType(operandes(4), PdfNumber).FloatValue = position(1) AndAlso CType(operandes(5), PdfNumber).FloatValue = position(2)
                Case "Do"
                    ' The form's stream is returned as ASCII text, which holds the text drawn for
                    ' the flattened field.
                    If ici Then Return Text.Encoding.ASCII.GetString(PdfReader.GetStreamBytes(CType(PdfReader.GetPdfObject(formes.Get(CType(operandes(0), PdfName))), PrStream)))
            End Select
        End While
        ' An empty string comes back when no form is drawn at the field's position.
        Return ""
    End Function

    <Fact>
    Sub AAT_LAvisEnvoyeRemplitLeCerfaEtLeCerfaSeulSeRefait()
        ' AATOUT.PDF is resolved against the current directory, where the Cerfa is expected to be
        ' written.
        Dim cerfa = Path.GetFullPath("AATOUT.PDF")
        Dim jours As Decimal
        Dim durees As String = ""
        poste.Quand(Of FormAAT)(Sub(ecran)
                                    ChoisirMotifEtDuree(ecran)
                                    ' Two groups of criteria for this reason: the post held, then the age.
                                    durees = String.Join(" ", CType(Poste.Controle(Of DataGridView)(ecran, "DataGridView1").DataSource, System.Data.DataTable).Rows.Cast(Of System.Data.DataRow).Select(Function(r) r("Durée").ToString()))
                                    ' The day count is read after the double-click, which is
                                    ' expected to copy the 15-day duration into the spinner.
                                    jours = Poste.Controle(Of NumericUpDown)(ecran, "NumericUpDown1").Value
                                    Poste.Controle(Of CheckBox)(ecran, "CheckAccord").Checked = True
                                    Poste.Controle(Of Button)(ecran, "BtEnvoi").PerformClick()
                                End Sub)

        Call New TLSWrapper().DemanderAAT(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0)

        Assert.Equal(15D, jours)
        Assert.Equal("3j 5j 15j 21j", durees)
        Assert.Contains(poste.Messages, Function(m) m.Contains("a bien été transmis"))
        Assert.DoesNotContain(poste.Messages, Function(m) m.Contains("Exception"))
        ' No form fields are left, so the filled Cerfa has been flattened.
        Assert.Equal(0, New PdfReader(cerfa).AcroFields.Fields.Count)

        ' The same file again in the same run: "Cerfa" alone on a new screen, outings not allowed.
        File.WriteAllBytes(cerfa, {})
        poste.Quand(Of FormAAT)(Sub(ecran)
                                    ChoisirMotifEtDuree(ecran)
                                    Poste.Controle(Of ComboBox)(ecran, "CbSortieAuto").SelectedIndex = 1
                                    Poste.Controle(Of Button)(ecran, "BtCerfa").PerformClick()
                                End Sub)
        Call New TLSWrapper().DemanderAAT(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0)

        Assert.Equal(0, New PdfReader(cerfa).AcroFields.Fields.Count)
        ' The flattened outings field must show "(NON)", a PDF text string, after index 1 was
        ' chosen in CbSortieAuto.
        Assert.Contains("(NON)", ChampAplati(cerfa, "SORTIES_STANDARD"))
    End Sub

    <Fact>
    Sub AAT_UneProlongationCommenceeAujourdhuiPasseLaVerification()
        ' Where a prolongation may start no later than today.
        Dim ini = SVJob.AppPath & "\Cerfacil.ini"
        ' JPLUS is set to 0 for this test only; the Finally writes "1" back even when DemanderAAT
        ' throws, so later tests see that value.
        Globales.Ecrire_Ini("AATI", "JPLUS", "0", ini)
        poste.Quand(Of FormAAT)(Sub(ecran)
                                    ChoisirMotifEtDuree(ecran)
                                    Poste.Controle(Of ComboBox)(ecran, "CbTypeArret").SelectedIndex = 1
                                    ' Midday today keeps the start on today's date, whatever the
                                    ' time of day the test runs.
                                    Poste.Controle(Of DateTimePicker)(ecran, "DTDEBUTARRET").Value = Date.Today.AddHours(12)
                                    ' AAT_Verifier is called directly, and any message box it
                                    ' shows is recorded by Poste.
                                    ecran.AAT_Verifier()
                                End Sub)
        Try
            Call New TLSWrapper().DemanderAAT(Poste.CPS1, Poste.CPS2, Poste.ASSURE, Poste.BENEF, "1", 0)
        Finally
            Globales.Ecrire_Ini("AATI", "JPLUS", "1", ini)
        End Try

        Assert.DoesNotContain(poste.Messages, Function(m) m.Contains("Pour une prolongation"))
        Assert.DoesNotContain(poste.Messages, Function(m) m.Contains("Exception"))
    End Sub

    <Fact>
    Sub MT_DeuxDeclarationsDonnentLeursAccusesEtLeCerfaSeRemplit()
        ' Another patient than the reading test's, whose declared doctor this one would change.
        File.Copy(Path.Combine(Poste.Racine(), "stubs", "cartes", "vitale2.txt"), Path.Combine(dossier, "vitale.txt"), True)
        Call New TLSWrapper().ControlerCartesInitiales()
        SVJob.Vitale_Assure = "0;2345678901;20301231;;;;1;2920269456789;44;01;691;0002;10;"
        SVJob.Vitale_Beneficiaire = "BERNARD;MARTIN;Claire;;5 PLACE BELLECOUR;;69002 LYON;;2920269456789;44;20100301;19920212;1;00;"
        Dim ecran As New FormMT
        Dim accuse = Path.Combine(SVJob.AppPath, "MT_AR.PDF")
        Dim valeurs = Path.Combine(dossier, "mt.txt")
        ' Each line of the values file is "field;value", ended by a line feed.
        File.WriteAllText(valeurs, "nom;MARTIN" & vbLf & "prénom;Claire" & vbLf)

        ' Two rounds on the same screen instance check that a second declaration and a second
        ' filling both work.
        For Each fois In {1, 2}
            ' The acknowledgement is emptied each round, so a non-zero length proves this round
            ' wrote it.
            File.WriteAllBytes(accuse, {})
            Assert.Equal("OK", ecran.Demande_MTV3Ex("0751234567"))
            Assert.True(New FileInfo(accuse).Length > 0)

            ecran.PDF_Remplir(Path.Combine(SVJob.AppPath, "Data", "MT.PDF"), Path.Combine(dossier, "mt.pdf"), valeurs)
            Assert.Equal(0, New PdfReader(Path.Combine(dossier, "mt.pdf")).AcroFields.Fields.Count)
        Next
    End Sub
End Class
